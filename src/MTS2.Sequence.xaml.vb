' Builds the MTS2 trial sequence in seqtable, one row per trial holding the trial number and the
' sample, match and distractor tags, and marks it active for pauseplay. Auto_Generate takes every
' two stimulus tags in both directions, shuffles the pairs and shows them in the text boxes and
' SeqDataGrid. But_ManualGo_Click loads a chosen file instead and restarts at trial 1. Shuffle and
' Shuffle1 reorder the position arrays in place and leave their text in tbLoc1 and tbLoc1lr, which
' setstimuli reads.
Partial Public Class MTS2
    Inherits System.Windows.Controls.Page


    Private Sub Auto_Generate()
        AorM = "A"
        seqtable.Clear()
        textBox2.Text = ""
        rtn = ""
        rtn2 = ""
        ' With no stimulus folder loaded, StimTagArray is Nothing, so reading its Length throws
        ' and the Catch asks for a stimulus set.
        Try
            ' Tags are three digits from 101, so each item is 9 characters long. At the limit of
            ' 16 tags this makes 16 × 15 = 240 trials.
            If StimTagArray.Length < 17 Then
                ' j runs one past the last index, but the inner loop is empty then, so no tag
                ' beyond the array is read.
                For j = 0 To StimTagArray.Length
                    For k = j + 1 To StimTagArray.Length - 1
                        ' Each pair gives two items: the sample repeated as the match, then the
                        ' other tag as the distractor. For example, tags 101 and 102 give
                        ' 101101102 and 102102101.
                        textBox2.AppendText(StimTagArray(j) & StimTagArray(j) & StimTagArray(k) & ",")
                        textBox2.AppendText(StimTagArray(k) & StimTagArray(k) & StimTagArray(j) & ",") 'change back if need be
                    Next

                Next

                textBox2.Text = textBox2.Text.TrimEnd(",")
                Dim items As String() = textBox2.Text.Split(",")
                ' Sorting fixes the starting order before the swap loop shuffles it.
                Array.Sort(items)
                Dim arr As Array = items


                For i As Integer = 0 To arr.Length - 1
                    Dim r As Integer = GetRandom(i, arr.Length)
                    Dim temp As Object


                    temp = arr(i)
                    arr(i) = arr(r)
                    arr(r) = temp


                Next

                For Each val As String In arr
                    Console.WriteLine(val)
                    rtn = rtn & val & ","
                Next
                textBox1.Text = rtn
                Dim count As Integer = 0
                For Each val As String In arr
                    count += 1
                    Console.WriteLine(val)

                    ' Characters 1 to 3 are the sample, and since the match equals it they stand
                    ' for the match too. Characters 7 to 9 are the distractor.
                    rtn2 = rtn2 & count & "," & Mid(val, 1, 3) & "," & Mid(val, 1, 3) & "," & Mid(val, 7, 3) & vbNewLine

                Next
                textBox4.Text = rtn2
                lbltrials1.Content = count
                ' The trailing comma leaves an empty last element, which the loop up to count - 1
                ' never reads.
                Dim seqary As String() = textBox1.Text.Split(",").ToArray
                seqtable.Clear()

                For i = 0 To count - 1
                    Dim dr As DataRow = seqtable.NewRow()
                    dr(0) = (i + 1)
                    dr(1) = Mid(seqary(i), 1, 3)
                    dr(2) = Mid(seqary(i), 1, 3)
                    dr(3) = Mid(seqary(i), 7, 3)
                    seqtable.Rows.Add(dr)
                Next
                SeqDataGrid.Items.Refresh()
                SeqDataGrid.DataContext = seqtable.DefaultView
                SeqDataGrid.Columns(0).Width = 70
                SeqDataGrid.Columns(1).Width = 70
                SeqDataGrid.Columns(2).Width = 70
                SeqDataGrid.Columns(3).Width = 70
                RB2.IsChecked = True
                seqactive = True
                lblseqfile.Content = "Auto Generated"
            Else
                MsgBox("Too Many Stimuli For AutoGeneration (Limit 16)")

            End If
        Catch ex As Exception
            ' The prompt shows when no sequence is active yet.
            If seqactive = False Then

                MsgBox("Stimuli Set Needed")
            End If

        End Try
    End Sub

    Private Sub Shuffle(ByRef shuffleArray() As Object)
        Dim x As String = ""
        Dim z As Integer = 1
        ' There are twenty passes, and x is never reset, so tbLoc1 starts with the order of the
        ' first pass. That first character is what setstimuli takes, while the array keeps the
        ' order of the last pass.
        Do
            For i As Integer = 0 To shuffleArray.Length - 1
                Dim r As Integer = GetRandom(i, shuffleArray.Length)
                Dim temp As Object


                temp = shuffleArray(i)
                shuffleArray(i) = shuffleArray(r)
                shuffleArray(r) = temp


            Next
            ' x is never reset, so the box ends up holding all 20 passes joined together.
            For Each y As String In shuffleArray

                Console.WriteLine(y)

                x = x + y

            Next
            tbLoc1.Text = x
            z += 1
        Loop While z <= 20

    End Sub

    Private Sub Shuffle1(ByRef shuffleArray() As Object)
        Dim x As String = ""
        Dim z As Integer = 1
        Do
            For i As Integer = 0 To shuffleArray.Length - 1
                Dim r As Integer = GetRandom(i, shuffleArray.Length)
                Dim temp As Object


                temp = shuffleArray(i)
                shuffleArray(i) = shuffleArray(r)
                shuffleArray(r) = temp


            Next
            ' x holds every pass joined, as in Shuffle.
            For Each y As String In shuffleArray

                Console.WriteLine(y)

                x = x + y

            Next
            tbLoc1lr.Text = x
            z += 1
        Loop While z <= 20

    End Sub

    Private Sub But_ManualGo_Click(sender As Object, e As RoutedEventArgs) Handles But_ManualGo.Click
        Try

            AorM = "M"
            Dim catFile As String = SeqPath.Text & "\" & cb_MUI.SelectedItem
            Dim lines As Integer = System.IO.File.ReadAllLines(catFile).Length
            ' The file is read twice: once for the line count and once split on commas. Each line
            ' needs at least four fields: trial, sample, match and distractor.
            Dim seqaryM As String()() = IO.File.ReadLines(catFile).Select(Function(x) x.Split(",")).ToArray()

            seqtable.Clear()


            ' A line with fewer than four fields, or a path that cannot be read (as when nothing
            ' is selected), throws, and the Catch only asks for an input file.
            For i = 0 To lines - 1
                Dim dr As DataRow = seqtable.NewRow()
                dr(0) = "  " & seqaryM(i)(0)
                dr(1) = seqaryM(i)(1)
                dr(2) = seqaryM(i)(2)
                dr(3) = seqaryM(i)(3)
                seqtable.Rows.Add(dr)
            Next
            SeqDataGrid.Items.Refresh()
            SeqDataGrid.DataContext = seqtable.DefaultView
            SeqDataGrid.Columns(0).Width = 75
            SeqDataGrid.Columns(1).Width = 75
            SeqDataGrid.Columns(2).Width = 75
            SeqDataGrid.Columns(3).Width = 75
            ' A loaded file restarts at trial 1 and takes its line count as the trial count.
            trial = 1
            RB1.IsChecked = True
            seqactive = True
            Mtrials = lines
            lbltrials1.Content = lines
            ' Keeps the part after the last backslash, so D:\seqs\list.csv shows as list.csv.
            lblseqfile.Content = catFile.Substring(catFile.LastIndexOf("\") + 1, catFile.Length - catFile.LastIndexOf("\") - 1)

        Catch ex As Exception

            MsgBox("Select an Input File")
        End Try
    End Sub

End Class
