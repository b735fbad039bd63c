Partial Public Class MTS2
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' Starts from the MTS2_* settings MTSx2 wrote: timings, combo choices, the stimulus folder and
    ''' the sequence (a fresh one in "AG" mode, the saved file in "MG" mode).
    ''' </summary>
    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Application.Current.Properties("gflag") = True
        Application.Current.Properties("T" & CurrentQuePosition & "flag") = True
        NUDTimeout.Value = My.Settings.MTS2_Timeout
        NUDITI.Value = My.Settings.MTS2_ITI
        cb_Placement.SelectedIndex = My.Settings.MTS2_Placement
        cb_Background.SelectedIndex = My.Settings.MTS2_BackColor
        cb_FRCount.SelectedIndex = My.Settings.MTS2_FRCount
        subject.DataContext = participantlist
        subject.Text = selectedparticipant
        lblcompid.Content = Net.Dns.GetHostName()

        dtable.Columns.Add("Tag", GetType(String))
        dtable.Columns.Add("Filename", GetType(String))
        seqtable.Columns.Add("Trial", GetType(String))
        seqtable.Columns.Add("Sample", GetType(String))
        seqtable.Columns.Add("Match", GetType(String))
        seqtable.Columns.Add("Distractor", GetType(String))

        If My.Computer.FileSystem.DirectoryExists(My.Settings.MTS2_StimPath) = True Then
            tbStimPath.Text = My.Settings.MTS2_StimPath
            For Each file As String In IO.Directory.GetFiles(tbStimPath.Text)
                stimcount = stimcount + 1
                ' Tags start at 101, as on MTSx2, so the sequence tags find their file.
                dtable.Rows.Add(stimcount + 100, file.Substring(file.LastIndexOf("\") + 1))
            Next
            DolData.DataContext = dtable.DefaultView
            StimTagArray = (From d In dtable Select d(0)).ToArray()
            lblStimNum.Content = stimcount
            lblstimfile.Content = tbStimPath.Text.Substring(tbStimPath.Text.LastIndexOf("\") + 1)
        End If

        If My.Settings.MTS2_Seq = "AG" Then Auto_Generate()
        If My.Settings.MTS2_Seq = "MG" Then
            ' MTS2_SeqPath holds the file chosen at MTSx2's manual Go.
            SeqPath.Text = IO.Path.GetDirectoryName(My.Settings.MTS2_SeqPath)
            cb_MUI.Items.Add(IO.Path.GetFileName(My.Settings.MTS2_SeqPath))
            cb_MUI.SelectedIndex = 0
            But_ManualGo_Click(Nothing, Nothing)
        End If
        If SessionMode = "Set" Then lbltrials1.Content = My.Settings.MTS2_TrialNum

        trial = 1
        timer1.Start()
        timer1.Interval = 10
        If SessionMode = "Set" Then pauseplay_Click(Nothing, Nothing)
    End Sub

    Private Sub window_unloading() Handles Me.Unloaded
        timer1.Stop()
        Application.Current.Properties("gflag") = False
        Application.Current.Properties("T" & CurrentQuePosition & "flag") = False
    End Sub

    Private Sub timer1_tick(sender As Object, e As EventArgs) Handles timer1.Elapsed
        ' Elapsed fires on a thread-pool thread, so the work goes to the page's dispatcher.
        Dispatcher.BeginInvoke(New Action(AddressOf maintimer))
    End Sub

    ''' <summary>
    ''' Keeps the time stamp current and turns ring2 (timeout) and ring3 (ITI) with their
    ''' stopwatches.
    ''' </summary>
    Private Sub maintimer()
        mydate = Now
        datestring = Format(mydate, "MM/dd/yyyy").Replace("/", "-")
        mytimestring = Format(mydate, "HH-mm-ss")
        lblDateTimeString.Content = datestring & "@" & mytimestring
        If TimeoutWatch.IsRunning And NUDTimeout.Value > 0 Then ring2.EndAngle = Math.Min(360, TimeoutWatch.ElapsedMilliseconds / CDbl(NUDTimeout.Value) * 360)
        If ITIWatch.IsRunning And NUDITI.Value > 0 Then ring3.EndAngle = Math.Min(360, ITIWatch.ElapsedMilliseconds / CDbl(NUDITI.Value) * 360)
    End Sub

    ''' <summary>
    ''' Sets up trial number trial from row trial - 1 of the sequence: the sample at one of
    ''' RectFR1-4 shown together with the match and the distractor on random sides, all three
    ''' pictures from the stimulus folder.
    ''' </summary>
    Private Sub setstimuli()
        RectFR1.Visibility = Windows.Visibility.Hidden
        RectFR2.Visibility = Windows.Visibility.Hidden
        RectFR3.Visibility = Windows.Visibility.Hidden
        RectFR4.Visibility = Windows.Visibility.Hidden
        RectMatch.Visibility = Windows.Visibility.Hidden
        RectDistract.Visibility = Windows.Visibility.Hidden
        RectState = 1
        ring2.EndAngle = 0
        lblCorrect.Content = "-"
        FR1counter = 0
        correctflag = False
        ResponseWatch.Reset()
        ' The positions and the side are drawn again for every trial.
        Shuffle(POSshuffle)
        Shuffle1(POSshuffle1)

        LRRandom = GetRandom(0, 2)

        tbLoc2.Text = LRRandom

        ' Only 0 and 1 set tbLoc3. Any other value leaves its previous text unchanged.
        ' 19 stands for the left place and 23 for the right one: match first, distractor second.
        If LRRandom = 0 Then
            tbLoc3.Text = "1923"
            Grid.SetColumn(RectMatch, 1)
            Grid.SetColumn(RectDistract, 23)
        ElseIf LRRandom = 1 Then
            tbLoc3.Text = "2319"
            Grid.SetColumn(RectMatch, 23)
            Grid.SetColumn(RectDistract, 1)
        End If
        lblMatlocx.Content = Mid(tbLoc3.Text, 1, 2)
        lblDisLocx.Content = Mid(tbLoc3.Text, 3, 2)

        Select Case cb_Background.SelectedIndex
            Case 0
                outerrim.Background = Brushes.Black
            Case 1
                outerrim.Background = Brushes.White
            Case 2
                outerrim.Background = Brushes.Gray
        End Select

        ' Sequence row: trial, sample, match, distractor tags; tag 101 is dtable's first row.
        Dim row As DataRow = seqtable.Rows(trial - 1)
        lblsampletag.Content = row(1)
        lblmatchtag.Content = row(2)
        lbldistracttag.Content = row(3)
        lblsample.Content = dtable.Rows(CInt(row(1)) - 101)(1)
        lblmatch.Content = dtable.Rows(CInt(row(2)) - 101)(1)
        lbldistract.Content = dtable.Rows(CInt(row(3)) - 101)(1)
        RectMatch.Fill = New ImageBrush(New BitmapImage(New Uri(tbStimPath.Text & "\" & lblmatch.Content, UriKind.Absolute)))
        RectDistract.Fill = New ImageBrush(New BitmapImage(New Uri(tbStimPath.Text & "\" & lbldistract.Content, UriKind.Absolute)))

        ' Placement 0 takes the first of the shuffled places in tbLoc1; 1 to 4 fix RectFR1 to RectFR4.
        Dim place As Integer = Mid(tbLoc1.Text, 1, 1)
        If cb_Placement.SelectedIndex > 0 Then place = cb_Placement.SelectedIndex
        Dim samplerect() As Shapes.Rectangle = {RectFR1, RectFR2, RectFR3, RectFR4}
        samplerect(place - 1).Fill = New ImageBrush(New BitmapImage(New Uri(tbStimPath.Text & "\" & lblsample.Content, UriKind.Absolute)))
        samplerect(place - 1).Visibility = Windows.Visibility.Visible
        RectMatch.Visibility = Windows.Visibility.Visible
        RectDistract.Visibility = Windows.Visibility.Visible

        lblSubject.Content = subject.Text
        lbltrialnum.Content = trial
        lblFR.Content = FR1counter
    End Sub

    ''' <summary>
    ''' Only the sample's rectangle is visible, so only it counts touches. After the FR count the
    ''' choice opens at once, with no delay, and the timeout runs.
    ''' </summary>
    Private Sub RectFR_MouseEnter(sender As Object, e As MouseEventArgs) Handles RectFR1.MouseEnter, RectFR2.MouseEnter, RectFR3.MouseEnter, RectFR4.MouseEnter
        If RectState = 1 Then
            FR1counter = FR1counter + 1
            lblFR.Content = FR1counter
            ' cb_FRCount lists 1 to 5 touches from index 0.
            If FR1counter >= cb_FRCount.SelectedIndex + 1 Then
                RectState = 4
                ResponseWatch.Start()
                TimeoutWatch.Start()
                RunTimeout()
            End If
        End If
    End Sub

    Private Sub RectMatch_MouseEnter(sender As Object, e As MouseEventArgs) Handles RectMatch.MouseEnter
        If RectState = 4 Then
            correctflag = True
            lblCorrect.Content = "1"
            Rect_LVcheck.Visibility = Windows.Visibility.Visible
            Rect_LVMatchChoice.Visibility = Windows.Visibility.Visible
            choicemade()
        End If
    End Sub

    Private Sub RectDistract_MouseEnter(sender As Object, e As MouseEventArgs) Handles RectDistract.MouseEnter
        If RectState = 4 Then
            correctflag = False
            lblCorrect.Content = "0"
            My.Settings.buzzgo = True
            Rect_LVx.Visibility = Windows.Visibility.Visible
            Rect_LVDistractorChoice.Visibility = Windows.Visibility.Visible
            choicemade()
        End If
    End Sub

    Private Sub choicemade()
        RectState = 5
        ResponseWatch.Stop()
        TimeoutWatch.Stop()
        TimeoutWatch.Reset()
        lblRT.Content = ResponseWatch.ElapsedMilliseconds
        RectFR1.Visibility = Windows.Visibility.Hidden
        RectFR2.Visibility = Windows.Visibility.Hidden
        RectFR3.Visibility = Windows.Visibility.Hidden
        RectFR4.Visibility = Windows.Visibility.Hidden
        RectMatch.Visibility = Windows.Visibility.Hidden
        RectDistract.Visibility = Windows.Visibility.Hidden
        TrialFinish()
    End Sub

    Private Sub pauseplay_Click(sender As Object, e As RoutedEventArgs) Handles pauseplay.Click
        If seqactive = False Then
            MsgBox("Stimuli And Input Needed", MsgBoxStyle.OkOnly)
        Else
            pauseplaygo()
        End If
    End Sub

    ''' <summary>
    ''' The first press starts trial 1; after that odd presses show the stimuli and even ones
    ''' black them out.
    ''' </summary>
    Private Sub pauseplaygo()
        blackout = blackout + 1
        If blackout Mod 2 <> 0 Then
            g.Visibility = Windows.Visibility.Visible
            go.OpacityMask = Me.FindResource("pausebrush1")
            If blackout = 1 Then setstimuli()
        Else
            g.Visibility = Windows.Visibility.Hidden
            go.OpacityMask = playbrush
        End If
    End Sub

    Private Sub HomeKey_Click(sender As Object, e As RoutedEventArgs) Handles HomeKey.Click
        timer1.Stop()
        NavigationService.Navigate(New Uri("MenuScreen.xaml", UriKind.Relative))
    End Sub

    Private Sub subject_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles subject.SelectionChanged
        ' A new subject starts again from the first trial.
        trial = 1
    End Sub

End Class
