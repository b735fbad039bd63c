' Builds trial sequences in which each trial names a sample, a match and a distractor stimulus,
' identified by tags numbered from 101 upward that stand for the files in a chosen stimulus
' folder. A sequence is either generated from every ordered pair of tags and shuffled ("AG"), or
' read line by line from a comma-separated file chosen in a sequence folder ("MG"). The folders,
' selected file index and mode are kept in My.Settings, so Window_Loaded can rebuild the same
' state on the next open. StimTagArray, seqtable and mtrials are the state that loading, browsing
' and generating share, and a 1 ms timer keeps copying the session controls back into My.Settings.
Imports System.IO
Imports System.Data
Imports System.Linq
Imports System.Timers
Imports System.Windows
Imports System.Windows.Threading
Imports PhidgetLibrary
Imports Phidget22
Imports Phidget22.Net
Imports Phidget22.Events

Class MTSx2
    ''' <summary>
    ''' Number of trials in the current sequence, set whenever a sequence is generated or read from
    ''' a file.
    ''' </summary>
    Dim mtrials As Integer
    ''' <summary>
    ''' stimcount is the number of files found in the stimulus folder; it is also the last used
    ''' index of stimarray.
    ''' </summary>
    Dim stimcount, stimcount1 As Integer
    ''' <summary>
    ''' File names are stored from index 1, so index 0 stays unused and file q gets tag q + 100.
    ''' </summary>
    Dim stimarray(600), stimarray1(600) As Object
    ''' <summary>
    ''' Tag strings taken from column 0 of dtable, such as "101" and "102", in row order; these are
    ''' what the generator combines into trials.
    ''' </summary>
    Dim StimTagArray() As Object
    ''' <summary>
    ''' dtable lists stimuli as Tag and Filename for DolData; seqtable holds one row per trial for
    ''' SeqDataGrid.
    ''' </summary>
    Dim dtable As New DataTable
    Dim seqtable As New DataTable
    ''' <summary>
    ''' rtn is the shuffled trial list joined with commas, rtn2 the same trials as text lines
    ''' "trial,sample,match,distractor", and rtn1 collects every stimulus tag followed by a comma.
    ''' </summary>
    Dim rtn As String
    Dim rtn1 As String
    Dim rtn2 As String
    ''' <summary>
    ''' "A" after automatic generation, "M" after a sequence file is read.
    ''' </summary>
    Dim AorM As String
    Dim seqactive As Boolean
    ''' <summary>
    ''' A System.Timers.Timer raises Elapsed on a worker thread, so its handler must hand the work
    ''' to the dispatcher.
    ''' </summary>
    Friend WithEvents timer1 As New Timers.Timer
    Dim tick As Integer

    ''' <summary>
    ''' Stops the timer so maintimer is not queued any more once the window has gone.
    ''' </summary>
    Private Sub window_unloading() Handles Me.Unloaded
        timer1.Stop()
    End Sub
    ''' <summary>
    ''' Restores the controls, the stimulus table and the last sequence from My.Settings. The
    ''' sequence folder and stimulus path are cleared from the settings when their folders no longer
    ''' exist, and the later branches depend on that.
    ''' </summary>
    Private Sub Window_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        Application.Current.Properties("gflag") = True
        'Set controls
        NUDDelay.Value = My.Settings.MTS2_Delay
        NUDTimeout.Value = My.Settings.MTS2_Timeout
        NUDITI.Value = My.Settings.MTS2_ITI
        cb_Placement.SelectedIndex = My.Settings.MTS2_Placement
        cb_Background.SelectedIndex = My.Settings.MTS2_BackColor
        cb_FRCount.SelectedIndex = My.Settings.MTS2_FRCount

        ' The column order matters, because the rest of the code reads and writes these columns by
        ' index.
        dtable.Columns.Clear()
        dtable.Columns.Add("Tag", GetType(String))
        dtable.Columns.Add("Filename", GetType(String))

        seqtable.Columns.Clear()
        seqtable.Columns.Add("Trial", GetType(String))
        seqtable.Columns.Add("Sample", GetType(String))
        seqtable.Columns.Add("Match", GetType(String))
        seqtable.Columns.Add("Distractor", GetType(String))

        'Sequence Folder
        If My.Computer.FileSystem.DirectoryExists(My.Settings.MTS2_SeqFolder) Then
            SeqPath.Text = My.Settings.MTS2_SeqFolder
            cb_MUI.Items.Clear()
            Dim aryFi() = IO.Directory.GetFiles(My.Settings.MTS2_SeqFolder)
            Dim fi As String
            For Each fi In aryFi
                ' Only the file name after the last backslash is listed, and But_ManualGo joins it
                ' back onto SeqPath.Text.
                cb_MUI.Items.Add(fi.Substring(fi.LastIndexOf("\") + 1, fi.Length - fi.LastIndexOf("\") - 1))
            Next
        Else
            ' An empty folder setting keeps the "MG" restore below from running.
            My.Settings.MTS2_SeqFolder = ""
        End If

        'Set File Path
        If My.Computer.FileSystem.DirectoryExists(My.Settings.MTS2_StimPath) Then
            Dim j As String = My.Settings.MTS2_StimPath
            stimcount = 0

            'Get the files in the specified folder and add them to the array and listbox
            Try
                Dim aryFi() = IO.Directory.GetFiles(j)
                Dim fi As String
                For Each fi In aryFi
                    stimcount = stimcount + 1
                    stimarray(stimcount) = fi.Substring(fi.LastIndexOf("\") + 1, fi.Length - fi.LastIndexOf("\") - 1)
                Next

                dtable.Clear()
                For q As Integer = 1 To stimcount
                    Dim row = dtable.NewRow
                    ' Tags start at 101, so with three or four files the tags are 101 to 103 or
                    ' 101 to 104, and each tag is three characters long. The generator relies on
                    ' that length when it slices trials with Mid.
                    row.Item(0) = q + 100
                    row.Item(1) = stimarray(q)
                    dtable.Rows.Add(row)
                Next

                'Refresh and Resize Column widths for Stimuli Data Grid
                DolData.Items.Refresh()
                DolData.DataContext = dtable.DefaultView
                DolData.Columns(0).Width = 30
                DolData.Columns(1).Width = 127

            Catch ex As Exception
            End Try

            DolData.MinColumnWidth = 40

            ' The tags go into the DataTable as numbers and are read back as strings, giving the
            ' text that is joined into trial codes.
            StimTagArray = (From r In dtable.AsEnumerable Select r.Field(Of String)(0)).ToArray()

            tbStimPath.Text = j

            For Each element As String In StimTagArray
                Console.WriteLine(element)
                rtn1 = rtn1 & element & ","
            Next

            lblStimNum.Content = stimcount
            ' Counts ordered pairs, n(n-1), which is how many trials Auto_Generate makes: for 4
            ' stimuli, (4*3/2)*2 = 12.
            lblstimcombos.Content = ((stimcount * (stimcount - 1)) / 2) * 2

            My.Settings.MTS2_StimActive = True
        Else
            My.Settings.MTS2_StimPath = ""
        End If

        If My.Settings.MTS2_Seq = "AG" Then
            AorM = "A"
            textBox2.Text = ""
            rtn = ""
            rtn2 = ""
            ' This is the same 16-stimulus limit as Auto_Generate, but at load time no message is
            ' shown and the grid stays empty. Without a stimulus folder StimTagArray is unset and
            ' nothing is generated.
            If StimTagArray IsNot Nothing AndAlso StimTagArray.Length < 17 Then

                ' The outer loop runs up to Length, but for the last two values of ba the inner
                ' range is empty, so no index past the end is read. For tags 101 and 102 only ba =
                ' 0 builds anything, and it gives "101101102" and "102102101".
                For ba = 0 To StimTagArray.Length
                    For af = ba + 1 To StimTagArray.Length - 1
                        textBox2.AppendText(StimTagArray(ba) & StimTagArray(ba) & StimTagArray(af) & ",")
                        textBox2.AppendText(StimTagArray(af) & StimTagArray(af) & StimTagArray(ba) & ",")

                    Next
                Next

                'Remove the final trailing comma
                textBox2.Text = textBox2.Text.TrimEnd(",")

                'Split the contents of the text box using a comma as the seperator
                Dim triallist() = textBox2.Text.Split(",")

                'Sort the arraylist
                Array.Sort(triallist)

                'Shuffle the arrayList
                Dim Arr As Array = triallist

                Dim j As Integer
                Dim temp As Object
                For i As Integer = 0 To Arr.Length - 1
                    ' Each position is swapped with the index GetRandom returns for it. Sorting
                    ' first makes the order going into the shuffle depend only on the tags.
                    j = GetRandom(i, Arr.Length)
                    temp = Arr(i)
                    Arr(i) = Arr(j)
                    Arr(j) = temp
                Next

                'Display the Shuffled array to a texbox
                For Each element As String In Arr
                    Console.WriteLine(element)
                    rtn = rtn & element & ","
                Next
                textBox1.Text = rtn

                'Create a 2nd version of the sequence with the appropriate commas
                Dim rowcount As Integer = 0
                For Each element As String In Arr
                    rowcount = rowcount + 1
                    Console.WriteLine(element)
                    ' Each code holds sample, sample again and then the distractor, so Mid 1–3
                    ' gives both sample and match and Mid 7–3 the distractor: "101101102" becomes
                    ' "1,101,101,102". This is the same line layout that the manual loader splits
                    ' into four fields.
                    rtn2 = rtn2 & rowcount & "," & Mid(element, 1, 3) & "," & Mid(element, 1, 3) & "," & Mid(element, 7, 3) & vbCrLf
                Next

                textBox4.Text = rtn2

                ''BEGIN CREATION OF DATA GRID VIEW''
                'Split the contents of the text box using a comma as the seperator
                Dim triallist2() = textBox1.Text.Split(",").ToArray()
                seqtable.Clear()
                ' rtn ends in a comma, so its split has one empty element more than rowcount, and
                ' this loop stops before it. With fewer than two stimuli no pairs are built; the
                ' split of the empty text then still gives one empty element, and the result is a
                ' single row with empty cells.
                For g As Integer = 0 To rowcount - 1
                    Dim row = seqtable.NewRow
                    row.Item(0) = g + 1
                    row.Item(1) = Mid(triallist2(g), 1, 3)
                    row.Item(2) = Mid(triallist2(g), 1, 3)
                    row.Item(3) = Mid(triallist2(g), 7, 3)
                    seqtable.Rows.Add(row)
                Next

                'Refresh and Resize Column widths for Stimuli Data Grid
                SeqDataGrid.Items.Refresh()
                SeqDataGrid.DataContext = seqtable.DefaultView
                SeqDataGrid.MinColumnWidth = 70
                RB2.IsChecked = True
                seqactive = True
                lbltrials1.Content = rowcount
                mtrials = rowcount
            End If

        End If

        ' Restores the file chosen by But_ManualGo through the saved folder and combo index. A
        ' missing folder was cleared above, and then nothing is restored.
        If My.Settings.MTS2_Seq = "MG" AndAlso My.Settings.MTS2_SeqFolder <> "" Then
            SeqPath.Text = My.Settings.MTS2_SeqFolder
            Dim aryFi() = IO.Directory.GetFiles(My.Settings.MTS2_SeqFolder)
            Dim fi As String
            For Each fi In aryFi
                cb_MUI.Items.Add(fi.Substring(fi.LastIndexOf("\") + 1, fi.Length - fi.LastIndexOf("\") - 1))
            Next
            ' The saved index refers to the list order that GetFiles returns for this folder. If
            ' files were added or removed since then, a different file can be selected.
            cb_MUI.SelectedIndex = My.Settings.MTS2_CBSelected
            Dim str5 As String = SeqPath.Text & "\" & cb_MUI.SelectedItem
            ' The line count decides how many rows are built, and every line must have at least
            ' four comma-separated fields.
            Dim count As Integer = File.ReadAllLines(str5).Length
            Dim seq = File.ReadLines(str5).Select(Function(x) x.Split(New Char() {","c})).ToArray

            seqtable.Clear()
            For w As Integer = 0 To count - 1
                Dim row = seqtable.NewRow
                ' The two leading spaces only change how the trial number looks in the grid; the
                ' other fields are copied as text.
                row.Item(0) = "  " & seq(w)(0)
                row.Item(1) = seq(w)(1)
                row.Item(2) = seq(w)(2)
                row.Item(3) = seq(w)(3)
                seqtable.Rows.Add(row)
            Next

            SeqDataGrid.Items.Refresh()
            SeqDataGrid.DataContext = seqtable.DefaultView
            seqactive = True
            AorM = "M"
            RB1.IsChecked = True
            lbltrials1.Content = count
            mtrials = count

        End If


        'Timer alternative
        timer1.Start()
        ' The interval is set after Start, and the timer then fires about every millisecond.
        timer1.Interval = 1

    End Sub

    Private Sub timer1_tick(sender As Object, e As EventArgs) Handles timer1.Elapsed
        ' BeginInvoke runs maintimer on the UI thread, which is the only thread that may read the
        ' WPF controls, and the timer thread does not wait for it.
        Dispatcher.BeginInvoke(New Action(AddressOf maintimer))
    End Sub
    Private Sub maintimer()

        ' These values are only copied into My.Settings here and not saved. Saving happens in
        ' ButBrowseStim_Click, or wherever else the settings are written to disk.
        My.Settings.MTS2_Delay = NUDDelay.Value
        My.Settings.MTS2_Timeout = NUDTimeout.Value
        My.Settings.MTS2_ITI = NUDITI.Value
        My.Settings.MTS2_Placement = cb_Placement.SelectedIndex
        My.Settings.MTS2_BackColor = cb_Background.SelectedIndex
        My.Settings.MTS2_FRCount = cb_FRCount.SelectedIndex
        My.Settings.MTS2_TrialNum = lbltrials1.Content

    End Sub

    ''' <summary>
    ''' Lets the user pick a new stimulus folder and rebuilds the stimulus table, tags and counts
    ''' from it, then saves the settings.
    ''' </summary>
    Private Sub ButBrowseStim_Click(sender As Object, e As RoutedEventArgs) Handles ButBrowseStim.Click
        Try
            ' The count restarts at zero so that a new folder overwrites stimarray from index 1.
            stimcount = 0
            Dim folderDialog As New Forms.FolderBrowserDialog

            Dim result As Forms.DialogResult = folderDialog.ShowDialog()
            Dim selectedPath As String = folderDialog.SelectedPath

            ' Cancelling clears the table but does not leave the method. SelectedPath is then
            ' empty, GetFiles fails inside the inner Try, and the path and StimActive end up empty
            ' and False.
            If Not (result = Forms.DialogResult.OK) Then
                My.Settings.MTS2_StimActive = False
                dtable.Clear()
                'Refresh and Resize Column widths for Stimuli Data Grid
                DolData.Items.Refresh()
                DolData.DataContext = dtable.DefaultView
                DolData.Columns(0).Width = 30
                DolData.Columns(1).Width = 127
            End If

            'Get the files in the specified folder and add them to the array and listbox
            Try
                Dim aryFi() = IO.Directory.GetFiles(selectedPath)
                Dim fi As String
                For Each fi In aryFi
                    stimcount = stimcount + 1
                    stimarray(stimcount) = fi.Substring(fi.LastIndexOf("\") + 1, fi.Length - fi.LastIndexOf("\") - 1)
                Next

                dtable.Clear()
                For q As Integer = 1 To stimcount
                    Dim row = dtable.NewRow
                    row.Item(0) = q + 100
                    row.Item(1) = stimarray(q)
                    dtable.Rows.Add(row)
                Next

                'Refresh and Resize Column widths for Stimuli Data Grid
                DolData.Items.Refresh()
                DolData.DataContext = dtable.DefaultView
                DolData.Columns(0).Width = 30
                DolData.Columns(1).Width = 127

            Catch ex As Exception
            End Try

            ' Built from dtable after the inner Try, so the tags always match whatever rows the
            ' grid is showing.
            StimTagArray = (From r In dtable.AsEnumerable Select r.Field(Of String)(0)).ToArray()

            tbStimPath.Text = selectedPath
            My.Settings.MTS2_StimPath = selectedPath

            If tbStimPath.Text <> "" Then
                My.Settings.MTS2_StimActive = True
            Else
                My.Settings.MTS2_StimActive = False
            End If

            For Each element As String In StimTagArray
                Console.WriteLine(element)
                rtn1 = rtn1 & element & ","
            Next

            lblStimNum.Content = stimcount
            lblstimcombos.Content = ((stimcount * (stimcount - 1)) / 2) * 2
            ' Also writes the values maintimer has been copying, along with the new stimulus path.
            My.Settings.Save()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub But_Start_Click(sender As Object, e As RoutedEventArgs) Handles But_Start.Click
        Auto_Generate()
    End Sub

    ''' <summary>
    ''' Makes every ordered sample/distractor pair from the current tags, shuffles them and shows
    ''' the result in the text boxes and SeqDataGrid. Up to 16 stimuli are accepted, which gives at
    ''' most 16*15 = 240 trials.
    ''' </summary>
    Private Sub Auto_Generate()
        AorM = "A"

        'Clear the textboxes and data grid
        seqtable.Clear()
        textBox2.Text = ""
        rtn = ""
        rtn2 = ""

        'Generate the list

        Try

            ' If no stimulus folder has been loaded, StimTagArray is Nothing. Reading Length then
            ' throws, and the Catch below reports that a stimulus set is needed.
            If StimTagArray.Length < 17 Then
                ' seqtable and the text boxes are already cleared at this point, so when
                ' StimActive is False the result is an empty sequence.
                If My.Settings.MTS2_StimActive = True Then
                    For ba = 0 To StimTagArray.Length
                        For af = ba + 1 To StimTagArray.Length - 1
                            textBox2.AppendText(StimTagArray(ba) & StimTagArray(ba) & StimTagArray(af) & ",")
                            textBox2.AppendText(StimTagArray(af) & StimTagArray(af) & StimTagArray(ba) & ",")

                        Next
                    Next

                    'Remove the final trailing comma
                    textBox2.Text = textBox2.Text.TrimEnd(",")

                    'Split the contents of the text box using a comma as the seperator
                    Dim triallist() = textBox2.Text.Split(",")

                    'Sort the arraylist
                    Array.Sort(triallist)

                    'Shuffle the arrayList
                    Dim Arr As Array = triallist

                    Dim j As Integer
                    Dim temp As Object
                    For i As Integer = 0 To Arr.Length - 1
                        j = GetRandom(i, Arr.Length)
                        temp = Arr(i)
                        Arr(i) = Arr(j)
                        Arr(j) = temp
                    Next

                    'Display the Shuffled array to a texbox
                    For Each element As String In Arr
                        Console.WriteLine(element)
                        rtn = rtn & element & ","
                    Next
                    textBox1.Text = rtn

                    'Create a 2nd version of the sequence with the appropriate commas
                    Dim rowcount As Integer = 0
                    For Each element As String In Arr
                        rowcount = rowcount + 1
                        Console.WriteLine(element)
                        rtn2 = rtn2 & rowcount & "," & Mid(element, 1, 3) & "," & Mid(element, 1, 3) & "," & Mid(element, 7, 3) & vbCrLf
                    Next

                    textBox4.Text = rtn2
                    lbltrials1.Content = rowcount

                    ''BEGIN CREATION OF DATA GRID VIEW''
                    'Split the contents of the text box using a comma as the seperator
                    Dim triallist2() = textBox1.Text.Split(",").ToArray()
                    seqtable.Clear()
                    For g As Integer = 0 To rowcount - 1
                        Dim row = seqtable.NewRow
                        row.Item(0) = g + 1
                        row.Item(1) = Mid(triallist2(g), 1, 3)
                        row.Item(2) = Mid(triallist2(g), 1, 3)
                        row.Item(3) = Mid(triallist2(g), 7, 3)
                        seqtable.Rows.Add(row)
                    Next

                    'Refresh and Resize Column widths for Stimuli Data Grid
                    SeqDataGrid.DataContext = seqtable.DefaultView
                    SeqDataGrid.Items.Refresh()
                    SeqDataGrid.Columns(0).Width = 70
                    SeqDataGrid.Columns(1).Width = 70
                    SeqDataGrid.Columns(2).Width = 70
                    SeqDataGrid.Columns(3).Width = 70

                    'Set to Auto Generate Mode
                    RB2.IsChecked = True
                    seqactive = True
                    ' Saving "AG" makes Window_Loaded generate a new sequence on the next open. It
                    ' does not bring back this shuffle.
                    My.Settings.MTS2_Seq = "AG"
                End If
            Else
                MsgBox("Too Many Stimuli For AutoGeneration (Limit 16)")
            End If

        Catch ex As Exception
            MsgBox("Stimuli Set Needed")
        End Try


    End Sub

    ''' <summary>
    ''' Picks a sequence folder and lists its files in cb_MUI. A trial file is read only when
    ''' But_ManualGo is clicked.
    ''' </summary>
    Private Sub ButSeqLoad_Click(sender As Object, e As RoutedEventArgs) Handles ButSeqLoad.Click
        Try
            Dim folderDialog As New Forms.FolderBrowserDialog

            Dim result As Forms.DialogResult = folderDialog.ShowDialog()
            ' Cancelling leaves the previous folder, the list and the settings as they were.
            If result <> Forms.DialogResult.OK Then Exit Sub
            Dim selectedPath As String = folderDialog.SelectedPath

            SeqPath.Text = selectedPath
            My.Settings.MTS2_SeqFolder = selectedPath
            cb_MUI.Items.Clear()

            Dim aryFi() = IO.Directory.GetFiles(selectedPath)
            Dim fi As String
            For Each fi In aryFi
                cb_MUI.Items.Add(fi.Substring(fi.LastIndexOf("\") + 1, fi.Length - fi.LastIndexOf("\") - 1))

            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the selected sequence file into seqtable, one row per line, and saves the path and
    ''' combo index so Window_Loaded can restore it.
    ''' </summary>
    Private Sub But_ManualGo_Click(sender As Object, e As RoutedEventArgs) Handles But_ManualGo.Click
        Try
            ' A sequence file is loaded only after a stimulus folder has been set. Otherwise the
            ' click does nothing.
            If My.Settings.MTS2_StimActive = True Then
                AorM = "M"
                ' If no file is selected, the path ends in a backslash and reading it fails. The
                ' Catch below then asks the user to select an input file.
                Dim str5 As String = SeqPath.Text & "\" & cb_MUI.SelectedItem
                My.Settings.MTS2_SeqPath = str5
                My.Settings.MTS2_CBSelected = cb_MUI.SelectedIndex
                ' The file is read twice, once for the count and once for the fields. A line with
                ' fewer than four fields throws while the rows are being built, which also ends in
                ' the Catch message.
                Dim count As Integer = File.ReadAllLines(str5).Length

                'Parse the Contents of the File
                Dim seq = File.ReadLines(str5).Select(Function(x) x.Split(New Char() {","c})).ToArray

                seqtable.Clear()
                For i As Integer = 0 To count - 1

                    Dim row = seqtable.NewRow
                    row.Item(0) = "  " & seq(i)(0)
                    row.Item(1) = seq(i)(1)
                    row.Item(2) = seq(i)(2)
                    row.Item(3) = seq(i)(3)
                    seqtable.Rows.Add(row)
                Next

                'Set the DataGrid Varibles to something that can be understood by tinkerer
                SeqDataGrid.Items.Refresh()
                SeqDataGrid.DataContext = seqtable.DefaultView
                SeqDataGrid.Columns(0).Width = 75
                SeqDataGrid.Columns(1).Width = 75
                SeqDataGrid.Columns(2).Width = 75
                SeqDataGrid.Columns(3).Width = 75

                'Foce Manual Sequence Operation
                RB1.IsChecked = True
                seqactive = True
                lbltrials1.Content = count
                mtrials = count
                ' Saving "MG" makes Window_Loaded reread this file through MTS2_SeqFolder and
                ' MTS2_CBSelected the next time the window opens.
                My.Settings.MTS2_Seq = "MG"
            End If
        Catch ex As Exception
            MsgBox("Select an Input File")
        End Try
    End Sub

End Class
