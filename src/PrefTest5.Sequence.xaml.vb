' Loads a folder of stimulus images, gives each file a numeric tag starting at 101, builds a
' shuffled trial sequence from every combination of one to four stimuli, and sets up the display
' for each trial. ButBrowseStim_Click fills stimarray and dtable, then copies the tag column into
' StimTagArray. Auto_Generate reads only StimTagArray and the per-trial count chosen in
' cb_StimNumber, writes the sequence into seqtable, SeqDataGrid and several text boxes, and sets
' seqactive. NewTrialGo shows the pictures named by the four path labels, as many as lblstimnumber
' says, and restarts ResponseWatch, while stimclick counts touches within the trial. Stimuli must
' therefore be loaded before a sequence is generated, and the path labels must hold full file
' paths before a trial starts.
Imports System.Collections.Concurrent
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Windows.Threading
Imports MahApps.Metro.Controls
Imports Phidget22
Imports System.Data
Imports System.Data.SqlClient

Partial Public Class PrefTest5
    Inherits Page

#Region "7 Stim Selection and Generation (via mose-clicks)"

    ''' <summary>
    ''' Reads every file in the chosen folder as one stimulus. stimarray is filled from index 1, and
    ''' each file's tag is 100 plus that index, so a folder of three files gives tags 101, 102 and
    ''' 103. These tags stay three characters long for up to 899 files, which is the width
    ''' Auto_Generate uses when it cuts trial strings apart.
    ''' </summary>
    Private Sub ButBrowseStim_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ButBrowseStim.Click 'Stimulu set selection
        'set stim count to 0
        stimcount = 0
        Dim fbd As New System.Windows.Forms.FolderBrowserDialog
        Dim result As System.Windows.Forms.DialogResult = fbd.ShowDialog()
        ' Cancelling leaves dtable, StimTagArray and the labels from any earlier load unchanged.
        If result <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        Dim stimpath As String = fbd.SelectedPath
        Dim localfilename As String

        ' If GetFiles throws, it does so before dtable is cleared. The error is shown and the
        ' handler stops, so the previous rows are not reused as if newly loaded.
        Try
            'Assign each stimulus to a [stimcount] number
            For Each localfilename In System.IO.Directory.GetFiles(stimpath)
                stimcount = stimcount + 1
                ' Keeps only the text after the last backslash, the bare file name; the folder
                ' itself goes to tbStimPath below. The order GetFiles returns decides which file
                ' receives which tag.
                stimarray(stimcount) = localfilename.Substring(localfilename.LastIndexOf("\") + 1, localfilename.Length - localfilename.LastIndexOf("\") - 1)
            Next
            dtable.Clear()

            Dim i As Integer
            For i = 1 To stimcount

                Dim drow As DataRow
                drow = dtable.NewRow
                ' Column 0 holds the tag, for example 101 for the first file, and column 1 holds
                ' the file name.
                drow(0) = i + 100
                drow(1) = stimarray(i)
                dtable.Rows.Add(drow)
            Next

            DolData.Items.Refresh()
            ' Binding the grid to the table's default view shows the new rows. The width lines
            ' need Columns(0) and Columns(1) to exist, and any error there is shown by the catch
            ' below.
            DolData.DataContext = dtable.DefaultView
            DolData.Columns(0).Width = 30
            DolData.Columns(1).Width = 127

            'Populates with love and lets us have the stim
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        ' Takes column 0 of every row, in row order, as text, so StimTagArray holds tags such as
        ' "101" in the same order as stimarray. Auto_Generate reads this array, not dtable.
        StimTagArray = (From r In dtable Select r.Field(Of String)(0)).ToArray


        tbStimPath.Text = stimpath
        ' Appends each tag and a comma to rtn1, then shows the list with its trailing comma
        ' trimmed. rtn1 is emptied by Auto_Generate, not here.
        For Each itemx As String In StimTagArray
            Console.WriteLine(itemx)
            rtn1 = rtn1 & itemx & ","
        Next
        textbox.Text = rtn1
        textbox.Text = textbox.Text.TrimEnd(",")
        lblStimNum.Content = stimcount
        ' Shows only the last folder name, the text after the final backslash of the chosen path.
        lblstimfile.Content = stimpath.Substring(stimpath.LastIndexOf("\") + 1, stimpath.Length - stimpath.LastIndexOf("\") - 1)
    End Sub

    ''' <summary>
    ''' Lists the file names in a chosen folder in cb_MUI and puts the folder path in SeqPath. Names
    ''' are cut after the last backslash, as in ButBrowseStim_Click.
    ''' </summary>
    Private Sub ButSeqLoad_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ButSeqLoad.Click 'For Autoseq Selection
        ' Cancelling the dialog leaves the list and SeqPath as they were.
        Try

            Dim fbd As New System.Windows.Forms.FolderBrowserDialog
            Dim result As System.Windows.Forms.DialogResult = fbd.ShowDialog()
            If result <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            Dim seqfolder As String = fbd.SelectedPath
            Dim localfilename As String
            SeqPath.Text = seqfolder
            ' The list is cleared only after a folder is chosen. GetFiles returns its whole array
            ' before the loop runs, so a failure there leaves the list empty and shows the error.
            cb_MUI.Items.Clear()

            For Each localfilename In System.IO.Directory.GetFiles(seqfolder)
                cb_MUI.Items.Add(localfilename.Substring(localfilename.LastIndexOf("\") + 1, localfilename.Length - localfilename.LastIndexOf("\") - 1))
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub DolData_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles DolData.SelectionChanged

    End Sub

    ''' <summary>
    ''' Any exception that escapes Auto_Generate is dropped here. Auto_Generate already turns its
    ''' own errors into a message box.
    ''' </summary>
    Private Sub But_Start_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles But_Start.Click
        Try
            Auto_Generate()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds an automatic trial sequence from StimTagArray. Every combination of one to four
    ''' distinct tags, chosen by cb_StimNumber index 0 to 3, becomes one trial string of joined
    ''' three-character tags. The trials are sorted, then shuffled, and the result goes to textBox1
    ''' as a comma list, to textBox4 as numbered lines, and to seqtable and SeqDataGrid. AorM is set
    ''' to "A" first, even when generation is refused.
    ''' </summary>
    Private Sub Auto_Generate() 'For Autoseq selection
        AorM = "A"
        Const deli As String = ","
        Dim i, j As Integer
        Try
            ' Allows at most 16 tags. The number of trials grows with the number of combinations,
            ' so 16 stimuli give 16, 120, 560 or 1820 trials for 1, 2, 3 or 4 stimuli per trial.
            If StimTagArray.Length < 17 Then
                ' The rtn, rtn1 and rtn2 buffers are built by appending, so they and the output
                ' boxes are cleared here and each run starts empty.
                textBox2.Text = ""
                textBox1.Text = ""
                textBox4.Text = ""
                rtn = ""
                rtn1 = ""
                rtn2 = ""
                ' SelectedIndex is the number of stimuli per trial minus one. lblstimnumber keeps
                ' that count as text, and NewTrialGo reads it to decide how many pictures to show.
                Select Case cb_StimNumber.SelectedIndex
                    Case 0
                        lblstimnumber.Content = "1"
                        For j = 0 To StimTagArray.Length - 1
                            ' textBox2 serves as a working buffer of comma-separated trial
                            ' strings.
                            textBox2.AppendText(StimTagArray(j) & deli)
                        Next
                        textBox2.Text = textBox2.Text.TrimEnd(",")
                        Dim textBox2Array As String() = textBox2.Text.Split(deli)
                        ' Sorting gives a fixed start order before the shuffle. All tags have
                        ' three digits, so text order matches numeric order.
                        Array.Sort(textBox2Array)

                        Dim x As Array
                        x = textBox2Array
                        Dim q As Integer

                        ' Swaps each position j with the index GetRandom returns for j and the
                        ' array length. Each step is a swap, so every trial stays in the array
                        ' exactly once and only the order changes.
                        For j = 0 To x.Length - 1
                            q = GetRandom(j, x.Length)
                            Dim a As Object = x(j)
                            x(j) = x(q)
                            x(q) = a
                        Next

                        For Each itemx As String In x
                            Console.WriteLine(itemx)
                            rtn = rtn & itemx & ","
                        Next
                        textBox1.Text = rtn
                        i = 0
                        For Each line As String In x
                            i = i + 1
                            Console.WriteLine(line)
                            ' Each line is the trial number followed by up to three tags. Mid
                            ' returns an empty string past the end of the text, so a one-stimulus
                            ' trial "105" at position 2 gives the line "2,105,,".
                            rtn2 = rtn2 & i & "," & Mid(line, 1, 3) & "," & Mid(line, 4, 3) & "," & Mid(line, 7, 3) & vbCrLf
                        Next

                        ' i ends as the number of trials.
                        lbltrials1.Content = i
                        textBox4.Text = rtn2

                        ' rtn ends with a comma, so this split has one extra empty element at the
                        ' end. The row loop below stops at i - 1 and never reads it.
                        Dim x4 As String() = textBox1.Text.Split(deli).ToArray
                        seqtable.Clear()
                        Dim trow As DataRow

                        ' One row per trial. Column 0 is the trial number counting from 1, columns
                        ' 1 to 4 hold the tag in each position, and "NA" fills the positions this
                        ' mode does not use.
                        For j = 0 To i - 1
                            trow = seqtable.NewRow
                            trow(0) = j + 1
                            trow(1) = Mid(x4(j), 1, 3)
                            trow(2) = "NA"
                            trow(3) = "NA"
                            trow(4) = "NA"

                            seqtable.Rows.Add(trow)
                        Next

                        SeqDataGrid.Items.Refresh()
                        SeqDataGrid.DataContext = seqtable.DefaultView
                        ' The width lines need the grid to have five columns from seqtable. If it
                        ' does not, the exception is caught at the end and reported as "Stimuli
                        ' Set Needed".
                        SeqDataGrid.Columns(0).Width = 80
                        SeqDataGrid.Columns(1).Width = 50
                        SeqDataGrid.Columns(2).Width = 50
                        SeqDataGrid.Columns(3).Width = 50
                        SeqDataGrid.Columns(4).Width = 50

                    Case 1
                        lblstimnumber.Content = "2"
                        ' The outer loop runs one past the last index, but at that index and at
                        ' the last one the inner range is empty, so nothing beyond the array is
                        ' read. Each pair j < k appears once, with tags in list order. Tags 101 to
                        ' 104 give 101102, 101103, 101104, 102103, 102104 and 103104, six trials.
                        For j = 0 To StimTagArray.Length
                            For k = j + 1 To StimTagArray.Length - 1

                                textBox2.AppendText(StimTagArray(j) & StimTagArray(k) & deli)
                            Next
                        Next
                        textBox2.Text = textBox2.Text.TrimEnd(",")
                        Dim textBox3Array As String() = textBox2.Text.Split(deli)
                        Array.Sort(textBox3Array)

                        Dim y As Array
                        y = textBox3Array
                        Dim q As Integer

                        For j = 0 To y.Length - 1
                            q = GetRandom(j, y.Length)
                            Dim a As Object = y(j)
                            y(j) = y(q)
                            y(q) = a
                        Next

                        For Each itemy As String In y
                            Console.WriteLine(itemy)
                            rtn = rtn & itemy & ","
                        Next
                        textBox1.Text = rtn
                        Dim seqlinecounter As Integer = 0
                        For Each line As String In y
                            seqlinecounter = seqlinecounter + 1
                            Console.WriteLine(line)
                            rtn2 = rtn2 & seqlinecounter & "," & Mid(line, 1, 3) & "," & Mid(line, 4, 3) & "," & Mid(line, 7, 3) & vbCrLf
                        Next

                        lbltrials1.Content = seqlinecounter
                        textBox4.Text = rtn2


                        Dim y4 As String() = textBox1.Text.Split(deli).ToArray
                        seqtable.Clear()
                        Dim trow As DataRow

                        For j = 0 To seqlinecounter - 1
                            trow = seqtable.NewRow
                            trow(0) = j + 1
                            ' The pair string is split back into its tags by position, so "101103"
                            ' gives "101" and "103".
                            trow(1) = Mid(y4(j), 1, 3)
                            trow(2) = Mid(y4(j), 4, 3)
                            trow(3) = "NA"
                            trow(4) = "NA"

                            seqtable.Rows.Add(trow)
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
                        ' The same pattern for triples j < k < l. Four tags give 101102103,
                        ' 101102104, 101103104 and 102103104.
                        For j = 0 To StimTagArray.Length
                            For k = j + 1 To StimTagArray.Length - 1
                                For l = k + 1 To StimTagArray.Length - 1
                                    textBox2.AppendText(StimTagArray(j) & StimTagArray(k) & StimTagArray(l) & deli)
                                Next
                            Next
                        Next
                        textBox2.Text = textBox2.Text.TrimEnd(",")
                        Dim textBox3Array As String() = textBox2.Text.Split(deli)
                        Array.Sort(textBox3Array)

                        Dim y As Array
                        y = textBox3Array
                        Dim q As Integer

                        For j = 0 To y.Length - 1
                            q = GetRandom(j, y.Length)
                            Dim a As Object = y(j)
                            y(j) = y(q)
                            y(q) = a
                        Next

                        For Each itemy As String In y
                            Console.WriteLine(itemy)
                            rtn = rtn & itemy & ","
                        Next
                        textBox1.Text = rtn
                        Dim seqlinecounter As Integer = 0
                        For Each line As String In y
                            seqlinecounter = seqlinecounter + 1
                            Console.WriteLine(line)
                            rtn2 = rtn2 & seqlinecounter & "," & Mid(line, 1, 3) & "," & Mid(line, 4, 3) & "," & Mid(line, 7, 3) & vbCrLf
                        Next

                        lbltrials1.Content = seqlinecounter
                        textBox4.Text = rtn2


                        Dim y4 As String() = textBox1.Text.Split(deli).ToArray
                        seqtable.Clear()
                        Dim trow As DataRow

                        For j = 0 To seqlinecounter - 1
                            trow = seqtable.NewRow
                            trow(0) = j + 1
                            trow(1) = Mid(y4(j), 1, 3)
                            trow(2) = Mid(y4(j), 4, 3)
                            trow(3) = Mid(y4(j), 7, 3)
                            trow(4) = "NA"

                            seqtable.Rows.Add(trow)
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
                        ' Four nested loops produce every set of four tags once. With 16 tags this
                        ' gives 1820 trials, each a 12-character string.
                        For j = 0 To StimTagArray.Length
                            For k = j + 1 To StimTagArray.Length - 1
                                For l = k + 1 To StimTagArray.Length - 1
                                    For m = l + 1 To StimTagArray.Length - 1
                                        textBox2.AppendText(StimTagArray(j) & StimTagArray(k) & StimTagArray(l) & StimTagArray(m) & deli)
                                    Next
                                Next

                            Next
                        Next

                        textBox2.Text = textBox2.Text.TrimEnd(",")
                        Dim textBox3Array As String() = textBox2.Text.Split(deli)
                        Array.Sort(textBox3Array)

                        Dim y As Array
                        y = textBox3Array
                        Dim q As Integer

                        For j = 0 To y.Length - 1
                            q = GetRandom(j, y.Length)
                            Dim a As Object = y(j)
                            y(j) = y(q)
                            y(q) = a
                        Next

                        For Each itemy As String In y
                            Console.WriteLine(itemy)
                            rtn = rtn & itemy & ","
                        Next
                        textBox1.Text = rtn
                        Dim seqlinecounter As Integer = 0
                        For Each line As String In y
                            seqlinecounter = seqlinecounter + 1
                            Console.WriteLine(line)
                            ' These text lines carry only three tag fields, so the fourth tag of
                            ' each trial appears only in seqtable.
                            rtn2 = rtn2 & seqlinecounter & "," & Mid(line, 1, 3) & "," & Mid(line, 4, 3) & "," & Mid(line, 7, 3) & vbCrLf
                        Next

                        lbltrials1.Content = seqlinecounter
                        textBox4.Text = rtn2


                        Dim y4 As String() = textBox1.Text.Split(deli).ToArray
                        seqtable.Clear()
                        Dim trow As DataRow

                        For j = 0 To seqlinecounter - 1
                            trow = seqtable.NewRow
                            trow(0) = j + 1
                            trow(1) = Mid(y4(j), 1, 3)
                            trow(2) = Mid(y4(j), 4, 3)
                            trow(3) = Mid(y4(j), 7, 3)
                            ' The fourth tag starts at character 10 of the 12-character trial
                            ' string.
                            trow(4) = Mid(y4(j), 10, 3)

                            seqtable.Rows.Add(trow)
                        Next

                        SeqDataGrid.Items.Refresh()
                        SeqDataGrid.DataContext = seqtable.DefaultView
                        SeqDataGrid.Columns(0).Width = 80
                        SeqDataGrid.Columns(1).Width = 50
                        SeqDataGrid.Columns(2).Width = 50
                        SeqDataGrid.Columns(3).Width = 50
                        SeqDataGrid.Columns(4).Width = 50

                End Select
                lblseqfile.Content = "Auto Generated"
                RB2.IsChecked = True
                seqactive = True
            Else
                MsgBox("Too Many Stimuli For AutoGeneration (Limit 16)")
            End If
        Catch ex As Exception
            ' Every exception during generation ends in this same message, for example reading
            ' Length of a StimTagArray that was never set, or a missing grid column.
            MsgBox("Stimuli Set Needed")
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the display for one trial. It hides the four Out rectangles, clears the touch
    ''' state, loads the pictures named in the four path labels, shows one to four stimulus
    ''' rectangles according to lblstimnumber, and restarts ResponseWatch.
    ''' </summary>
    Private Sub NewTrialGo()
        Rect_StimAOut.Visibility = Windows.Visibility.Hidden
        Rect_StimBOut.Visibility = Windows.Visibility.Hidden
        Rect_StimCOut.Visibility = Windows.Visibility.Hidden
        Rect_StimDOut.Visibility = Windows.Visibility.Hidden

        ' Reset here so that stimclick counts touches from zero in each trial.
        stimtouchcount = 0
        SetLV = False
        lblStimAxx.Content = ""
        lblStimBxx.Content = ""
        lblStimCxx.Content = ""
        lblStimDxx.Content = ""

        Dim newISA As New ImageBrush()
        ' The path label is read as an absolute URI, the picture's full path in the chosen
        ' folder. All four images are loaded on every trial, even when fewer are shown,
        ' so every path label needs a value that forms a URI.
        newISA.ImageSource = New BitmapImage(New Uri(lblStimApath.Content, UriKind.Absolute)) 'Loads a Stim image to display
        ' One brush fills both RectStimA and Rect_StimA, so the two rectangles always show the
        ' same picture.
        RectStimA.Fill = newISA
        Rect_StimA.Fill = newISA
        Dim newISB As New ImageBrush()
        newISB.ImageSource = New BitmapImage(New Uri(lblStimBpath.Content, UriKind.Absolute)) 'Loads a Stim image to display
        RectStimB.Fill = newISB
        Rect_StimB.Fill = newISB
        Dim newISC As New ImageBrush()
        newISC.ImageSource = New BitmapImage(New Uri(lblStimCpath.Content, UriKind.Absolute)) 'Loads a Stim image to display
        RectStimC.Fill = newISC
        Rect_StimC.Fill = newISC
        Dim newISD As New ImageBrush()
        newISD.ImageSource = New BitmapImage(New Uri(lblStimDpath.Content, UriKind.Absolute)) 'Loads a Stim image to display
        RectStimD.Fill = newISD
        Rect_StimD.Fill = newISD

        ' Content is compared with the text "1" to "4" that Auto_Generate writes. Any other value
        ' matches no case, and the rectangles keep their previous visibility.
        Select Case lblstimnumber.Content
            Case "1"
                RectStimA.Visibility = Windows.Visibility.Visible
                RectStimB.Visibility = Windows.Visibility.Hidden
                RectStimC.Visibility = Windows.Visibility.Hidden
                RectStimD.Visibility = Windows.Visibility.Hidden
                Rect_StimA.Visibility = Windows.Visibility.Visible
                Rect_StimB.Visibility = Windows.Visibility.Hidden
                Rect_StimC.Visibility = Windows.Visibility.Hidden
                Rect_StimD.Visibility = Windows.Visibility.Hidden

            Case "2"
                RectStimA.Visibility = Windows.Visibility.Visible
                RectStimB.Visibility = Windows.Visibility.Visible
                RectStimC.Visibility = Windows.Visibility.Hidden
                RectStimD.Visibility = Windows.Visibility.Hidden
                Rect_StimA.Visibility = Windows.Visibility.Visible
                Rect_StimB.Visibility = Windows.Visibility.Visible
                Rect_StimC.Visibility = Windows.Visibility.Hidden
                Rect_StimD.Visibility = Windows.Visibility.Hidden
            Case "3"
                RectStimA.Visibility = Windows.Visibility.Visible
                RectStimB.Visibility = Windows.Visibility.Visible
                RectStimC.Visibility = Windows.Visibility.Visible
                RectStimD.Visibility = Windows.Visibility.Hidden
                Rect_StimA.Visibility = Windows.Visibility.Visible
                Rect_StimB.Visibility = Windows.Visibility.Visible
                Rect_StimC.Visibility = Windows.Visibility.Visible
                Rect_StimD.Visibility = Windows.Visibility.Hidden
            Case "4"
                RectStimA.Visibility = Windows.Visibility.Visible
                RectStimB.Visibility = Windows.Visibility.Visible
                RectStimC.Visibility = Windows.Visibility.Visible
                RectStimD.Visibility = Windows.Visibility.Visible
                Rect_StimA.Visibility = Windows.Visibility.Visible
                Rect_StimB.Visibility = Windows.Visibility.Visible
                Rect_StimC.Visibility = Windows.Visibility.Visible
                Rect_StimD.Visibility = Windows.Visibility.Visible

        End Select

        ' Timing starts only after the brushes and visibility are set up. Reset alone would leave
        ' the watch stopped, so Start must follow it.
        ResponseWatch.Reset()
        ResponseWatch.Start()
    End Sub

    ''' <summary>
    ''' Each stimulus handler calls this first, so the count records total touches, not which
    ''' stimulus was touched. Hidden rectangles are not hit-tested in WPF, so only the stimuli
    ''' visible in this trial can raise it.
    ''' </summary>
    Private Sub stimclick()
        ' The storyboard is looked up by its key on every touch. If FindResource cannot resolve
        ' "CHpush", it throws before the count below is raised.
        Me.BeginStoryboard(Me.FindResource("CHpush"))
        stimtouchcount = stimtouchcount + 1
    End Sub


#End Region

End Class
