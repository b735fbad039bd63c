''' <summary>
''' The settings page of Adv Pref FC (PrefTest4): what the operator sets here is copied into the
''' PrefTest4_ and PrefTest_ settings that PrefTest4 reads when the queue opens it.
''' </summary>
Class PrefTestx4

    ''' <summary>
    ''' Number of files in the stimulus folder, set by loadstim; But_Start uses it as n for the
    ''' trial count and for the limit of 16.
    ''' </summary>
    Dim stimcount As Integer
    ''' <summary>
    ''' Two-column table (Tag, Filename) shown in DolData; it lives as long as the page object, so
    ''' its columns survive a reload of the page.
    ''' </summary>
    Dim dtable As DataTable = New DataTable
    ''' <summary>
    ''' Drives maintimer; its Elapsed event arrives on a thread-pool thread.
    ''' </summary>
    Dim WithEvents timer1 As New System.Timers.Timer()

    ''' <summary>
    ''' Stopping the timer keeps maintimer from copying this page's controls into the settings after
    ''' the page is left.
    ''' </summary>
    Private Sub window_unloading() Handles Me.Unloaded
        timer1.Stop()
    End Sub

    ''' <summary>
    ''' Every control is filled from the saved settings before timer1 starts; in the other order the
    ''' first tick would copy default control values over the saved ones.
    ''' </summary>
    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        NUDITI.Value = My.Settings.PrefTest4_ITI
        cb_MTL.SelectedIndex = My.Settings.PrefTest4_MTL
        cb_Reinforcement.SelectedIndex = My.Settings.PrefTest4_Schedule
        cb_ReinforcementType.SelectedIndex = My.Settings.PrefTest4_Dist
        cb_Placement.SelectedIndex = My.Settings.PrefTest4_Placement
        cb_Background.SelectedIndex = My.Settings.PrefTest4_BackColor
        cb_StimNumber.SelectedIndex = My.Settings.PrefTest4_AGStimNum
        lbltrials1.Content = My.Settings.PrefTest4_TrialNum
        RB1.IsChecked = (My.Settings.PrefTest4_Seq = "MG")
        RB2.IsChecked = (My.Settings.PrefTest4_Seq = "AG")

        checkbox_ITIColor.IsChecked = My.Settings.PrefTest_ITIColorBox
        cb_A_color.SelectedIndex = My.Settings.PrefTest_ITIColorA
        cb_B_color.SelectedIndex = My.Settings.PrefTest_ITIColorB
        cb_C_color.SelectedIndex = My.Settings.PrefTest_ITIColorC
        cb_D_color.SelectedIndex = My.Settings.PrefTest_ITIColorD
        NUDITIA.Value = My.Settings.PrefTest_ITIA
        NUDITIB.Value = My.Settings.PrefTest_ITIB
        NUDITIC.Value = My.Settings.PrefTest_ITIC
        NUDITID.Value = My.Settings.PrefTest_ITID
        soundAtxt.Text = My.Settings.PrefTest_SoundA
        soundBtxt.Text = My.Settings.PrefTest_SoundB
        soundCtxt.Text = My.Settings.PrefTest_SoundC
        soundDtxt.Text = My.Settings.PrefTest_SoundD

        ' The page can load again while dtable persists, so the columns are added only once.
        If dtable.Columns.Count = 0 Then
            dtable.Columns.Add("Tag", GetType(String))
            dtable.Columns.Add("Filename", GetType(String))
        End If
        ' A saved folder that no longer exists is skipped, leaving the list empty and
        ' PrefTest4_StimActive as it was.
        If My.Computer.FileSystem.DirectoryExists(My.Settings.PrefTest4_StimPath) Then
            loadstim(My.Settings.PrefTest4_StimPath)
            My.Settings.PrefTest4_StimActive = True
        End If
        If My.Computer.FileSystem.DirectoryExists(My.Settings.PrefTest4_SeqFolder) Then
            loadseq(My.Settings.PrefTest4_SeqFolder)
            ' Val turns the saved index into a number, and it selects from the list loadseq just
            ' rebuilt.
            cb_MUI.SelectedIndex = Val(My.Settings.PrefTest4_CBSelected)
        End If

        ' With the 1 ms interval set next, a change in a control reaches My.Settings almost at
        ' once.
        timer1.Start()
        timer1.Interval = 1
    End Sub

    Private Sub timer1_tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timer1.Elapsed
        ' Elapsed runs off the UI thread, so maintimer is queued on the page's dispatcher before
        ' it touches the controls.
        Dispatcher.BeginInvoke(New Action(AddressOf maintimer))
    End Sub

    ''' <summary>
    ''' Copies the controls into My.Settings on every tick, as MTSx1 does.
    ''' </summary>
    Private Sub maintimer()
        ' cb_StimNumber and the radio buttons are not copied here; PrefTest4_AGStimNum and
        ' PrefTest4_Seq change only through But_Start and But_ManualGo.
        My.Settings.PrefTest4_ITI = NUDITI.Value
        My.Settings.PrefTest4_MTL = cb_MTL.SelectedIndex
        My.Settings.PrefTest4_Schedule = cb_Reinforcement.SelectedIndex
        My.Settings.PrefTest4_Dist = cb_ReinforcementType.SelectedIndex
        My.Settings.PrefTest4_Placement = cb_Placement.SelectedIndex
        My.Settings.PrefTest4_BackColor = cb_Background.SelectedIndex
        ' Val gives 0 if the label holds no number.
        My.Settings.PrefTest4_TrialNum = Val(lbltrials1.Content)

        My.Settings.PrefTest_ITIColorBox = checkbox_ITIColor.IsChecked
        My.Settings.PrefTest_ITIColorA = cb_A_color.SelectedIndex
        My.Settings.PrefTest_ITIColorB = cb_B_color.SelectedIndex
        My.Settings.PrefTest_ITIColorC = cb_C_color.SelectedIndex
        My.Settings.PrefTest_ITIColorD = cb_D_color.SelectedIndex
        My.Settings.PrefTest_ITIA = NUDITIA.Value
        My.Settings.PrefTest_ITIB = NUDITIB.Value
        My.Settings.PrefTest_ITIC = NUDITIC.Value
        My.Settings.PrefTest_ITID = NUDITID.Value
        My.Settings.PrefTest_SoundA = soundAtxt.Text
        My.Settings.PrefTest_SoundB = soundBtxt.Text
        My.Settings.PrefTest_SoundC = soundCtxt.Text
        My.Settings.PrefTest_SoundD = soundDtxt.Text
    End Sub

    ''' <summary>
    ''' Lists the stimulus folder with tags 101, 102, ... in file order, as PrefTest4 tags them.
    ''' </summary>
    Private Sub loadstim(folder As String)
        ' The count and the rows restart from zero, so no tag is kept from an earlier folder;
        ' three files get 101, 102 and 103 in the order GetFiles returns them.
        stimcount = 0
        dtable.Clear()
        For Each file As String In IO.Directory.GetFiles(folder)
            stimcount = stimcount + 1
            dtable.Rows.Add(stimcount + 100, IO.Path.GetFileName(file))
        Next
        DolData.DataContext = dtable.DefaultView
        tbStimPath.Text = folder
        lblStimNum.Content = stimcount
    End Sub

    Private Sub loadseq(folder As String)
        SeqPath.Text = folder
        ' Only file names are listed; But_ManualGo joins the chosen name back onto SeqPath.Text.
        cb_MUI.Items.Clear()
        For Each file As String In IO.Directory.GetFiles(folder)
            cb_MUI.Items.Add(IO.Path.GetFileName(file))
        Next
    End Sub

    Private Sub ButBrowseStim_Click(sender As Object, e As RoutedEventArgs) Handles ButBrowseStim.Click
        Dim fb As New System.Windows.Forms.FolderBrowserDialog
        ' A cancelled dialog leaves the folder, the list and the settings unchanged.
        If fb.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        loadstim(fb.SelectedPath)
        My.Settings.PrefTest4_StimPath = fb.SelectedPath
        My.Settings.PrefTest4_StimActive = True
    End Sub

    Private Sub ButSeqLoad_Click(sender As Object, e As RoutedEventArgs) Handles ButSeqLoad.Click
        Dim fb As New System.Windows.Forms.FolderBrowserDialog
        If fb.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        loadseq(fb.SelectedPath)
        My.Settings.PrefTest4_SeqFolder = fb.SelectedPath
    End Sub

    ''' <summary>
    ''' Chooses the sequence file: one trial a line (trial, A, B, C, D).
    ''' </summary>
    Private Sub But_ManualGo_Click(sender As Object, e As RoutedEventArgs) Handles But_ManualGo.Click
        Try
            ' Without an active stimulus set the click does nothing and shows no message.
            If My.Settings.PrefTest4_StimActive = True Then
                Dim seqfile As String = SeqPath.Text & "\" & cb_MUI.SelectedItem
                ' The trial count is the file's line count, so a blank line inside the file counts
                ' as a trial.
                lbltrials1.Content = IO.File.ReadAllLines(seqfile).Length
                My.Settings.PrefTest4_SeqPath = seqfile
                My.Settings.PrefTest4_CBSelected = cb_MUI.SelectedIndex
                My.Settings.PrefTest4_Seq = "MG"
                RB1.IsChecked = True
            End If
        Catch ex As Exception
            ' Reached when the joined path cannot be read, for example when no file is selected
            ' and the path ends at the folder's backslash.
            MsgBox("Select an Input File", vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses auto-generation: PrefTest4 builds every set of cb_StimNumber stimuli, so the
    ''' trial count is n choose k (for example 16 stimuli, 2 a trial: 120).
    ''' </summary>
    Private Sub But_Start_Click(sender As Object, e As RoutedEventArgs) Handles But_Start.Click
        If My.Settings.PrefTest4_StimActive = False Then
            MsgBox("Stimuli Set Needed", vbOKOnly)
        ElseIf stimcount > 16 Then
            MsgBox("Too Many Stimuli For AutoGeneration (Limit 16)", vbOKOnly)
        Else
            Dim trials As Integer = 1
            ' The index gives k = SelectedIndex + 1 stimuli a trial; after step i the running
            ' product is exactly n choose i, so nothing is lost when it is stored as an Integer.
            ' For 16 stimuli and k = 2: 1·16/1 = 16, then 16·15/2 = 120. With no selection (index
            ' -1) the loop is skipped and the count stays 1.
            For i As Integer = 1 To cb_StimNumber.SelectedIndex + 1
                trials = trials * (stimcount - i + 1) / i
            Next
            lbltrials1.Content = trials
            My.Settings.PrefTest4_AGStimNum = cb_StimNumber.SelectedIndex
            My.Settings.PrefTest4_Seq = "AG"
            RB2.IsChecked = True
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all four buttons and sender picks the text box; maintimer then copies
    ''' that box into PrefTest_SoundA to D, and a cancelled dialog changes nothing.
    ''' </summary>
    Private Sub bsound_Click(sender As Object, e As RoutedEventArgs) Handles bsoundA.Click, bsoundB.Click, bsoundC.Click, bsoundD.Click
        Dim dlg As New Microsoft.Win32.OpenFileDialog()
        dlg.Filter = "Wav Files (.wav)|*.wav"
        If dlg.ShowDialog() <> True Then Exit Sub
        If sender Is bsoundA Then soundAtxt.Text = dlg.FileName
        If sender Is bsoundB Then soundBtxt.Text = dlg.FileName
        If sender Is bsoundC Then soundCtxt.Text = dlg.FileName
        If sender Is bsoundD Then soundDtxt.Text = dlg.FileName
    End Sub
End Class
