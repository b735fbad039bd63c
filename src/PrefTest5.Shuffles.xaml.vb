' Records touches on four stimulus rectangles during a trial and loads trial sequences from
' comma-separated files. Each touch stores its order, the stimulus's label and the time read from
' ResponseWatch. Once the touch count equals the stimulus count held in lblstimnumber, checktouch
' stops the watch and starts feedingtimer. But_ManualGo fills seqtable from a file and sets that
' same stimulus count from the file's second line. The Shuffle routines reorder an array in place
' and write a display array to a text box, and ShuffleString builds a random permutation of a
' string's characters.
Imports Phidget22
Imports Phidget22.Events
Imports System
Imports System.Collections.Generic
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Threading
Imports System.Threading
Imports System.Timers
Imports System.IO

Partial Public Class PrefTest5
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' Calls stimclick first, so the Select below reads stimtouchcount as it stands after that
    ''' call. Counts outside 1 to 4 match no case, so nothing is recorded for that touch.
    ''' </summary>
    Private Sub StimA_Click() Handles RectStimA.MouseDown
        stimclick()
        ' In WPF a hidden element takes no hit tests, so this rectangle can't be touched again
        ' until it is made visible.
        RectStimA.Visibility = Visibility.Hidden
        My.Computer.Audio.Play("Stimuli/Click.Wav", AudioPlayMode.Background)

        ' Each case writes the ordinal to this stimulus's label and fills its outline with the
        ' matching check brush. It also copies lblLVStimA's content and the elapsed milliseconds
        ' into that ordinal's slot. For example, a second touch at 1532 ms sets lbl2ndtouch to
        ' lblLVStimA's content and lbl2ndtouchRT to 1532.
        Select Case stimtouchcount
            Case Is = 1
                lblStimAxx.Content = "1"
                Rect_StimAOut.Fill = Me.FindResource("Check1brush")
                lbl1sttouch.Content = lblLVStimA.Content
                lbl1sttouchRT.Content = ResponseWatch.ElapsedMilliseconds
            Case Is = 2
                lblStimAxx.Content = "2"
                Rect_StimAOut.Fill = Me.FindResource("Check2brush")
                lbl2ndtouch.Content = lblLVStimA.Content
                lbl2ndtouchRT.Content = ResponseWatch.ElapsedMilliseconds
            Case Is = 3
                lblStimAxx.Content = "3"
                Rect_StimAOut.Fill = Me.FindResource("Check3brush")
                lbl3rdtouch.Content = lblLVStimA.Content
                lbl3rdtouchRT.Content = ResponseWatch.ElapsedMilliseconds
            Case Is = 4
                lblStimAxx.Content = "4"
                Rect_StimAOut.Fill = Me.FindResource("Check4brush")
                lbl4thtouch.Content = lblLVStimA.Content
                lbl4thtouchRT.Content = ResponseWatch.ElapsedMilliseconds
        End Select
        ' Compares the Integer count with the label's Content object through late-bound
        ' conversion. With lblstimnumber at "3", the third touch ends the response phase.
        If stimtouchcount = lblstimnumber.Content Then
            Call checktouch()
        End If
        ' Runs after checktouch, so the final touched stimulus still shows its check outline after
        ' all four targets have been hidden.
        Rect_StimAOut.Visibility = Visibility.Visible
    End Sub

    ''' <summary>
    ''' Same steps as StimA_Click for stimulus B, writing into the B label, the B outline and
    ''' lblLVStimB's content.
    ''' </summary>
    Private Sub StimB_Click() Handles RectStimB.MouseDown
        stimclick()
        RectStimB.Visibility = Visibility.Hidden
        My.Computer.Audio.Play("Stimuli/Click.Wav", AudioPlayMode.Background)

        Select Case stimtouchcount
            Case Is = 1
                lblStimBxx.Content = "1"
                Rect_StimBOut.Fill = Me.FindResource("Check1brush")
                lbl1sttouch.Content = lblLVStimB.Content
                lbl1sttouchRT.Content = ResponseWatch.ElapsedMilliseconds
            Case Is = 2
                lblStimBxx.Content = "2"
                Rect_StimBOut.Fill = Me.FindResource("Check2brush")
                lbl2ndtouch.Content = lblLVStimB.Content
                lbl2ndtouchRT.Content = ResponseWatch.ElapsedMilliseconds
            Case Is = 3
                lblStimBxx.Content = "3"
                Rect_StimBOut.Fill = Me.FindResource("Check3brush")
                lbl3rdtouch.Content = lblLVStimB.Content
                lbl3rdtouchRT.Content = ResponseWatch.ElapsedMilliseconds
            Case Is = 4
                lblStimBxx.Content = "4"
                Rect_StimBOut.Fill = Me.FindResource("Check4brush")
                lbl4thtouch.Content = lblLVStimB.Content
                lbl4thtouchRT.Content = ResponseWatch.ElapsedMilliseconds
        End Select
        ' Reaching the stimulus count on this touch ends the response phase just as it does for A.
        If stimtouchcount = lblstimnumber.Content Then
            Call checktouch()
        End If
        Rect_StimBOut.Visibility = Visibility.Visible
    End Sub

    ''' <summary>
    ''' Same steps as StimA_Click for stimulus C.
    ''' </summary>
    Private Sub StimC_Click() Handles RectStimC.MouseDown
        stimclick()
        RectStimC.Visibility = Visibility.Hidden
        My.Computer.Audio.Play("Stimuli/Click.Wav", AudioPlayMode.Background)

        Select Case stimtouchcount
            Case Is = 1
                lblStimCxx.Content = "1"
                Rect_StimCOut.Fill = Me.FindResource("Check1brush")
                lbl1sttouch.Content = lblLVStimC.Content
                lbl1sttouchRT.Content = ResponseWatch.ElapsedMilliseconds
            Case Is = 2
                lblStimCxx.Content = "2"
                Rect_StimCOut.Fill = Me.FindResource("Check2brush")
                lbl2ndtouch.Content = lblLVStimC.Content
                lbl2ndtouchRT.Content = ResponseWatch.ElapsedMilliseconds
            Case Is = 3
                lblStimCxx.Content = "3"
                Rect_StimCOut.Fill = Me.FindResource("Check3brush")
                lbl3rdtouch.Content = lblLVStimC.Content
                lbl3rdtouchRT.Content = ResponseWatch.ElapsedMilliseconds
            Case Is = 4
                lblStimCxx.Content = "4"
                Rect_StimCOut.Fill = Me.FindResource("Check4brush")
                lbl4thtouch.Content = lblLVStimC.Content
                lbl4thtouchRT.Content = ResponseWatch.ElapsedMilliseconds
        End Select
        If stimtouchcount = lblstimnumber.Content Then
            Call checktouch()
        End If
        Rect_StimCOut.Visibility = Visibility.Visible
    End Sub

    ''' <summary>
    ''' Same steps as StimA_Click for stimulus D.
    ''' </summary>
    Private Sub StimD_Click() Handles RectStimD.MouseDown
        stimclick()
        RectStimD.Visibility = Visibility.Hidden
        My.Computer.Audio.Play("Stimuli/Click.Wav", AudioPlayMode.Background)

        Select Case stimtouchcount
            Case Is = 1
                lblStimDxx.Content = "1"
                Rect_StimDOut.Fill = Me.FindResource("Check1brush")
                lbl1sttouch.Content = lblLVStimD.Content
                lbl1sttouchRT.Content = ResponseWatch.ElapsedMilliseconds
            Case Is = 2
                lblStimDxx.Content = "2"
                Rect_StimDOut.Fill = Me.FindResource("Check2brush")
                lbl2ndtouch.Content = lblLVStimD.Content
                lbl2ndtouchRT.Content = ResponseWatch.ElapsedMilliseconds
            Case Is = 3
                lblStimDxx.Content = "3"
                Rect_StimDOut.Fill = Me.FindResource("Check3brush")
                lbl3rdtouch.Content = lblLVStimD.Content
                lbl3rdtouchRT.Content = ResponseWatch.ElapsedMilliseconds
            Case Is = 4
                lblStimDxx.Content = "4"
                Rect_StimDOut.Fill = Me.FindResource("Check4brush")
                lbl4thtouch.Content = lblLVStimD.Content
                lbl4thtouchRT.Content = ResponseWatch.ElapsedMilliseconds
        End Select
        If stimtouchcount = lblstimnumber.Content Then
            Call checktouch()
        End If
        Rect_StimDOut.Visibility = Visibility.Visible
    End Sub

    ''' <summary>
    ''' Hides all four targets so later touches register nothing. It stops ResponseWatch, which
    ''' fixes the recorded times, and then starts feedingtimer.
    ''' </summary>
    Private Sub checktouch()
        RectStimA.Visibility = Visibility.Hidden
        RectStimB.Visibility = Visibility.Hidden
        RectStimC.Visibility = Visibility.Hidden
        RectStimD.Visibility = Visibility.Hidden
        ResponseWatch.Stop()

        Select Case lblstimnumber.Content
            Case Is = "1"
            Case Is = "2"
            Case Is = "3"
            Case Is = "4"
        End Select
        feedingtimer.Start()
    End Sub

    ''' <summary>
    ''' Clears the fills of the four Rect_Stim shapes, which are separate from the RectStim touch
    ''' targets and the Rect_StimOut outlines.
    ''' </summary>
    Private Sub Finish()

        Rect_StimA.Fill = Brushes.Transparent
        Rect_StimB.Fill = Brushes.Transparent
        Rect_StimC.Fill = Brushes.Transparent
        Rect_StimD.Fill = Brushes.Transparent

    End Sub

    ''' <summary>
    ''' This permutes the passed array in place; ByRef lets the caller see the swapped order.
    ''' GetRandom's upper bound is exclusive, so r ranges over i to Length-1. An empty array skips the
    ''' loop.
    ''' </summary>
    Private Sub Shuffle(ByRef shuffleArray As Object())
        ' TextBoxText1 gathers the displayed items into one string.
        Dim tmp As Object, i, r As Integer, TextBoxText1 As String = ""
        ' Runs its body exactly once.
        For idx As Integer = 1 To 1
            For i = 0 To shuffleArray.Length - 1
                r = GetRandom(i, shuffleArray.Length)
                tmp = shuffleArray(i)
                shuffleArray(i) = shuffleArray(r)
                shuffleArray(r) = tmp
            Next
            Dim x As String
            ' Iterates the POSshuffle field, not the parameter, so the text box shows the new
            ' order only when POSshuffle itself was passed. Items are joined with no separator, so
            ' "2","4","1","3" displays as "2413".
            For Each x In POSshuffle
                Console.WriteLine(x)
                TextBoxText1 += x
            Next
            tbLoc1.Text = TextBoxText1
        Next
    End Sub

    ''' <summary>
    ''' Same in-place swap shuffle as Shuffle, but it displays POSshuffle1 in tbLoc1square.
    ''' </summary>
    Private Sub Shuffle1(ByRef shuffleArray As Object())
        Dim tmp As Object, i, r As Integer, TextBoxText1 As String = ""
        For idx As Integer = 1 To 1
            For i = 0 To shuffleArray.Length - 1
                ' Pairs each index i with a position r at or after it. For a three-item array, i=0
                ' may swap with 0, 1 or 2, and the last pass can only swap with itself.
                r = GetRandom(i, shuffleArray.Length)
                tmp = shuffleArray(i)
                shuffleArray(i) = shuffleArray(r)
                shuffleArray(r) = tmp
            Next

            Dim x As String
            For Each x In POSshuffle1

                Console.WriteLine(x)
                TextBoxText1 += x
            Next
            tbLoc1square.Text = TextBoxText1
        Next
    End Sub

    ''' <summary>
    ''' Same shuffle, displaying POSshuffle2 in tbLoc1diamond.
    ''' </summary>
    Private Sub Shuffle2(ByRef shuffleArray As Object())
        Dim tmp As Object, i, r As Integer, TextBoxText1 As String = ""
        For idx As Integer = 1 To 1
            For i = 0 To shuffleArray.Length - 1
                r = GetRandom(i, shuffleArray.Length)
                tmp = shuffleArray(i)
                shuffleArray(i) = shuffleArray(r)
                shuffleArray(r) = tmp
            Next
            Dim x As String
            For Each x In POSshuffle2
                Console.WriteLine(x)
                TextBoxText1 += x
            Next
            tbLoc1diamond.Text = TextBoxText1
        Next
    End Sub

    ''' <summary>
    ''' Same shuffle, displaying POSshuffle3 in tbLocrectangle.
    ''' </summary>
    Private Sub Shuffle3(ByRef shuffleArray As Object())
        Dim tmp As Object, i, r As Integer, TextBoxText1 As String = ""
        For idx As Integer = 1 To 1
            For i = 0 To shuffleArray.Length - 1
                r = GetRandom(i, shuffleArray.Length)
                tmp = shuffleArray(i)
                shuffleArray(i) = shuffleArray(r)
                shuffleArray(r) = tmp
            Next
            Dim x As String
            For Each x In POSshuffle3
                Console.WriteLine(x)
                TextBoxText1 += x
            Next
            tbLocrectangle.Text = TextBoxText1
        Next
    End Sub

    ''' <summary>
    ''' Same shuffle, displaying POSshuffle4 in tbLocrow3.
    ''' </summary>
    Private Sub Shuffle4(ByRef shuffleArray As Object())
        Dim tmp As Object, i, r As Integer, TextBoxText1 As String = ""
        For idx As Integer = 1 To 1
            For i = 0 To shuffleArray.Length - 1
                r = GetRandom(i, shuffleArray.Length)
                tmp = shuffleArray(i)
                shuffleArray(i) = shuffleArray(r)
                shuffleArray(r) = tmp
            Next
            Dim x As String
            For Each x In POSshuffle4
                Console.WriteLine(x)
                TextBoxText1 += x
            Next
            tbLocrow3.Text = TextBoxText1
        Next
    End Sub

    ''' <summary>
    ''' Same shuffle, displaying POSshuffle5 in tbLoccol3.
    ''' </summary>
    Private Sub Shuffle5(ByRef shuffleArray As Object())
        Dim tmp As Object, i, r As Integer, TextBoxText1 As String = ""
        For idx As Integer = 1 To 1
            For i = 0 To shuffleArray.Length - 1
                r = GetRandom(i, shuffleArray.Length)
                tmp = shuffleArray(i)
                shuffleArray(i) = shuffleArray(r)
                shuffleArray(r) = tmp
            Next
            Dim x As String
            For Each x In POSshuffle5
                Console.WriteLine(x)
                TextBoxText1 += x
            Next
            tbLoccol3.Text = TextBoxText1
        Next
    End Sub

    ''' <summary>
    ''' Same shuffle, displaying POSshuffle6 in tbLocrow2.
    ''' </summary>
    Private Sub Shuffle6(ByRef shuffleArray As Object())
        Dim tmp As Object, i, r As Integer, TextBoxText1 As String = ""
        For idx As Integer = 1 To 1
            For i = 0 To shuffleArray.Length - 1
                r = GetRandom(i, shuffleArray.Length)
                tmp = shuffleArray(i)
                shuffleArray(i) = shuffleArray(r)
                shuffleArray(r) = tmp
            Next
            Dim x As String
            For Each x In POSshuffle6
                Console.WriteLine(x)
                TextBoxText1 += x
            Next
            tbLocrow2.Text = TextBoxText1
        Next
    End Sub

    ''' <summary>
    ''' Same shuffle, displaying POSshuffle7 in tbLoccol2.
    ''' </summary>
    Private Sub Shuffle7(ByRef shuffleArray As Object())
        Dim tmp As Object, i, r As Integer, TextBoxText1 As String = ""
        For idx As Integer = 1 To 1
            For i = 0 To shuffleArray.Length - 1
                r = GetRandom(i, shuffleArray.Length)
                tmp = shuffleArray(i)
                shuffleArray(i) = shuffleArray(r)
                shuffleArray(r) = tmp
            Next
            Dim x As String
            For Each x In POSshuffle7
                Console.WriteLine(x)
                TextBoxText1 += x
            Next
            tbLoccol2.Text = TextBoxText1
        Next

    End Sub

    ''' <summary>
    ''' Loads the selected sequence file into seqtable, binds it to SeqDataGrid and sets the
    ''' stimulus count, trial count and file label. AorM becomes "M" before the read, so it is set
    ''' even when loading fails.
    ''' </summary>
    Private Sub But_ManualGo_Click(sender As Object, e As RoutedEventArgs) Handles But_ManualGo.Click
        Try
            AorM = "M"
            ' The path is the folder text plus a backslash plus the selected combo item.
            Dim fname As String = SeqPath.Text & "\" & cb_MUI.SelectedItem
            ' The line count taken here bounds the row loop. The file is read a second time just
            ' below to split the lines.
            Dim fLines As Integer = System.IO.File.ReadAllLines(fname).Length
            Dim data As String()()
            ' Splits each line on commas into a jagged array. Every line needs at least five
            ' fields, or the indexing below throws and the Catch handles it.
            data = (From x In System.IO.File.ReadLines(fname)
                                Select x.Split(","c)).ToArray

            ' Clearing first means the table holds only this file's rows, one per line, including
            ' the first line.
            seqtable.Clear()
            For j As Integer = 0 To fLines - 1
                Dim row As DataRow = seqtable.NewRow()
                ' Column 0 gets a two-space prefix, so "7" is stored as "  7".
                row(0) = "  " & data(j)(0)
                row(1) = data(j)(1)
                row(2) = data(j)(2)
                row(3) = data(j)(3)
                row(4) = data(j)(4)
                seqtable.Rows.Add(row)
            Next

            ' The stimulus count comes from fields 2 to 4 of the second line, so the file needs at
            ' least two lines. NA,NA,NA gives 1, x,NA,NA gives 2, x,x,NA gives 3 and x,x,x gives
            ' 4. Any other pattern, such as NA,x,NA, leaves the previous value.
            If data(1)(2) = "NA" And data(1)(3) = "NA" And data(1)(4) = "NA" Then
                lblstimnumber.Content = "1"
            End If
            If data(1)(2) <> "NA" And data(1)(3) = "NA" And data(1)(4) = "NA" Then
                lblstimnumber.Content = "2"
            End If
            If data(1)(2) <> "NA" And data(1)(3) <> "NA" And data(1)(4) = "NA" Then
                lblstimnumber.Content = "3"
            End If
            If data(1)(2) <> "NA" And data(1)(3) <> "NA" And data(1)(4) <> "NA" Then
                lblstimnumber.Content = "4"
            End If

            ' Binding the DefaultView to DataContext fills the grid. The width settings then need
            ' columns 0 to 4 to exist.
            SeqDataGrid.Items.Refresh()
            SeqDataGrid.DataContext = seqtable.DefaultView
            SeqDataGrid.Columns(0).Width = 80
            SeqDataGrid.Columns(1).Width = 50
            SeqDataGrid.Columns(2).Width = 50
            SeqDataGrid.Columns(3).Width = 50
            SeqDataGrid.Columns(4).Width = 50

            ' Toggle Buttons
            lbltrials1.Content = fLines
            ' lbltrials1 holds the full line count, so the first line is counted as a trial row
            ' too.
            RB1.IsChecked = True

            seqactive = True
            ' Keeps the text after the last backslash. For "C:\seq\a.csv", LastIndexOf gives 6 and
            ' Substring(7, 12 - 6 - 1) gives "a.csv".
            lblseqfile.Content = fname.Substring(fname.LastIndexOf("\") + 1, fname.Length - fname.LastIndexOf("\") - 1)

        Catch ex As Exception
            ' Any failure in the Try block lands here with the same prompt. This includes no
            ' selection, a missing file, a short line or a missing grid column. Steps after the
            ' failing one are skipped, so seqactive and the labels keep their earlier values.
            MsgBox("Select an Input File")
        End Try

    End Sub

    ''' <summary>
    ''' Moves one randomly chosen character at a time from the input to the output, returning a
    ''' permutation of the input. An empty input returns an empty string.
    ''' </summary>
    Private Function ShuffleString(ByVal strInput As String) As String
        Dim strOutput As String = ""
        ' A fresh Random is created on each call, so separate calls do not share one generator.
        Dim rand As New Random
        Dim randomPosition As Integer

        ' Worked case for "ABC": Next(0,3)=1 takes "B" and leaves "AC", Next(0,2)=0 takes "A" and
        ' leaves "C", and the result is "BAC".
        While strInput.Length > 0
            randomPosition = rand.Next(0, strInput.Length)
            strOutput += strInput.Substring(randomPosition, 1)
            strInput = strInput.Remove(randomPosition, 1)
        End While
        Return strOutput
    End Function

End Class
