' Lists a folder of stimulus files as numbered tags, then builds a trial sequence of sample, match
' and distractor tags and shows it in SeqDataGrid. The sequence is either generated and shuffled
' from the tags, or read from a comma-separated file. Window_Loaded restores the last choices from
' My.Settings and rebuilds whichever mode, "AG" or "MG" in MTS1_Seq, was saved by the generate and
' load handlers. Shared fields carry state between handlers: dtable and StimTagArray hold the
' tags, seqtable holds the trials, and AorM, seqactive and mtrials describe the current sequence.
' A 1 ms timer copies control values back into My.Settings on the UI thread.
Imports System
Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports System.Windows.Threading
Imports System.Windows
Imports System.Timers

Class MTSx1

    ''' <summary>
    ''' Trial count of the current sequence, taken from the generated count or from the number of
    ''' lines in the loaded file.
    ''' </summary>
    Dim mtrials As Integer
    ''' <summary>
    ''' Number of files in the stimulus folder, and also the last filled index of stimarray, which
    ''' is filled from 1 so element 0 stays empty.
    ''' </summary>
    Dim stimcount As Integer
    Dim stimcount1 As Integer
    ''' <summary>
    ''' File names at indexes 1 to stimcount; the bound of 600 allows at most 600 files.
    ''' </summary>
    Dim stimarray(600) As Object
    Dim stimarray1(600) As Object
    ''' <summary>
    ''' Tag column of dtable as strings, such as "101" for the first file; rebuilt after every
    ''' stimulus load and read by sequence generation.
    ''' </summary>
    Dim StimTagArray() As Object
    Dim dtable As DataTable = New DataTable
    Dim seqtable As DataTable = New DataTable
    ''' <summary>
    ''' rtn holds the shuffled trial strings joined by commas, rtn2 the formatted trial lines, and
    ''' rtn1 collects tags across every stimulus load because it is never reset.
    ''' </summary>
    Dim rtn As String
    Dim rtn1 As String
    Dim rtn2 As String
    ''' <summary>
    ''' "A" after auto generation, "M" after loading a sequence file.
    ''' </summary>
    Dim AorM As String
    Dim seqactive As Boolean
    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread pool thread, so its handler must hand work to
    ''' the Dispatcher before touching controls.
    ''' </summary>
    Dim WithEvents timer1 As New System.Timers.Timer()
    Dim tick As Integer

    ''' <summary>
    ''' Stops the timer when the window unloads, so maintimer is no longer queued for it.
    ''' </summary>
    Private Sub window_unloading() Handles Me.Unloaded
        timer1.Stop()

    End Sub

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Application.Current.Properties("gflag") = True
        ' Restores the control choices that maintimer copied into My.Settings.
        NUDDelay.Value = My.Settings.MTS1_Delay
        NUDTimeout.Value = My.Settings.MTS1_Timeout
        NUDITI.Value = My.Settings.MTS1_ITI
        cb_Placement.SelectedIndex = My.Settings.MTS1_Placement
        cb_Background.SelectedIndex = My.Settings.MTS1_BackColor
        cb_FRCount.SelectedIndex = My.Settings.MTS1_FRCount

        ' Every column is a String column, so numeric tags written later are stored as text such
        ' as "101".
        dtable.Columns.Clear()
        dtable.Columns.Add("Tag", GetType(String))
        dtable.Columns.Add("Filename", GetType(String))

        seqtable.Columns.Clear()
        seqtable.Columns.Add("Trial", GetType(String))
        seqtable.Columns.Add("Sample", GetType(String))
        seqtable.Columns.Add("Match", GetType(String))
        seqtable.Columns.Add("Distractor", GetType(String))

        ' A saved sequence folder that no longer exists has its setting cleared, which also stops
        ' the "MG" restore further down.
        If My.Computer.FileSystem.DirectoryExists(My.Settings.MTS1_SeqFolder) = True Then
            SeqPath.Text = My.Settings.MTS1_SeqFolder
            cb_MUI.Items.Clear()
            Dim seqfiles() As String
            seqfiles = Directory.GetFiles(My.Settings.MTS1_SeqFolder)
            For Each file As String In seqfiles
                ' Keeps the text after the last backslash, which is the bare file name; a path
                ' with no backslash has LastIndexOf -1 and is kept whole.
                Dim name1 As String = file.Substring(file.LastIndexOf("\") + 1, file.Length - file.LastIndexOf("\") - 1)
                cb_MUI.Items.Add(name1)
            Next
        Else
            My.Settings.MTS1_SeqFolder = ""
        End If


        If My.Computer.FileSystem.DirectoryExists(My.Settings.MTS1_StimPath) = True Then
            Dim filepath As String
            filepath = My.Settings.MTS1_StimPath
            stimcount = 0
            Try
                Dim filenames() As String
                filenames = Directory.GetFiles(filepath)

                ' Files are numbered from 1 in the order GetFiles returns them.
                For Each file As String In filenames
                    stimcount = stimcount + 1
                    Dim name1 As String = file.Substring(file.LastIndexOf("\") + 1, file.Length - file.LastIndexOf("\") - 1)
                    stimarray(stimcount) = name1
                Next

                dtable.Clear()
                For n = 1 To stimcount
                    Dim row As DataRow = dtable.NewRow()
                    ' The tag is the file number plus 100, so the first three files get 101, 102
                    ' and 103; with at most 16 stimuli every tag is three characters long, as the
                    ' Mid offsets below need.
                    row(0) = n + 100
                    row(1) = stimarray(n)
                    dtable.Rows.Add(row)
                Next
                DolData.Items.Refresh()
                DolData.DataContext = dtable.DefaultView
                DolData.Columns(0).Width = 50
                DolData.Columns(1).Width = 127

            Catch ex As Exception

            End Try
            DolData.MinColumnWidth = 40
            StimTagArray = (From r In dtable Select r.Field(Of String)(0)).ToArray()
            tbStimPath.Text = filepath
            For Each element As String In StimTagArray
                Console.WriteLine(element)
                rtn1 = rtn1 & element & ","
            Next element
            lblStimNum.Content = stimcount
            ' Counts ordered pairs: k(k-1)/2 unordered pairs times two orders. With 4 stimuli this
            ' is 6 times 2, giving 12, the same as the number of trials that generation makes.
            lblstimcombos.Content = ((stimcount * (stimcount - 1)) / 2) * 2
            My.Settings.MTS1_StimActive = True
        Else
            My.Settings.MTS1_StimPath = ""
        End If

        ' A saved "AG" mode builds a new shuffle rather than restoring the earlier order.
        If My.Settings.MTS1_Seq = "AG" Then


            AorM = "A"
            textBox2.Text = ""
            rtn = ""
            rtn2 = ""
            ' Without a stimulus folder StimTagArray is unset and nothing is generated.
            If StimTagArray IsNot Nothing AndAlso StimTagArray.Length < 17 Then


                ' Builds two trial strings for each unordered pair (n, i): one tag twice followed
                ' by the other, then the reverse. Tags 101 and 102 give "101101102" and
                ' "102102101". When n is the last index or beyond it, the inner loop does not run,
                ' so no element past the end is read.
                For n = 0 To StimTagArray.Length
                    For i = n + 1 To StimTagArray.Length - 1
                        textBox2.AppendText(StimTagArray(n) & StimTagArray(n) & StimTagArray(i) & ",")
                        textBox2.AppendText(StimTagArray(i) & StimTagArray(i) & StimTagArray(n) & ",")
                    Next i
                Next n

                ' Removes the trailing comma so that Split does not yield an empty last trial.
                textBox2.Text = textBox2.Text.TrimEnd(",")


                Dim aggarray() As String = textBox2.Text.Split(","c)
                ' Sorting first means the shuffle always starts from the same order, whatever
                ' order the pairs were appended in.
                Array.Sort(aggarray)

                Dim idx As Integer
                Dim i1 As Integer
                Dim len As Integer
                Dim temp As Object
                len = aggarray.Length

                For idx = 0 To len - 1

                    ' Each position is swapped with a random index from idx to len - 1, because
                    ' GetRandom excludes its upper bound.
                    i1 = GetRandom(idx, len)
                    temp = aggarray(idx)
                    aggarray(idx) = aggarray(i1)
                    aggarray(i1) = temp
                Next idx

                For Each element1 As String In aggarray
                    Console.WriteLine(element1)
                    rtn = rtn & element1 & ","
                Next element1

                textBox1.Text = rtn
                Dim seqnum As Integer

                For Each element2 As String In aggarray
                    seqnum = seqnum + 1
                    Console.WriteLine(element2)
                    ' Each line holds the trial number, characters 1 to 3 as both sample and
                    ' match, and characters 7 to 9 as distractor, so "101101102" as trial 1
                    ' becomes "1,101,101,102".
                    rtn2 = rtn2 & (seqnum) & "," & Mid(element2, 1, 3) & "," & Mid(element2, 1, 3) & "," & (Mid(element2, 7, 3)) & vbNewLine
                Next element2

                textBox4.Text = rtn2

                ' rtn ends with a comma, so rowArr has an empty last entry, which the loop up to
                ' seqnum - 1 never reaches.
                Dim rowArr As String() = textBox1.Text.Split(",").ToArray()
                seqtable.Clear()
                For n2 = 0 To seqnum - 1
                    Dim row As DataRow = seqtable.NewRow()
                    row(0) = n2 + 1
                    row(1) = Mid(rowArr(n2), 1, 3)
                    row(2) = Mid(rowArr(n2), 1, 3)
                    row(3) = Mid(rowArr(n2), 7, 3)
                    seqtable.Rows.Add(row)
                Next

                SeqDataGrid.Items.Refresh()
                SeqDataGrid.DataContext = seqtable.DefaultView
                SeqDataGrid.MinColumnWidth = 70
                RB2.IsChecked = True
                seqactive = True
                lbltrials1.Content = seqnum
                mtrials = seqnum
            End If
        End If


        ' A missing sequence folder was cleared above, and then nothing is restored.
        If My.Settings.MTS1_Seq = "MG" AndAlso My.Settings.MTS1_SeqFolder <> "" Then
            ' Reopens the file last chosen in manual mode, using the saved combo index to pick it
            ' from the list.
            SeqPath.Text = My.Settings.MTS1_SeqFolder
            Dim seqfiles() As String
            seqfiles = Directory.GetFiles(My.Settings.MTS1_SeqFolder)
            For Each file As String In seqfiles
                Dim name1 As String = file.Substring(file.LastIndexOf("\") + 1, file.Length - file.LastIndexOf("\") - 1)
                cb_MUI.Items.Add(name1)
            Next
            cb_MUI.SelectedIndex = My.Settings.MTS1_CBSelected
            Dim seqfile As String = SeqPath.Text & "\" & cb_MUI.SelectedItem
            ' The file is read twice, once to count lines and once to split them; each line must
            ' have at least four comma-separated fields.
            Dim nooflines As Integer = File.ReadAllLines(seqfile).Length
            Dim csvarray = (From x In File.ReadLines(seqfile) Select x.Split(",")).ToArray()
            seqtable.Clear()
            For n2 = 0 To nooflines - 1
                Dim row As DataRow = seqtable.NewRow()
                ' The trial value is prefixed with two spaces, as in But_ManualGo_Click.
                row(0) = "  " & csvarray(n2)(0)
                row(1) = csvarray(n2)(1)
                row(2) = csvarray(n2)(2)
                row(3) = csvarray(n2)(3)

                seqtable.Rows.Add(row)
            Next

            SeqDataGrid.Items.Refresh()
            SeqDataGrid.DataContext = seqtable.DefaultView


            seqactive = True
            AorM = "M"
            RB1.IsChecked = True

            lbltrials1.Content = nooflines
            mtrials = nooflines

        End If
        ' After this the timer fires about every millisecond until the window unloads.
        timer1.Start()
        timer1.Interval = 1
    End Sub


    Private Sub timer1_tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timer1.Elapsed
        ' BeginInvoke queues maintimer on the UI dispatcher without waiting, because maintimer
        ' reads WPF controls that this thread pool thread must not touch.
        Dispatcher.BeginInvoke(New Action(AddressOf maintimer))
    End Sub

    ''' <summary>
    ''' Copies the current control values into My.Settings on every tick; this method does not call
    ''' Save itself.
    ''' </summary>
    Private Sub maintimer()

        My.Settings.MTS1_Delay = NUDDelay.Value
        My.Settings.MTS1_Timeout = NUDTimeout.Value
        My.Settings.MTS1_ITI = NUDITI.Value

        My.Settings.MTS1_Placement = cb_Placement.SelectedIndex
        My.Settings.MTS1_BackColor = cb_Background.SelectedIndex
        My.Settings.MTS1_FRCount = cb_FRCount.SelectedIndex
        ' Stores whatever object the label currently holds.
        My.Settings.MTS1_TrialNum = lbltrials1.Content

    End Sub

    Private Sub ButBrowseStim_Click(sender As Object, e As RoutedEventArgs) Handles ButBrowseStim.Click
        Try
            stimcount = 0
            Dim fb As New System.Windows.Forms.FolderBrowserDialog
            Dim result As System.Windows.Forms.DialogResult
            result = fb.ShowDialog()
            Dim filepath As String = fb.SelectedPath
            ' On cancel the table is cleared, but the method goes on with an empty SelectedPath.
            ' GetFiles then throws, the inner Catch skips the rebuild, and the empty path below
            ' marks the stimuli inactive.
            If result <> System.Windows.Forms.DialogResult.OK Then
                My.Settings.MTS1_StimActive = False
                dtable.Clear()
                DolData.Items.Refresh()
                DolData.DataContext = dtable.DefaultView
                DolData.Columns(0).Width = 30
                DolData.Columns(1).Width = 127

            End If

            Try
                Dim filenames() As String
                filenames = Directory.GetFiles(filepath)

                ' A folder with more than 600 files overruns stimarray. The exception reaches the
                ' inner Catch before dtable is cleared, so the earlier table stays in place.
                For Each file As String In filenames
                    stimcount = stimcount + 1
                    Dim name1 As String = file.Substring(file.LastIndexOf("\") + 1, file.Length - file.LastIndexOf("\") - 1)
                    stimarray(stimcount) = name1
                Next

                dtable.Clear()
                For n = 1 To stimcount
                    Dim row As DataRow = dtable.NewRow()
                    row(0) = n + 100
                    row(1) = stimarray(n)
                    dtable.Rows.Add(row)
                Next
                DolData.Items.Refresh()
                DolData.DataContext = dtable.DefaultView
                DolData.Columns(0).Width = 30
                DolData.Columns(1).Width = 127

            Catch ex As Exception

            End Try
            StimTagArray = (From r In dtable Select r.Field(Of String)(0)).ToArray()
            tbStimPath.Text = filepath
            My.Settings.MTS1_StimPath = filepath
            If tbStimPath.Text <> "" Then
                My.Settings.MTS1_StimActive = True
            Else
                My.Settings.MTS1_StimActive = False
            End If

            For Each element As String In StimTagArray
                Console.WriteLine(element)
                rtn1 = rtn1 & element & ","
            Next element
            lblStimNum.Content = stimcount
            lblstimcombos.Content = ((stimcount * (stimcount - 1)) / 2) * 2
            ' Saving here also persists the values that maintimer has copied.
            My.Settings.Save()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub But_Start_Click(sender As Object, e As RoutedEventArgs) Handles But_Start.Click
        Auto_Generate()
    End Sub

    ''' <summary>
    ''' Replaces seqtable with every ordered pair of stimulus tags in shuffled order, giving k(k-1)
    ''' trials for k stimuli.
    ''' </summary>
    Private Sub Auto_Generate()
        'Randomized Sequence 
        AorM = "A"
        seqtable.Clear()
        textBox2.Text = ""
        rtn = ""
        rtn2 = ""
        Try
            ' A null StimTagArray, when no stimulus folder has been read, throws here and shows
            ' "Stimuli Set Needed". Above 16 stimuli generation is refused; with 16, the tags run
            ' from 101 to 116.
            If StimTagArray.Length < 17 Then

                If My.Settings.MTS1_StimActive = True Then

                    For n = 0 To StimTagArray.Length
                        For i = n + 1 To StimTagArray.Length - 1
                            textBox2.AppendText(StimTagArray(n) & StimTagArray(n) & StimTagArray(i) & ",")
                            textBox2.AppendText(StimTagArray(i) & StimTagArray(i) & StimTagArray(n) & ",")
                        Next i
                    Next n

                    textBox2.Text = textBox2.Text.TrimEnd(",")


                    Dim aggarray() As String = textBox2.Text.Split(","c)
                    Array.Sort(aggarray)

                    Dim idx As Integer
                    Dim i1 As Integer
                    Dim len As Integer
                    Dim temp As Object
                    len = aggarray.Length

                    For idx = 0 To len - 1

                        i1 = GetRandom(idx, len)
                        temp = aggarray(idx)
                        aggarray(idx) = aggarray(i1)
                        aggarray(i1) = temp
                    Next idx

                    For Each element1 As String In aggarray
                        Console.WriteLine(element1)
                        rtn = rtn & element1 & ","
                    Next element1

                    textBox1.Text = rtn
                    Dim seqnum As Integer

                    For Each element2 As String In aggarray
                        seqnum = seqnum + 1
                        Console.WriteLine(element2)
                        rtn2 = rtn2 & (seqnum) & "," & Mid(element2, 1, 3) & "," & Mid(element2, 1, 3) & "," & (Mid(element2, 7, 3)) & vbNewLine
                    Next element2

                    textBox4.Text = rtn2
                    lbltrials1.Content = seqnum

                    Dim rowArr As String() = textBox1.Text.Split(",").ToArray()
                    seqtable.Clear()
                    For n2 = 0 To seqnum - 1
                        Dim row As DataRow = seqtable.NewRow()
                        row(0) = n2 + 1
                        row(1) = Mid(rowArr(n2), 1, 3)
                        row(2) = Mid(rowArr(n2), 1, 3)
                        row(3) = Mid(rowArr(n2), 7, 3)
                        seqtable.Rows.Add(row)
                    Next

                    SeqDataGrid.Items.Refresh()
                    SeqDataGrid.DataContext = seqtable.DefaultView

                    SeqDataGrid.Columns(0).Width = 70
                    SeqDataGrid.Columns(1).Width = 70
                    SeqDataGrid.Columns(2).Width = 70
                    SeqDataGrid.Columns(3).Width = 70
                    RB2.IsChecked = True
                    seqactive = True

                    ' Recording "AG" makes the next Window_Loaded generate a sequence again.
                    My.Settings.MTS1_Seq = "AG"

                End If

            Else
                MsgBox("Too Many Stimuli For AutoGeneration (Limit 16)", vbOKOnly)
            End If


        Catch ex As Exception
            MsgBox("Stimuli Set Needed", vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Only lists the file names in the chosen folder; no file is read until But_ManualGo_Click.
    ''' </summary>
    Private Sub ButSeqLoad_Click(sender As Object, e As RoutedEventArgs) Handles ButSeqLoad.Click

        Try
            Dim fb As New System.Windows.Forms.FolderBrowserDialog
            Dim result As System.Windows.Forms.DialogResult
            result = fb.ShowDialog()
            ' Cancelling leaves the previous folder and file list unchanged.
            If result <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            Dim filepath As String = fb.SelectedPath
            SeqPath.Text = filepath
            My.Settings.MTS1_SeqFolder = filepath
            cb_MUI.Items.Clear()
            Dim seqfiles() As String
            seqfiles = Directory.GetFiles(filepath)
            For Each file As String In seqfiles
                Dim name1 As String = file.Substring(file.LastIndexOf("\") + 1, file.Length - file.LastIndexOf("\") - 1)
                cb_MUI.Items.Add(name1)
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Loads the chosen sequence file into seqtable, but only once stimuli are marked active;
    ''' otherwise nothing happens.
    ''' </summary>
    Private Sub But_ManualGo_Click(sender As Object, e As RoutedEventArgs) Handles But_ManualGo.Click

        Try
            If My.Settings.MTS1_StimActive = True Then
                AorM = "M"
                ' With no file selected, SelectedItem is Nothing and the path ends in a backslash.
                ' Reading it throws, and the Catch shows "Select an Input File".
                Dim seqfile As String = SeqPath.Text & "\" & cb_MUI.SelectedItem
                My.Settings.MTS1_SeqPath = seqfile
                My.Settings.MTS1_CBSelected = cb_MUI.SelectedIndex
                Dim nooflines As Integer = File.ReadAllLines(seqfile).Length

                Dim csvarray = (From x In File.ReadLines(seqfile) Select x.Split(",")).ToArray()
                seqtable.Clear()
                For n2 = 0 To nooflines - 1
                    Dim row As DataRow = seqtable.NewRow()
                    row(0) = "  " & csvarray(n2)(0)
                    row(1) = csvarray(n2)(1)
                    row(2) = csvarray(n2)(2)
                    row(3) = csvarray(n2)(3)
                    seqtable.Rows.Add(row)
                Next

                SeqDataGrid.Items.Refresh()
                SeqDataGrid.DataContext = seqtable.DefaultView
                SeqDataGrid.Columns(0).Width = 75
                SeqDataGrid.Columns(1).Width = 75
                SeqDataGrid.Columns(2).Width = 75
                SeqDataGrid.Columns(3).Width = 75
                RB1.IsChecked = True
                seqactive = True

                lbltrials1.Content = nooflines
                mtrials = nooflines
                ' "MG" together with MTS1_CBSelected lets Window_Loaded reopen the same file.
                My.Settings.MTS1_Seq = "MG"


            End If
        Catch ex As Exception
            MsgBox("Select an Input File", vbOKOnly)
        End Try
    End Sub
End Class
