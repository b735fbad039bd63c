''' <summary>
''' The settings page of Advanced Preference Order (MenuScreen's PT5): it writes the PrefTest5_*
''' settings that PrefTest5 reads when the queue opens it in Set mode.
''' </summary>
Class PrefTestx5

    ''' <summary>
    ''' Drives maintimer, which copies the controls into the PrefTest5_ settings.
    ''' </summary>
    Dim WithEvents timer1 As New System.Timers.Timer()

    Private Sub window_unloading() Handles Me.Unloaded
        ' Stopping the timer keeps its ticks from writing settings after the page is left.
        timer1.Stop()
    End Sub

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' PrefTest5's Unloaded handler sets gflag back to False.
        Application.Current.Properties("gflag") = True
        NUDITI.Value = My.Settings.PrefTest5_ITI
        cb_Reinforcement.SelectedIndex = My.Settings.PrefTest5_Schedule
        cb_ReinforcementType.SelectedIndex = My.Settings.PrefTest5_Dist
        cb_Placement.SelectedIndex = My.Settings.PrefTest5_Placement
        cb_Background.SelectedIndex = My.Settings.PrefTest5_BackColor
        cb_MTL.SelectedIndex = My.Settings.PrefTest5_MTL
        cb_StimNumber.SelectedIndex = My.Settings.PrefTest5_AGStimNum
        lbltrials1.Content = My.Settings.PrefTest5_TrialNum

        ' Only the file count is shown here; there is no tag table as in PrefTestx4.
        If My.Computer.FileSystem.DirectoryExists(My.Settings.PrefTest5_StimPath) Then
            tbStimPath.Text = My.Settings.PrefTest5_StimPath
            lblStimNum.Content = IO.Directory.GetFiles(tbStimPath.Text).Length
            My.Settings.PrefTest5_StimActive = True
        End If
        If My.Computer.FileSystem.DirectoryExists(My.Settings.PrefTest5_SeqFolder) Then
            SeqPath.Text = My.Settings.PrefTest5_SeqFolder
            cb_MUI.Items.Clear()
            For Each file As String In IO.Directory.GetFiles(SeqPath.Text)
                cb_MUI.Items.Add(file.Substring(file.LastIndexOf("\") + 1))
            Next
            ' The saved file is selected again only when the saved mode is manual (MG).
            If My.Settings.PrefTest5_Seq = "MG" Then cb_MUI.SelectedIndex = My.Settings.PrefTest5_CBSelected
        End If
        RB1.IsChecked = (My.Settings.PrefTest5_Seq = "MG")
        RB2.IsChecked = (My.Settings.PrefTest5_Seq = "AG")

        ' The controls are filled first, so the first tick saves the restored values rather than
        ' defaults.
        timer1.Start()
        timer1.Interval = 1
    End Sub

    Private Sub timer1_tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timer1.Elapsed
        ' Elapsed fires on a thread-pool thread, so the work goes through the page's dispatcher.
        Dispatcher.BeginInvoke(New Action(AddressOf maintimer))
    End Sub

    ''' <summary>
    ''' Copies the current control values into My.Settings on every tick.
    ''' </summary>
    Private Sub maintimer()
        ' cb_StimNumber, the radio buttons and the folder paths are not copied here; they change
        ' only through the buttons.
        My.Settings.PrefTest5_ITI = NUDITI.Value
        My.Settings.PrefTest5_Schedule = cb_Reinforcement.SelectedIndex
        My.Settings.PrefTest5_Dist = cb_ReinforcementType.SelectedIndex
        My.Settings.PrefTest5_Placement = cb_Placement.SelectedIndex
        My.Settings.PrefTest5_BackColor = cb_Background.SelectedIndex
        My.Settings.PrefTest5_MTL = cb_MTL.SelectedIndex
        My.Settings.PrefTest5_TrialNum = lbltrials1.Content
    End Sub

    Private Sub ButBrowseStim_Click(sender As Object, e As RoutedEventArgs) Handles ButBrowseStim.Click
        Dim fb As New System.Windows.Forms.FolderBrowserDialog
        If fb.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            tbStimPath.Text = fb.SelectedPath
            lblStimNum.Content = IO.Directory.GetFiles(fb.SelectedPath).Length
            My.Settings.PrefTest5_StimPath = fb.SelectedPath
            My.Settings.PrefTest5_StimActive = True
            ' The page's other settings are only assigned, but this choice is written to disk at
            ' once.
            My.Settings.Save()
        End If
    End Sub

    ''' <summary>
    ''' Auto-generation: PrefTest5 builds every combination of the chosen number of stimuli from
    ''' the folder, one a trial, so the trial count is n choose k (4 stimuli, 2 a trial: 6).
    ''' </summary>
    Private Sub But_Start_Click(sender As Object, e As RoutedEventArgs) Handles But_Start.Click
        If My.Settings.PrefTest5_StimActive = False Then
            MsgBox("Stimuli Set Needed", vbOKOnly)
        ElseIf lblStimNum.Content > 16 Then
            MsgBox("Too Many Stimuli For AutoGeneration (Limit 16)", vbOKOnly)
        Else
            ' With k = SelectedIndex + 1, the running product after step i is (n - k + i) choose
            ' i, ending at n choose k. For 4 stimuli and k = 2: 1·3/1 = 3, then 3·4/2 = 6.
            Dim k As Integer = cb_StimNumber.SelectedIndex + 1
            Dim combos As Integer = 1
            For i = 1 To k
                combos = combos * (lblStimNum.Content - k + i) / i
            Next
            lbltrials1.Content = combos
            My.Settings.PrefTest5_AGStimNum = cb_StimNumber.SelectedIndex
            My.Settings.PrefTest5_Seq = "AG"
            RB2.IsChecked = True
            ' Both buttons are set by hand so their display matches PrefTest5_Seq.
            RB1.IsChecked = False
        End If
    End Sub

    Private Sub ButSeqLoad_Click(sender As Object, e As RoutedEventArgs) Handles ButSeqLoad.Click
        Dim fb As New System.Windows.Forms.FolderBrowserDialog
        If fb.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            SeqPath.Text = fb.SelectedPath
            My.Settings.PrefTest5_SeqFolder = fb.SelectedPath
            cb_MUI.Items.Clear()
            For Each file As String In IO.Directory.GetFiles(fb.SelectedPath)
                ' Only the part after the last backslash is listed; But_ManualGo joins it back
                ' onto SeqPath.Text.
                cb_MUI.Items.Add(file.Substring(file.LastIndexOf("\") + 1))
            Next
        End If
    End Sub

    ''' <summary>
    ''' A sequence file: one trial a line, "trial,A,B,C,D" with NA for an unused place.
    ''' </summary>
    Private Sub But_ManualGo_Click(sender As Object, e As RoutedEventArgs) Handles But_ManualGo.Click
        ' There is no stimulus-set check here, so any readable file switches to manual mode.
        Try
            Dim seqfile As String = SeqPath.Text & "\" & cb_MUI.SelectedItem
            ' The trial count is the file's line count, one trial a line.
            lbltrials1.Content = IO.File.ReadAllLines(seqfile).Length
            My.Settings.PrefTest5_SeqPath = seqfile
            My.Settings.PrefTest5_CBSelected = cb_MUI.SelectedIndex
            My.Settings.PrefTest5_Seq = "MG"
            RB1.IsChecked = True
            RB2.IsChecked = False
        Catch ex As Exception
            ' Shown when the file cannot be read, such as when no file is selected.
            MsgBox("Select an Input File", vbOKOnly)
        End Try
    End Sub

End Class
