' Builds and loads trial sequences for the dot-probe page and resets display state for a new
' trial. Auto_Generate combines the stimulus tags into three-tag codes, shuffles them and fills
' seqtable, while But_ManualGo_Click fills the same table from a comma-separated file. Both set
' seqactive and bind SeqDataGrid to seqtable's default view. setstimuli hides the probes and
' rectangles, clears counters and timing, and reshuffles the position arrays through Shuffle and
' Shuffle1. ButReset_Click clears the tables, paths and file list shared with the rest of the
' page.
Imports System.IO
Imports System.IO.Ports
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Shapes
Imports MahApps.Metro.Controls

Partial Public Class DotProbe
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' Auto mode: each unordered pair of tags yields two codes, the first tag doubled then the
    ''' second, and the reverse, so n tags give n(n-1) codes; tags A, B, C give AAB, BBA, AAC, CCA,
    ''' BBC, CCB.
    ''' </summary>
    Private Sub Auto_Generate()
        AorM = "A"
        seqtable.Clear()

        textBox2.Text = ""
        Dim seq() As String
        Try
            ' Capping at 16 tags keeps the list to at most 16 × 15 = 240 codes.
            If StimTagArray.Length < 17 Then
                For i = 0 To StimTagArray.Length

                    For j = i + 1 To StimTagArray.Length - 1
                        textBox2.AppendText(StimTagArray(i) & StimTagArray(i) & StimTagArray(j) & ",")  'same Stimuli First
                        textBox2.AppendText(StimTagArray(j) & StimTagArray(j) & StimTagArray(i) & ",") 'same Stimuli Last

                    Next
                Next
                ' Removing the trailing comma keeps Split from producing an empty last entry.
                textBox2.Text = textBox2.Text.TrimEnd(",")

                seq = textBox2.Text.Split(",")
                Array.Sort(seq)
                Dim ar As Array = seq
                For i As Integer = 0 To ar.Length - 1
                    ' Each position is swapped with one picked by GetRandom(i, length), which
                    ' randomises the sorted order in place.
                    Dim j As Integer = GetRandom(i, ar.Length)
                    Dim tmp2 = ar(i)
                    ar(i) = ar(j)
                    ar(j) = tmp2
                Next

                For Each item As String In ar
                    Console.WriteLine(item)
                    ' rtn is a field and is appended to here, not cleared first.
                    rtn = rtn & item & ","

                Next
                textBox1.Text = rtn
                Dim mm As Integer = 0
                For Each item5 As String In ar
                    mm = mm + 1
                    Console.WriteLine(item5)
                    ' The Mid positions assume three-character tags: characters 1–3 are the
                    ' doubled tag and 7–9 the other, so code "XXXXXXYYY" becomes row
                    ' "mm,XXX,XXX,YYY".
                    rtn2 = rtn2 & mm & "," & Mid(item5, 1, 3) & "," & Mid(item5, 1, 3) & "," & Mid(item5, 7, 3) & vbCrLf

                Next
                textBox4.Text = rtn2
                Dim seq2() As String
                ' Rows are rebuilt from textBox1's text in the shuffled order; bounding the loop
                ' by mm skips any entry past the codes written here.
                seq2 = textBox1.Text.Split(",").ToArray
                seqtable.Clear()
                For k = 0 To mm - 1
                    Dim datarow As DataRow = seqtable.NewRow
                    datarow(0) = k + 1
                    datarow(1) = Mid(seq2(k), 1, 3)
                    datarow(2) = Mid(seq2(k), 1, 3)
                    datarow(3) = Mid(seq2(k), 7, 3)

                    seqtable.Rows.Add(datarow)
                Next

                SeqDataGrid.Items.Refresh()
                SeqDataGrid.DataContext = seqtable.DefaultView
                SeqDataGrid.Columns(0).Width = 70
                SeqDataGrid.Columns(1).Width = 70
                SeqDataGrid.Columns(2).Width = 70
                SeqDataGrid.Columns(3).Width = 70
                seqactive = True
                lblseqfile.Content = "Auto Generated"

            Else
                MsgBox("Too Many Stimuli For AutoGeneration (Limit 16)")
            End If
        Catch ex As Exception
            ' This message appears whenever generation fails.
            MsgBox("Stimuli Set Needed")
        End Try

    End Sub
    ''' <summary>
    ''' Runs twenty swap passes over the array in place; the inner POSshuffle loop only writes items
    ''' to the console and builds a string.
    ''' </summary>
    Private Sub Shuffle(ByRef shuffleArray As Object())
        Dim allarray As String = ""
        For ii As Integer = 1 To 20

            For i As Integer = 0 To shuffleArray.Length - 1
                Dim j As Integer = GetRandom(i, shuffleArray.Length)
                Dim tmp = shuffleArray(i)
                shuffleArray(i) = shuffleArray(j)
                shuffleArray(j) = tmp
            Next

            For Each item As String In POSshuffle
                Console.WriteLine(item)
                allarray = allarray & item
            Next

        Next
    End Sub
    ''' <summary>
    ''' Same twenty-pass shuffle as Shuffle, except that it logs POSshuffle1.
    ''' </summary>
    Private Sub Shuffle1(ByRef shuffleArray As Object())
        Dim allarray As String = ""
        For ii As Integer = 1 To 20

            For i As Integer = 0 To shuffleArray.Length - 1
                Dim j As Integer = GetRandom(i, shuffleArray.Length)
                Dim tmp = shuffleArray(i)
                shuffleArray(i) = shuffleArray(j)
                shuffleArray(j) = tmp
            Next

            For Each item As String In POSshuffle1
                Console.WriteLine(item)
                allarray = allarray & item
            Next

        Next
    End Sub
    ''' <summary>
    ''' Manual mode: loads a sequence file chosen from the folder in SeqPath and the selected entry
    ''' in cb_MUI.
    ''' </summary>
    Private Sub But_ManualGo_Click(sender As Object, e As RoutedEventArgs) Handles But_ManualGo.Click
        Try
            AorM = "M"
            Dim fname As String = SeqPath.Text + "\" & cb_MUI.SelectedItem

            ' The trial count is the file's line count, and each line must hold at least six
            ' comma-separated fields, or the indexing below throws and the catch shows its
            ' message.
            Dim nooftrials As Integer = File.ReadAllLines(fname).Length
            Dim fileReader = From line In File.ReadLines(fname) Select line.Split(",")
            Dim csvlines As String()() = fileReader.ToArray
            seqtable.Clear()
            For j = 0 To nooftrials - 1

                Dim datarow As DataRow = seqtable.NewRow

                datarow(0) = "  " & csvlines(j)(0)
                datarow(1) = csvlines(j)(1)
                datarow(2) = csvlines(j)(2)
                datarow(3) = csvlines(j)(3)
                datarow(4) = csvlines(j)(4)
                datarow(5) = csvlines(j)(5)
                seqtable.Rows.Add(datarow)
            Next
            SeqDataGrid.Items.Refresh()
            SeqDataGrid.DataContext = seqtable.DefaultView

            SeqDataGrid.Columns(0).Width = 35
            SeqDataGrid.Columns(1).Width = 45
            SeqDataGrid.Columns(2).Width = 45
            SeqDataGrid.Columns(3).Width = 65
            SeqDataGrid.Columns(4).Width = 65
            SeqDataGrid.Columns(5).Width = 65

            ' Starting a manual run resets trial to 1 and sets Mtrials to the number of loaded
            ' rows.
            trial = 1

            seqactive = True
            Mtrials = nooftrials
            ' Shows only the part after the last backslash, so "C:\seq\run1.csv" gives "run1.csv".
            lblseqfile.Content = fname.Substring(fname.LastIndexOf("\") + 1, fname.Length - fname.LastIndexOf("\") - 1)
        Catch ex As Exception
            MsgBox("Select an Input File")

        End Try
    End Sub
    ''' <summary>
    ''' Resets the display for a trial: probes and rectangles hidden, rings emptied, counters and
    ''' stopwatch cleared, position arrays reshuffled and a new left/right choice drawn.
    ''' </summary>
    Private Sub setstimuli()

        DotLeft.Visibility = Windows.Visibility.Hidden
        DotRight.Visibility = Windows.Visibility.Hidden
        RectLeft.Visibility = Windows.Visibility.Hidden
        RectRight.Visibility = Windows.Visibility.Hidden
        RectState = 1
        ring1.EndAngle = 0
        ring2.EndAngle = 0
        lblCorrect.Content = "-"
        FR1counter = 0
        ResponseWatch.Reset()
        Shuffle(POSshuffle)
        Shuffle1(POSshuffle1)
        LRRandom = GetRandom(0, 2) 'give random 0 or 1 only. Range:0 to 1

        Startkey.Visibility = Windows.Visibility.Hidden
        lbltrialtimestamp.Content = lblDateTimeString.Content
    End Sub
    Private Sub TabControl_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles TabControl.SelectionChanged

    End Sub

    ''' <summary>
    ''' Clears both stimulus tables, the path boxes and the file list, so a new stimulus set and
    ''' sequence folder must be chosen.
    ''' </summary>
    Private Sub ButReset_Click(sender As Object, e As RoutedEventArgs) Handles ButReset.Click

        dtable.Clear()
        dtable1.Clear()
        tbStimPath.Clear()
        tbStimPath1.Clear()
        SeqPath.Clear()
        cb_MUI.Items.Clear()
    End Sub




#Region "Manual Integers"

#End Region
End Class
