Partial Public Class PrefTest4
    Inherits System.Windows.Controls.Page

    Private Sub window_unloading() Handles Me.Unloaded
        timer1.Stop()
        Application.Current.Properties("gflag") = False
        Application.Current.Properties("T" & CurrentQuePosition & "flag") = False
    End Sub

    Private Sub timer1_tick(sender As Object, e As EventArgs) Handles timer1.Elapsed
        Dispatcher.BeginInvoke(New Action(AddressOf maintimer))
    End Sub

    ''' <summary>
    ''' Runs once per tick: fills the trial labels from the controls, the watches and the
    ''' sequence row of this trial, ends a trial whose time limit has passed and keeps the
    ''' subject screen's background outside the ITI.
    ''' </summary>
    Private Sub maintimer()
        lblSubject.Content = subject.Text
        lbldbsubject.Content = subject.Text
        lbltrialnum.Content = trial
        QueCurrentTrial = trial
        If SessionMode <> "Set" Then lbltrialsetting.Content = lbltrials1.Content
        lblMTL.Content = cb_MTL.Text
        lblITI.Content = NUDITI.Value
        lblITIcounter.Content = ITIWatch.ElapsedMilliseconds
        lblDateTimeString.Content = Format(Now, "MM-dd-yyyy") & "@" & Format(Now, "HH-mm-ss")
        If trial > 0 Then lblRewardTrial.Content = Val(Mid(textboxre.Text, trial, 1))
        settrialstim()

        If ResponseWatch.IsRunning Then lblRT.Content = ResponseWatch.ElapsedMilliseconds
        lblMTLcounter.Content = Math.Floor(ResponseWatch.Elapsed.TotalSeconds)
        ' "None" turns the time limit off. It counts only while ResponseWatch runs, so a trial
        ' already ended is not ended again. A trial that runs out ends with no choice ("-").
        If lblMTL.Content <> "None" And ResponseWatch.IsRunning Then
            If lblMTLcounter.Content >= lblMTL.Content Then
                ResponseWatch.Stop()
                ResponseWatch.Reset()
                checktouch()
            End If
        End If

        If ITIFlag = False Then
            Select Case cb_Background.SelectedIndex
                Case 0
                    HumanScreen.Background = Brushes.Black
                Case 1
                    HumanScreen.Background = Brushes.White
                Case 2
                    HumanScreen.Background = Brushes.Gray
            End Select
            g.Background = HumanScreen.Background
        End If
    End Sub

    ''' <summary>
    ''' Puts this trial's sequence row into the labels: the tags A to D, the file each tag stands
    ''' for and its full path in the stimulus folder.
    ''' </summary>
    Private Sub settrialstim()
        If trial < 1 Or trial > seqtable.Rows.Count Or dtable.Rows.Count = 0 Then Exit Sub
        Dim row As DataRow = seqtable.Rows(trial - 1)
        lblStimAtag.Content = row(1)
        lblStimBtag.Content = row(2)
        lblStimCtag.Content = row(3)
        lblStimDtag.Content = row(4)
        lblStimA.Content = stimfile(row(1))
        lblStimB.Content = stimfile(row(2))
        lblStimC.Content = stimfile(row(3))
        lblStimD.Content = stimfile(row(4))
        lblStimApath.Content = tbStimPath.Text & "\" & lblStimA.Content
        lblStimBpath.Content = tbStimPath.Text & "\" & lblStimB.Content
        lblStimCpath.Content = tbStimPath.Text & "\" & lblStimC.Content
        lblStimDpath.Content = tbStimPath.Text & "\" & lblStimD.Content
    End Sub

    ''' <summary>
    ''' The file a sequence tag (101, 102, ...) stands for: its row in dtable. A tag with no row
    ''' ("NA") gets the first file, whose rectangle stays hidden.
    ''' </summary>
    Private Function stimfile(tag As Object) As String
        For Each r As DataRow In dtable.Rows
            If r(0) = Trim(tag) Then Return r(1)
        Next
        Return dtable.Rows(0)(1)
    End Function

    ''' <summary>
    ''' Sets RectStimA to RectStimD into the first cells of the shuffled tbLoc1 (cell codes 11 to
    ''' 25, 11 + row * 5 + column), as setstimuli does for each later trial.
    ''' </summary>
    Private Sub setgrid()
        Dim rects() As Shapes.Rectangle = {RectStimA, RectStimB, RectStimC, RectStimD}
        For i As Integer = 0 To 3
            Dim cell As Integer = Val(Mid(tbLoc1.Text, i * 2 + 1, 2)) - 11
            Grid.SetRow(rects(i), cell \ 5)
            Grid.SetColumn(rects(i), cell Mod 5)
        Next
    End Sub

    Private Sub ButBrowseStim_Click(sender As Object, e As RoutedEventArgs) Handles ButBrowseStim.Click
        Dim fbd As New System.Windows.Forms.FolderBrowserDialog
        If fbd.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        stimcount = 0
        dtable.Clear()
        For Each f As String In System.IO.Directory.GetFiles(fbd.SelectedPath)
            stimcount = stimcount + 1
            dtable.Rows.Add(stimcount + 100, System.IO.Path.GetFileName(f))
        Next
        DolData.DataContext = dtable.DefaultView
        StimTagArray = (From a As DataRow In dtable Select a.Item(0)).ToArray
        tbStimPath.Text = fbd.SelectedPath
        lblStimNum.Content = stimcount
        lblstimfile.Content = System.IO.Path.GetFileName(fbd.SelectedPath)
    End Sub

    Private Sub ButSeqLoad_Click(sender As Object, e As RoutedEventArgs) Handles ButSeqLoad.Click
        Dim fbd As New System.Windows.Forms.FolderBrowserDialog
        If fbd.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        SeqPath.Text = fbd.SelectedPath
        cb_MUI.Items.Clear()
        For Each f As String In System.IO.Directory.GetFiles(fbd.SelectedPath)
            cb_MUI.Items.Add(System.IO.Path.GetFileName(f))
        Next
    End Sub

    Private Sub DolData_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles DolData.SelectionChanged

    End Sub

    Private Sub subject_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles subject.SelectionChanged
        trial = 1
    End Sub

    Private Sub HomeKey_Click(sender As Object, e As RoutedEventArgs) Handles HomeKey.Click
        timer1.Stop()
        JustFinished = True
        NavigationService.Navigate(New Uri("MenuScreen.xaml", UriKind.Relative))
    End Sub

End Class
