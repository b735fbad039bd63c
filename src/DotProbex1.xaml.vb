' Sets up a dot probe run. It fills two tag and filename tables from two stimulus folders, lists
' the files of a sequence folder in a combo box, and loads the chosen comma-separated sequence
' into a six-column grid. Folder paths, the chosen index, the trial count and the full sequence
' path are kept in My.Settings, so Window_Loaded can rebuild the same tables each time the page
' appears. A 1 ms timer copies the ITI, duration and dot-size spinners into My.Settings on the UI
' thread, and the Unloaded handler stops it and saves the settings. The browse buttons pick the
' folders, and But_ManualGo then reads the chosen file and records it.
Imports System.IO
Imports System.Windows
Imports MahApps.Metro.Controls

Public Class DotProbex1

    Dim AorM As String

#Region "Input Sequence Data"
    ''' <summary>
    ''' Row count of the last sequence file loaded by But_ManualGo; maintimer shows it in
    ''' lbltrials1, and it is also stored as DotProbe_TrialNum.
    ''' </summary>
    Dim Mtrials As Integer
    Dim RectState As Integer = 1
    Dim seqactive As Boolean = False

#End Region

#Region "Timers"
    Friend WithEvents timer1 As New System.Timers.Timer
    Private tick As Integer
    Friend WithEvents feedingtimer As New System.Timers.Timer
    Private feedticks As Integer
    Friend WithEvents timeouttimer As New System.Timers.Timer
    Private timeoutticks As Integer
    Friend WithEvents durationtimer As New System.Timers.Timer
    Private durationticks As Integer
    Friend WithEvents ITItimer As New System.Timers.Timer
    Private ITIticks As Integer
    Friend WithEvents delaytimer As New System.Timers.Timer    'delay 
    Private delayticks As Integer          'delay
#End Region

#Region "Variables"
    Dim ITI As Integer
    Dim Timeout As Integer
    Dim delay As Integer

    'DoL
    Dim stimcount As Integer
    Dim stimcount1 As Integer
    ''' <summary>
    ''' File names of a stimulus folder, stored from index 1 so that index z pairs with tag z+100
    ''' (or z+500), with index 0 left empty. Its bounds of 0 to 600 hold at most 600 names, and a
    ''' 601st file throws inside the Try that fills it.
    ''' </summary>
    Dim stimarray() = New Object(600) {}
    Dim stimarray1() = New Object(600) {}
    ''' <summary>
    ''' Tag strings read back from column 0 of dtable or dtable1; each stimulus load replaces the
    ''' whole array.
    ''' </summary>
    Dim StimTagArray() As Object
    ''' <summary>
    ''' Both tables get the columns Tag and Filename once, in Window_Loaded; dtable holds tags from
    ''' 101 up and dtable1 holds tags from 501 up.
    ''' </summary>
    Dim dtable As New DataTable
    Dim dtable1 As New DataTable

    'input sequence
    Dim seqtable As New DataTable
    Dim rtn As String
    Dim rtn1 As String
    Dim rtn2 As String
    Dim data_array As String() = New String() {"100", "101", "102", "103"}
    Dim buffer As New Collections.Generic.List(Of String)

    Dim AB1shuffle As String() = {"A1B1."}
    Dim arrayshuffle1 As String()
#End Region

#Region "HouseKeeping"
    ''' <summary>
    ''' Stops only timer1, then writes to disk every My.Settings value that the timer and the
    ''' buttons changed.
    ''' </summary>
    Private Sub window_unloading() Handles Me.Unloaded
        timer1.Stop()
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Restores the page from My.Settings in this order: the spinner values, then the sequence file
    ''' list and the two stimulus tables (each only if its saved folder still exists), and finally
    ''' timer1.
    ''' </summary>
    Private Sub Window_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        Application.Current.Properties("gflag") = True
        NUDITI.Value = My.Settings.DotProbe_ITI
        NUDDuration.Value = My.Settings.DotProbe_Duration
        NUDDotSize.Value = My.Settings.DotProbe_DotSize


        ' Loaded comes again when the page is shown again; the columns are added only once.
        If dtable.Columns.Count = 0 Then
            dtable.Columns.Add("Tag", GetType(String))
            dtable.Columns.Add("Filename", GetType(String))
            dtable1.Columns.Add("Tag", GetType(String))
            dtable1.Columns.Add("Filename", GetType(String))


            seqtable.Columns.Add("Trial", GetType(String))
            seqtable.Columns.Add("Stim 1", GetType(String))
            seqtable.Columns.Add("Stim 2", GetType(String))
            seqtable.Columns.Add("Stim 1 Loc", GetType(String))
            seqtable.Columns.Add("Stim 2 Loc", GetType(String))
            seqtable.Columns.Add("Dot Loc", GetType(String))
        End If


        ' A missing or empty saved sequence folder clears the setting instead of listing any
        ' files.
        If My.Computer.FileSystem.DirectoryExists(My.Settings.DotProbe_SeqFilePath) Then
            SeqPath.Text = My.Settings.DotProbe_SeqFilePath
            cb_MUI.Items.Clear()

            For Each pathd As String In Directory.GetFiles(My.Settings.DotProbe_SeqFilePath)
                ' Keeps the text after the last backslash. For example, C:\seq\run1.csv gives
                ' LastIndexOf 6 and length 15, so Substring(7, 8) returns run1.csv.
                cb_MUI.Items.Add(pathd.Substring(pathd.LastIndexOf("\") + 1, pathd.Length - pathd.LastIndexOf("\") - 1))
            Next pathd
            ' The index saved by But_ManualGo is applied to the freshly listed files, so it
            ' selects the same file only while the folder lists its files in the same order.
            If My.Settings.DotProbe_CBSelected <> "" Then cb_MUI.SelectedIndex = My.Settings.DotProbe_CBSelected
        Else
            My.Settings.DotProbe_SeqFilePath = ""
        End If


        ' Same fill as ButBrowseStim_Click, but from the saved folder; any exception is ignored,
        ' which silently skips the rest of the table fill.
        If My.Computer.FileSystem.DirectoryExists(My.Settings.DotProbe_Stim1FilePath) Then
            Dim sourceDirectory = My.Settings.DotProbe_Stim1FilePath
            stimcount = 0

            Try

                For Each path As String In Directory.GetFiles(sourceDirectory)
                    stimcount = stimcount + 1
                    stimarray(stimcount) = path.Substring(path.LastIndexOf("\") + 1, path.Length - path.LastIndexOf("\") - 1)
                Next path


                dtable.Clear()

                For z = 1 To stimcount
                    Dim row As DataRow
                    row = dtable.NewRow()
                    ' The tag is z+100 stored as text in the String column, so the first file gets
                    ' 101 and the third gets 103.
                    row(0) = z + 100
                    row(1) = stimarray(z)
                    dtable.Rows.Add(row)
                Next

                DolData.Items.Refresh()
                DolData.DataContext = dtable.DefaultView
                DolData.Columns(0).Width = 30
                DolData.Columns(1).Width = 127
            Catch ex As Exception

            End Try

            DolData.MinColumnWidth = 40

            ' Reads column 0 back as strings; an empty table gives an empty array, and the loop
            ' below then does nothing.
            StimTagArray = (From r As DataRow In dtable Select r.Field(Of String)(0)).ToArray


            tbStimPath.Text = sourceDirectory

            For Each item As String In StimTagArray
                Console.WriteLine(item)
                rtn1 = rtn1 & item & ","
            Next
        End If

        If My.Computer.FileSystem.DirectoryExists(My.Settings.DotProbe_Stim2FilePath) Then
            Dim sourceDirectory1 = My.Settings.DotProbe_Stim2FilePath
            stimcount1 = 0

            Try

                For Each path As String In Directory.GetFiles(sourceDirectory1)
                    stimcount1 = stimcount1 + 1
                    stimarray(stimcount1) = path.Substring(path.LastIndexOf("\") + 1, path.Length - path.LastIndexOf("\") - 1)
                Next path


                dtable1.Clear()

                For z = 1 To stimcount1
                    Dim row As DataRow
                    row = dtable1.NewRow()
                    ' The second set is tagged from 501, so its first file is 501. Its tags stay
                    ' apart from the first set's only while the first set has at most 400 files,
                    ' because z = 401 there would also give 501.
                    row(0) = z + 500
                    row(1) = stimarray(z)
                    dtable1.Rows.Add(row)
                Next

                DolData1.Items.Refresh()
                DolData1.DataContext = dtable1.DefaultView
                DolData1.Columns(0).Width = 30
                DolData1.Columns(1).Width = 127
            Catch ex As Exception

            End Try

            DolData1.MinColumnWidth = 40

            ' Replaces the first set's tags, so after Window_Loaded StimTagArray holds the second
            ' set's tags whenever that folder exists.
            StimTagArray = (From r As DataRow In dtable1 Select r.Field(Of String)(0)).ToArray


            tbStimPath1.Text = sourceDirectory1

            For Each item As String In StimTagArray
                Console.WriteLine(item)
                rtn1 = rtn1 & item & ","
            Next
        End If

        ' Starts the polling that keeps My.Settings in step with the spinners for as long as the
        ' page is shown.
        timer1.Start()
        timer1.Interval = 1

    End Sub
#End Region

#Region "Timer Ticks"
    Private Sub timer1_tick(sender As Object, e As EventArgs) Handles timer1.Elapsed
        ' Elapsed fires on a thread-pool thread, so the work is queued to the page's Dispatcher,
        ' where the controls may be read.
        Dispatcher.BeginInvoke(New Action(AddressOf maintimer))
    End Sub
    ''' <summary>
    ''' Runs on the UI thread for every tick, so a spinner change reaches My.Settings within about
    ''' one tick plus the dispatcher delay. The values reach disk only when window_unloading calls
    ''' Save.
    ''' </summary>
    Private Sub maintimer()
        My.Settings.DotProbe_DotSize = NUDDotSize.Value
        My.Settings.DotProbe_ITI = NUDITI.Value
        My.Settings.DotProbe_Duration = NUDDuration.Value

        lbltrials1.Content = Mtrials
    End Sub
#End Region

#Region "Load Data"

    ''' <summary>
    ''' Picks the first stimulus folder, rebuilds dtable from its files, and records the folder and
    ''' the active flag in My.Settings. Cancel returns before the table or the settings change.
    ''' </summary>
    Private Sub ButBrowseStim_Click(sender As Object, e As RoutedEventArgs) Handles ButBrowseStim.Click
        Try
            stimcount = 0

            Dim openFolderDialog1 As New System.Windows.Forms.FolderBrowserDialog
            Dim result As System.Windows.Forms.DialogResult = openFolderDialog1.ShowDialog
            If result <> System.Windows.Forms.DialogResult.OK Then Return
            Dim sourceDirectory As String = openFolderDialog1.SelectedPath

            Try

                For Each path As String In Directory.GetFiles(sourceDirectory)
                    stimcount = stimcount + 1
                    stimarray(stimcount) = path.Substring(path.LastIndexOf("\") + 1, path.Length - path.LastIndexOf("\") - 1)
                Next path

                dtable.Clear()

                For z = 1 To stimcount
                    Dim row As DataRow
                    row = dtable.NewRow()
                    row(0) = z + 100
                    row(1) = stimarray(z)
                    dtable.Rows.Add(row)
                Next

                DolData.Items.Refresh()
                DolData.DataContext = dtable.DefaultView
                DolData.Columns(0).Width = 30
                DolData.Columns(1).Width = 127
            Catch ex As Exception
                ' A read or fill error is shown, and the handler returns before the path text and
                ' the settings are updated, so the previous folder stays recorded.
                MessageBox.Show(ex.Message)
                Return
            End Try

            StimTagArray = (From r As DataRow In dtable Select r.Field(Of String)(0)).ToArray

            tbStimPath.Text = sourceDirectory
            My.Settings.DotProbe_Stim1FilePath = sourceDirectory

            For Each item As String In StimTagArray
                Console.WriteLine(item)
                rtn1 = rtn1 & item & ","
            Next

            My.Settings.DotProbe_Stim1FilePath = sourceDirectory


            ' An empty path marks this stimulus set inactive.
            If tbStimPath.Text <> "" Then My.Settings.DotProbe_Stim1Active = True
            If tbStimPath.Text = "" Then My.Settings.DotProbe_Stim1Active = False

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Mirrors ButBrowseStim_Click for the second set: it fills dtable1 and DolData1, tags from
    ''' 501, and writes the Stim2 settings.
    ''' </summary>
    Private Sub ButBrowseStim1_Click(sender As Object, e As RoutedEventArgs) Handles ButBrowseStim1.Click
        Try
            stimcount = 0

            Dim openFolderDialog1 As New System.Windows.Forms.FolderBrowserDialog
            Dim result As System.Windows.Forms.DialogResult = openFolderDialog1.ShowDialog
            If result <> System.Windows.Forms.DialogResult.OK Then Return
            Dim sourceDirectory As String = openFolderDialog1.SelectedPath

            Try

                For Each path As String In Directory.GetFiles(sourceDirectory)
                    stimcount = stimcount + 1
                    stimarray(stimcount) = path.Substring(path.LastIndexOf("\") + 1, path.Length - path.LastIndexOf("\") - 1)
                Next path


                dtable1.Clear()

                For z = 1 To stimcount
                    Dim row As DataRow
                    row = dtable1.NewRow()
                    row(0) = z + 500
                    row(1) = stimarray(z)
                    dtable1.Rows.Add(row)
                Next

                DolData1.Items.Refresh()
                DolData1.DataContext = dtable1.DefaultView
                DolData1.Columns(0).Width = 30
                DolData1.Columns(1).Width = 127
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Return
            End Try

            StimTagArray = (From r As DataRow In dtable1 Select r.Field(Of String)(0)).ToArray

            tbStimPath1.Text = sourceDirectory
            My.Settings.DotProbe_Stim2FilePath = sourceDirectory
            For Each item As String In StimTagArray
                Console.WriteLine(item)
                rtn1 = rtn1 & item & ","
            Next

            My.Settings.DotProbe_Stim2FilePath = sourceDirectory


            If tbStimPath1.Text <> "" Then My.Settings.DotProbe_Stim2Active = True
            If tbStimPath1.Text = "" Then My.Settings.DotProbe_Stim2Active = False

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Only lists the files of the chosen folder; nothing is read until But_ManualGo, and an
    ''' unreadable folder is ignored silently.
    ''' </summary>
    Private Sub ButSeqLoad_Click(sender As Object, e As RoutedEventArgs) Handles ButSeqLoad.Click
        Try
            Dim openFolderDialog2 As New System.Windows.Forms.FolderBrowserDialog
            Dim result As System.Windows.Forms.DialogResult = openFolderDialog2.ShowDialog
            If result <> System.Windows.Forms.DialogResult.OK Then Return
            Dim sourceDirectory1 As String = openFolderDialog2.SelectedPath

            SeqPath.Text = sourceDirectory1

            My.Settings.DotProbe_SeqFilePath = sourceDirectory1

            cb_MUI.Items.Clear()
            For Each path As String In Directory.GetFiles(sourceDirectory1)
                cb_MUI.Items.Add(path.Substring(path.LastIndexOf("\") + 1, path.Length - path.LastIndexOf("\") - 1))
            Next path
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Reads the chosen sequence file, one trial per line, each with at least six comma-separated
    ''' fields: trial, stim 1, stim 2, stim 1 location, stim 2 location and dot location. Any
    ''' further fields are ignored.
    ''' </summary>
    Private Sub But_ManualGo_Click(sender As Object, e As RoutedEventArgs) Handles But_ManualGo.Click
        Try
            AorM = "M"

            ' With no item chosen, the path ends in a backslash and names the folder itself, so
            ' reading it throws and the catch asks for an input file.
            Dim file As String = SeqPath.Text + "\" & cb_MUI.SelectedItem
            My.Settings.DotProbe_CBSelected = cb_MUI.SelectedIndex
            ' The file is read twice, once to count its lines and once to split them. trialNR sets
            ' the loop count, so an empty file gives zero trials.
            Dim trialNR As Integer = System.IO.File.ReadAllLines(file).Length
            Dim lines = From line In System.IO.File.ReadLines(file) Select line.Split(","c)
            Dim data()() As String = lines.ToArray()

            seqtable.Clear()

            For z = 0 To trialNR - 1
                Dim row As DataRow
                row = seqtable.NewRow()
                row(0) = "  " + data(z)(0)
                row(1) = data(z)(1)   'Stim1
                row(2) = data(z)(2)   'Stim2
                row(3) = data(z)(3)   'Stim1Loc
                row(4) = data(z)(4)   'Stim2Loc
                row(5) = data(z)(5)   'DotLoc
                seqtable.Rows.Add(row)
            Next


            SeqDataGrid.Items.Refresh()
            SeqDataGrid.DataContext = seqtable.DefaultView
            SeqDataGrid.Columns(0).Width = 35
            SeqDataGrid.Columns(1).Width = 45
            SeqDataGrid.Columns(2).Width = 45
            SeqDataGrid.Columns(3).Width = 65
            SeqDataGrid.Columns(4).Width = 65
            SeqDataGrid.Columns(5).Width = 65
            ' Set only after every row was added, so a failed load leaves seqactive, Mtrials and
            ' the saved trial count from the previous load.
            seqactive = True
            Mtrials = trialNR
            My.Settings.DotProbe_TrialNum = Mtrials
            ' The task page loads this file (DotProbe's Loaded).
            My.Settings.DotProbe_SeqFilePathFull = file
        Catch ex As Exception
            MsgBox("Select an Input File")
        End Try
    End Sub
#End Region

#Region "Reset"

    ''' <summary>
    ''' Clears only what is shown. My.Settings keeps the folders, the index and the active flags, so
    ''' the next Window_Loaded refills the tables, and seqtable and Mtrials still hold the last
    ''' sequence.
    ''' </summary>
    Private Sub ButReset_Click(sender As Object, e As RoutedEventArgs) Handles ButReset.Click
        dtable.Clear()
        dtable1.Clear()
        tbStimPath.Clear()
        tbStimPath1.Clear()
        SeqPath.Clear()
        cb_MUI.Items.Clear()
    End Sub
#End Region

End Class
