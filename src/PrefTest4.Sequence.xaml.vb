' Builds a randomized trial sequence from the loaded stimulus tags and prepares the stimulus
' display for each trial. Auto_Generate enumerates every unordered combination of one to four
' tags, shuffles the list, and writes it to three text boxes, the class-level rtn strings and the
' rows of seqtable shown in SeqDataGrid. It also writes the per-trial stimulus count into
' lblstimnumber as the text "1" to "4", which NewTrialGo later reads to decide how many stimulus
' rectangles to show. NewTrialGo must therefore run after a sequence exists, and it loads images
' from the four path labels and restarts ResponseWatch on every call.
Imports Phidget22
Imports Phidget22.Events
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Shapes
Imports System.Windows.Threading
Imports Microsoft.Win32
Imports System.IO.Ports
Partial Public Class PrefTest4
    Inherits Page


    ''' <summary>
    ''' Runs on But_Start clicks. Each trial is a combination of tags taken in array order, so no
    ''' trial repeats a tag and no two trials hold the same set. The only randomness is the order of
    ''' trials.
    ''' </summary>
    Private Sub Auto_Generate() Handles But_Start.Click
        ' AorM is assigned before the Try, so it is "A" even when generation is refused or throws.
        AorM = "A"
        Try
            With Me
                ' The cap keeps the combination count bounded: 16 tags taken four at a time
                ' already give 1820 trials.
                If Me.StimTagArray.Length < 17 Then
                    .textBox2.Text = ""
                    .textBox1.Text = ""
                    .textBox4.Text = ""
                    ' rtn and rtn2 are class-level and only appended to below, so without this
                    ' reset a second click would put the new sequence after the old one.
                    rtn = ""
                    rtn1 = ""
                    rtn2 = ""
                    ' SelectedIndex 0 to 3 means one to four stimuli per trial. Any other index,
                    ' such as -1 with nothing chosen, matches no case and leaves the table as it
                    ' was, but the lines after End Select still mark the sequence as generated.
                    Select Case .cb_StimNumber.SelectedIndex
                        Case 0
                            lblstimnumber.Content = "1"

                            ' With one stimulus per trial, each tag becomes its own trial, so the
                            ' trial count equals the number of tags.
                            For m As Integer = 0 To StimTagArray.Length - 1
                                .textBox2.AppendText(StimTagArray(m) & ",")
                            Next
                            ' The loop leaves a trailing comma. Trimming it keeps Split from
                            ' producing an empty last entry that would become an extra trial.
                            textBox2.Text = textBox2.Text.TrimEnd(",".ToCharArray())
                            Dim c() As String = textBox2.Text.Split(",")
                            ' Sorting first gives the shuffle a fixed starting order for the same
                            ' tag set.
                            Array.Sort(c)
                            Dim arrPerm As Array = c
                            Dim rng As New Random()
                            ' Each position is swapped with a position picked from the whole
                            ' array. Random.Next excludes its upper bound, so rand stays within 0
                            ' to Length - 1.
                            For i As Integer = 0 To arrPerm.Length - 1
                                Dim rand As Integer = rng.Next(0, arrPerm.Length)
                                Dim tmp = arrPerm(i)
                                arrPerm(i) = arrPerm(rand)
                                arrPerm(rand) = tmp
                            Next
                            For Each entry As String In arrPerm
                                System.Console.WriteLine(entry)
                                ' rtn ends with a comma after the last entry. This matters when
                                ' textBox1 is split again below.
                                rtn = rtn & entry & ","
                            Next
                            textBox1.Text = rtn
                            Dim cnt As Integer = 0
                            For Each entry As String In arrPerm
                                cnt += 1
                                System.Console.WriteLine(entry)
                                ' Mid is 1-based and cuts three characters per slot, so the tags
                                ' are expected to be three characters long. For the entry "AAABBB"
                                ' the line reads "1,AAA,BBB," because Mid returns an empty string
                                ' when the start lies past the end.
                                rtn2 = rtn2 & cnt & "," & Mid(entry, 1, 3) & "," & Mid(entry, 4, 3) & "," & Mid(entry, 7, 3) & vbCrLf
                            Next
                            ' cnt equals the number of combinations generated, which is also the
                            ' number of table rows written below.
                            lbltrials1.Content = cnt
                            textBox4.Text = rtn2
                            Dim TBarray As String = textBox1.Text
                            ' Because textBox1 ends with a comma, TAarray has cnt + 1 elements
                            ' with an empty last one. The row loop stops at cnt - 1, so that
                            ' element is never used.
                            Dim TAarray As String() = TBarray.Split(",").ToArray()
                            Dim count As Integer
                            ' Clear drops only the rows. The columns stay, so indices 0 to 4 below
                            ' remain valid: the trial number followed by four stimulus slots.
                            seqtable.Clear()
                            For count = 0 To cnt - 1
                                Dim newRow As DataRow = seqtable.NewRow()
                                ' Trial numbers start at 1. Slots not used at this stimulus count
                                ' are filled with "NA" so every row has a value in all five
                                ' columns.
                                newRow(0) = count + 1
                                newRow(1) = Mid(TAarray(count), 1, 3)
                                newRow(2) = "NA"
                                newRow(3) = "NA"
                                newRow(4) = "NA"
                                seqtable.Rows.Add(newRow)
                            Next
                            ' The grid is refreshed and rebound to the rebuilt table's view, then
                            ' given fixed widths. The trial-number column is the wider one.
                            SeqDataGrid.Items.Refresh()
                            SeqDataGrid.DataContext = seqtable.DefaultView
                            SeqDataGrid.Columns(0).Width = 80
                            SeqDataGrid.Columns(1).Width = 50
                            SeqDataGrid.Columns(2).Width = 50
                            SeqDataGrid.Columns(3).Width = 50
                            SeqDataGrid.Columns(4).Width = 50
                        Case 1
                            lblstimnumber.Content = "2"
                            ' The outer loop runs one past the last index, but the inner loop is
                            ' empty whenever m >= Length - 1, so no index beyond the array is
                            ' read. With tags "AAA", "BBB" and "CCC", this gives "AAABBB",
                            ' "AAACCC" and "BBBCCC", which is 3 trials.
                            For m As Integer = 0 To StimTagArray.Length
                                For n As Integer = (m + 1) To StimTagArray.Length - 1
                                    .textBox2.AppendText(StimTagArray(m) & StimTagArray(n) & ",")
                                Next
                            Next
                            textBox2.Text = textBox2.Text.TrimEnd(",".ToCharArray())
                            Dim c() As String = textBox2.Text.Split(",")
                            Array.Sort(c)
                            Dim arrPerm As Array = c
                            Dim rng As New Random()
                            For i As Integer = 0 To arrPerm.Length - 1
                                Dim rand As Integer = rng.Next(0, arrPerm.Length)
                                Dim tmp = arrPerm(i)
                                arrPerm(i) = arrPerm(rand)
                                arrPerm(rand) = tmp
                            Next
                            For Each entry As String In arrPerm
                                System.Console.WriteLine(entry)
                                rtn = rtn & entry & ","
                            Next
                            textBox1.Text = rtn
                            Dim cnt As Integer = 0
                            For Each entry As String In arrPerm
                                cnt += 1
                                System.Console.WriteLine(entry)
                                rtn2 = rtn2 & cnt & "," & Mid(entry, 1, 3) & "," & Mid(entry, 4, 3) & "," & Mid(entry, 7, 3) & vbCrLf
                            Next
                            lbltrials1.Content = cnt
                            textBox4.Text = rtn2
                            Dim TBarray As String = textBox1.Text
                            Dim TAarray As String() = TBarray.Split(",").ToArray()
                            Dim count As Integer
                            seqtable.Clear()
                            For count = 0 To cnt - 1
                                Dim newRow As DataRow = seqtable.NewRow()
                                newRow(0) = count + 1
                                newRow(1) = Mid(TAarray(count), 1, 3)
                                ' The second tag starts at character 4 of the concatenated entry,
                                ' matching the three-character layout that Mid relies on.
                                newRow(2) = Mid(TAarray(count), 4, 3)

                                newRow(3) = "NA"
                                newRow(4) = "NA"
                                seqtable.Rows.Add(newRow)
                            Next
                            SeqDataGrid.Items.Refresh()
                            SeqDataGrid.DataContext = seqtable.DefaultView
                            SeqDataGrid.Columns(0).Width = 80
                            SeqDataGrid.Columns(1).Width = 50
                            SeqDataGrid.Columns(2).Width = 50
                            SeqDataGrid.Columns(3).Width = 50
                            SeqDataGrid.Columns(4).Width = 50
                        Case 2
                            lblstimnumber.Content = "3"
                            ' Indices strictly increase from m to n to p, so each triple appears
                            ' once in array order. Five tags give 10 triples.
                            For m As Integer = 0 To StimTagArray.Length
                                For n As Integer = (m + 1) To StimTagArray.Length - 1
                                    For p As Integer = (n + 1) To StimTagArray.Length - 1
                                        .textBox2.AppendText(StimTagArray(m) & StimTagArray(n) & StimTagArray(p) & ",")
                                    Next
                                Next
                            Next
                            textBox2.Text = textBox2.Text.TrimEnd(",".ToCharArray())
                            Dim c() As String = textBox2.Text.Split(",")
                            Array.Sort(c)
                            Dim arrPerm As Array = c
                            Dim rng As New Random()
                            For i As Integer = 0 To arrPerm.Length - 1
                                Dim rand As Integer = rng.Next(0, arrPerm.Length)
                                Dim tmp = arrPerm(i)
                                arrPerm(i) = arrPerm(rand)
                                arrPerm(rand) = tmp
                            Next
                            For Each entry As String In arrPerm
                                System.Console.WriteLine(entry)
                                rtn = rtn & entry & ","
                            Next
                            textBox1.Text = rtn
                            Dim cnt As Integer = 0
                            For Each entry As String In arrPerm
                                cnt += 1
                                System.Console.WriteLine(entry)
                                rtn2 = rtn2 & cnt & "," & Mid(entry, 1, 3) & "," & Mid(entry, 4, 3) & "," & Mid(entry, 7, 3) & vbCrLf
                            Next
                            lbltrials1.Content = cnt
                            textBox4.Text = rtn2
                            Dim TBarray As String = textBox1.Text
                            Dim TAarray As String() = TBarray.Split(",").ToArray()
                            Dim count As Integer
                            seqtable.Clear()
                            For count = 0 To cnt - 1
                                Dim newRow As DataRow = seqtable.NewRow()
                                newRow(0) = count + 1
                                newRow(1) = Mid(TAarray(count), 1, 3)
                                newRow(2) = Mid(TAarray(count), 4, 3)
                                newRow(3) = Mid(TAarray(count), 7, 3)
                                newRow(4) = "NA"
                                seqtable.Rows.Add(newRow)
                            Next
                            SeqDataGrid.Items.Refresh()
                            SeqDataGrid.DataContext = seqtable.DefaultView
                            SeqDataGrid.Columns(0).Width = 80
                            SeqDataGrid.Columns(1).Width = 50
                            SeqDataGrid.Columns(2).Width = 50
                            SeqDataGrid.Columns(3).Width = 50
                            SeqDataGrid.Columns(4).Width = 50
                        Case 3
                            lblstimnumber.Content = "4"
                            ' With fewer than four tags, no quadruple forms and textBox2 stays
                            ' empty. Split then returns one empty string, so the sequence has a
                            ' single trial with blank slots.
                            For m As Integer = 0 To StimTagArray.Length
                                For n As Integer = (m + 1) To StimTagArray.Length - 1
                                    For p As Integer = (n + 1) To StimTagArray.Length - 1
                                        For r As Integer = (p + 1) To StimTagArray.Length - 1
                                            .textBox2.AppendText(StimTagArray(m) & StimTagArray(n) & StimTagArray(p) & StimTagArray(r) & ",")
                                        Next
                                    Next
                                Next
                            Next
                            textBox2.Text = textBox2.Text.TrimEnd(",".ToCharArray())
                            Dim c() As String = textBox2.Text.Split(",")
                            Array.Sort(c)
                            Dim arrPerm As Array = c
                            Dim rng As New Random()
                            For i As Integer = 0 To arrPerm.Length - 1
                                Dim rand As Integer = rng.Next(0, arrPerm.Length)
                                Dim tmp = arrPerm(i)
                                arrPerm(i) = arrPerm(rand)
                                arrPerm(rand) = tmp
                            Next
                            For Each entry As String In arrPerm
                                System.Console.WriteLine(entry)
                                rtn = rtn & entry & ","
                            Next
                            textBox1.Text = rtn
                            Dim cnt As Integer = 0
                            For Each entry As String In arrPerm
                                cnt += 1
                                System.Console.WriteLine(entry)
                                ' These textBox4 lines carry only the first three slots. The
                                ' fourth tag of each trial appears in seqtable column 4, not here.
                                rtn2 = rtn2 & cnt & "," & Mid(entry, 1, 3) & "," & Mid(entry, 4, 3) & "," & Mid(entry, 7, 3) & vbCrLf
                            Next
                            lbltrials1.Content = cnt
                            textBox4.Text = rtn2
                            Dim TBarray As String = textBox1.Text
                            Dim TAarray As String() = TBarray.Split(",").ToArray()
                            Dim count As Integer
                            seqtable.Clear()
                            For count = 0 To cnt - 1
                                Dim newRow As DataRow = seqtable.NewRow()
                                newRow(0) = count + 1
                                newRow(1) = Mid(TAarray(count), 1, 3)
                                newRow(2) = Mid(TAarray(count), 4, 3)
                                newRow(3) = Mid(TAarray(count), 7, 3)
                                newRow(4) = Mid(TAarray(count), 10, 3)
                                seqtable.Rows.Add(newRow)
                            Next
                            SeqDataGrid.Items.Refresh()
                            SeqDataGrid.DataContext = seqtable.DefaultView
                            SeqDataGrid.Columns(0).Width = 80
                            SeqDataGrid.Columns(1).Width = 50
                            SeqDataGrid.Columns(2).Width = 50
                            SeqDataGrid.Columns(3).Width = 50
                            SeqDataGrid.Columns(4).Width = 50
                    End Select

                    ' The sequence label is set after the Select, together with RB2 and seqactive.
                    ' This happens even when no case matched.
                    lblseqfile.Content = "Auto Generated"
                    Me.RB2.IsChecked = True
                    seqactive = True
                Else
                    ' Over the limit, nothing is cleared, so the previous sequence and its table
                    ' stay in place.
                    MsgBox("Too Many Stimuli For AutoGeneration (Limit 16)")
                End If


            End With

        Catch ex As Exception
            ' Any exception in generation ends up here, including the NullReferenceException
            ' raised at StimTagArray.Length when no tag array has been assigned.
            MsgBox("Stimuli Set Needed")
        End Try
    End Sub
    ''' <summary>
    ''' Resets the per-trial response state, loads the four stimulus images and shows as many
    ''' stimulus rectangles as lblstimnumber names. It then starts timing the response.
    ''' </summary>
    Private Sub NewTrialGo()

        Rect_StimAOut.Visibility = Visibility.Hidden
        Rect_StimBOut.Visibility = Visibility.Hidden
        Rect_StimCOut.Visibility = Visibility.Hidden
        Rect_StimDOut.Visibility = Visibility.Hidden
        ' The touch count and SetLV are cleared at the start of each trial, so state from the
        ' previous trial does not carry over.
        stimtouchcount = 0
        SetLV = False
        Me.lblStimAxx.Content = ""

        Me.lblStimBxx.Content = ""

        Me.lblStimCxx.Content = ""

        Me.lblStimDxx.Content = ""

        ' Each ImageBrush is shared by a RectStim rectangle and its matching Rect_Stim rectangle,
        ' so both always show the same image.
        Dim image1 As New ImageBrush
        ' All four images are loaded even when fewer are shown, so every path label needs an
        ' absolute path that New Uri accepts. Nothing in this method catches a failure.
        image1.ImageSource = New System.Windows.Media.Imaging.BitmapImage(New Uri(lblStimApath.Content, UriKind.Absolute))
        RectStimA.Fill = image1
        Rect_StimA.Fill = image1

        Dim image2 As New ImageBrush
        image2.ImageSource = New System.Windows.Media.Imaging.BitmapImage(New Uri(lblStimBpath.Content, UriKind.Absolute))
        RectStimB.Fill = image2
        Rect_StimB.Fill = image2

        Dim image3 As New ImageBrush
        image3.ImageSource = New System.Windows.Media.Imaging.BitmapImage(New Uri(lblStimCpath.Content, UriKind.Absolute))
        RectStimC.Fill = image3
        Rect_StimC.Fill = image3

        Dim image4 As New ImageBrush
        image4.ImageSource = New System.Windows.Media.Imaging.BitmapImage(New Uri(lblStimDpath.Content, UriKind.Absolute))
        RectStimD.Fill = image4
        Rect_StimD.Fill = image4

        ' lblstimnumber holds the text that Auto_Generate wrote. "1" to "4" show that many
        ' rectangles, starting from A. Any other value matches no case and leaves visibility as it
        ' was.
        Select Case lblstimnumber.Content
            Case "1"
                RectStimA.Visibility = Visibility.Visible
                RectStimB.Visibility = Visibility.Hidden
                RectStimC.Visibility = Visibility.Hidden
                RectStimD.Visibility = Visibility.Hidden

                Rect_StimA.Visibility = Visibility.Visible
                Rect_StimB.Visibility = Visibility.Hidden
                Rect_StimC.Visibility = Visibility.Hidden
                Rect_StimD.Visibility = Visibility.Hidden
            Case "2"
                RectStimA.Visibility = Visibility.Visible
                RectStimB.Visibility = Visibility.Visible
                RectStimC.Visibility = Visibility.Hidden
                RectStimD.Visibility = Visibility.Hidden

                Rect_StimA.Visibility = Visibility.Visible
                Rect_StimB.Visibility = Visibility.Visible
                Rect_StimC.Visibility = Visibility.Hidden
                Rect_StimD.Visibility = Visibility.Hidden
            Case "3"
                RectStimA.Visibility = Visibility.Visible
                RectStimB.Visibility = Visibility.Visible
                RectStimC.Visibility = Visibility.Visible
                RectStimD.Visibility = Visibility.Hidden

                Rect_StimA.Visibility = Visibility.Visible
                Rect_StimB.Visibility = Visibility.Visible
                Rect_StimC.Visibility = Visibility.Visible
                Rect_StimD.Visibility = Visibility.Hidden
            Case "4"
                RectStimA.Visibility = Visibility.Visible
                RectStimB.Visibility = Visibility.Visible
                RectStimC.Visibility = Visibility.Visible
                RectStimD.Visibility = Visibility.Visible

                Rect_StimA.Visibility = Visibility.Visible
                Rect_StimB.Visibility = Visibility.Visible
                Rect_StimC.Visibility = Visibility.Visible
                Rect_StimD.Visibility = Visibility.Visible
        End Select

        ' The stopwatch is reset and started last, so image loading and layout changes above are
        ' not counted in the response time.
        ResponseWatch.Reset()
        ResponseWatch.Start()

    End Sub

End Class
