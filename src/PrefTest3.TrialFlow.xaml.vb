Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Threading
Imports System.Windows.Shapes
Imports System.Windows.Media.Animation
Imports MahApps.Metro
Imports System.Drawing.Printing
Imports Phidget22
Imports Phidget22.Events
Imports System.Math

Partial Public Class PrefTest3
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' Sets the session flags, creates the watches and timers, restores the pt3_ settings the
    ''' settings page saved, deals the pairing list (pt3_loopcount + 1 passes, so pt3_trialnum
    ''' trials) and shows trial 1.
    ''' </summary>
    Private Sub Page_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Application.Current.Properties("gflag") = True
        Application.Current.Properties("T" & CurrentQuePosition & "flag") = True
        ResponseWatch = New Stopwatch
        ResponseWatch2 = New Stopwatch
        Pausewatch = New Stopwatch
        timer1 = New System.Timers.Timer(100)
        feedingtimer = New System.Timers.Timer(100)

        lblTask.Content = "Pref Prosocial"
        lblcompid.Content = Environment.MachineName
        lbltrialsetting.Content = My.Settings.pt3_trialnum
        subject.DataContext = participantlist
        subject.Text = selectedparticipant
        cb_pt3_RecID.DataContext = participantlist
        cb_pt3_RecID.SelectedIndex = My.Settings.pt3_recipient
        setupimages()
        repeatcount = My.Settings.pt3_loopcount + 1
        Shuffle3(AB5shuffle)

        trial = 1
        maintimer()
        lbldbtimestring.Content = lblDateTimeString.Content
        lbldbsubject.Content = subject.Text
        timer1.Start()
        setdot()
    End Sub

    Private Sub Page_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
        timer1.Stop()
        feedingtimer.Stop()
        Application.Current.Properties("gflag") = False
        Application.Current.Properties("T" & CurrentQuePosition & "flag") = False
    End Sub

    ''' <summary>
    ''' Both timers raise Elapsed on a pool thread, so their work is passed to the Dispatcher.
    ''' </summary>
    Private Sub timer1_Elapsed(sender As Object, e As System.EventArgs) Handles timer1.Elapsed
        Dispatcher.BeginInvoke(New Action(AddressOf maintimer))
    End Sub

    Private Sub feedingtimer_Elapsed(sender As Object, e As System.EventArgs) Handles feedingtimer.Elapsed
        Dispatcher.BeginInvoke(New Action(AddressOf runfeed))
    End Sub

    ''' <summary>
    ''' Fills the eight picture lists from pt3_foldername and restores the saved pictures,
    ''' arrangement, background, ITI, repetitions and the layout letter pt3_stateindex (setting
    ''' the layout runs redocombos).
    ''' </summary>
    Private Sub setupimages()
        lblpt3folderpath.Content = My.Settings.pt3_foldername
        Try
            For Each File As String In IO.Directory.GetFiles(lblpt3folderpath.Content)
                If IsPictureFile(File) Then
                    For Each cb As ComboBox In {cb_pt3_A1, cb_pt3_A2, cb_pt3_A3, cb_pt3_A4, cb_pt3_B1, cb_pt3_B2, cb_pt3_B3, cb_pt3_B4}
                        cb.Items.Add(File.Substring(File.LastIndexOf("\") + 1))
                    Next
                End If
            Next
        Catch ex As Exception
        End Try
        cb_pt3_A1.SelectedItem = My.Settings.pt3_A1
        cb_pt3_A2.SelectedItem = My.Settings.pt3_A2
        cb_pt3_A3.SelectedItem = My.Settings.pt3_A3
        cb_pt3_A4.SelectedItem = My.Settings.pt3_A4
        cb_pt3_B1.SelectedItem = My.Settings.pt3_B1
        cb_pt3_B2.SelectedItem = My.Settings.pt3_B2
        cb_pt3_B3.SelectedItem = My.Settings.pt3_B3
        cb_pt3_B4.SelectedItem = My.Settings.pt3_B4
        cb_PT3_Arr.SelectedIndex = My.Settings.pt3_arrangement
        cb_PT3_Back.SelectedIndex = My.Settings.pt3_BackCOlor
        cb_pt3_ITI.SelectedIndex = My.Settings.pt3_ITI
        cb_pt3_loop.SelectedIndex = My.Settings.pt3_loopcount

        ' A is one position; B-C two, D-G three, H-O four. The letters after the first of each
        ' group add the dividers 1|2, 2|3 and 3|4 as the settings page sets them.
        Dim s As String = My.Settings.pt3_stateindex
        RB_PT3_1.IsChecked = (s = "A")
        RB_PT3_2.IsChecked = "BC".Contains(s)
        RB_PT3_3.IsChecked = "DEFG".Contains(s)
        RB_PT3_4.IsChecked = "HIJKLMNO".Contains(s)
        CB12_Divider.IsChecked = "CEGILMO".Contains(s)
        CB23_Divider.IsChecked = "FGJLNO".Contains(s)
        CB34_Divider.IsChecked = "KMNO".Contains(s)
    End Sub

    ''' <summary>
    ''' The picture chosen in a slot's list, from the picture folder (an absolute path), or the
    ''' slot's plain brush when none is chosen.
    ''' </summary>
    Private Function pt3brush(cb As ComboBox, key As String) As Brush
        If cb.SelectedItem Is Nothing Then Return FindResource(key)
        Return New ImageBrush(New BitmapImage(New Uri(My.Settings.pt3_foldername & "\" & cb.SelectedItem, UriKind.Absolute)))
    End Function

    ''' <summary>
    ''' Shows the trial's pairing from tbPairings: picture A on Dot, picture B on Dot2, placed by
    ''' the arrangement, and starts both response watches.
    ''' </summary>
    Private Sub setdot()
        dot1touch = False
        dot2touch = False
        CheckA.Visibility = Visibility.Hidden
        CheckB.Visibility = Visibility.Hidden
        Dim newrandx, newrandy, newrandx2, newrandy2 As Integer
        If cb_PT3_Arr.SelectedIndex = 0 Then
            lblarrangement.Content = "Scattered"
            ' Tries again until the two 400 x 400 areas around the pictures do not overlap.
            Do
                newrandx = GetRandom(50, 1024 - (Dot.Width + 50))
                newrandy = GetRandom(50, 768 - (Dot.Height + 50))
                newrandx2 = GetRandom(50, 1024 - (Dot.Width + 50))
                newrandy2 = GetRandom(50, 768 - (Dot.Height + 50))
            Loop While New Rect(newrandx, newrandy, 400, 400).IntersectsWith(New Rect(newrandx2, newrandy2, 400, 400))
        ElseIf cb_PT3_Arr.SelectedIndex = 1 Then
            lblarrangement.Content = "LeftRight"
            Dim newrando As Integer = GetRandom(0, 2)
            lbltest1.Content = newrando
            newrandx = If(newrando = 1, 156, 668)
            newrandx2 = If(newrando = 1, 668, 156)
            newrandy = 284
            newrandy2 = 284
        End If
        lblX1Coor.Content = newrandx + bezel
        lblY1Coor.Content = newrandy + bezel
        lblX2Coor.Content = newrandx2 + bezel
        lblY2Coor.Content = newrandy2 + bezel

        ' Five characters a pairing: "A1B2." is picture A1 with picture B2.
        lblcomcurcombo.Content = Mid(tbPairings.Text, 1 + ((trial - 1) * 5), 4)
        lblcomnxtcombo.Content = Mid(tbPairings.Text, 6 + ((trial - 1) * 5), 4)
        Dim cbA As ComboBox = FindName("cb_pt3_" & Mid(lblcomcurcombo.Content, 1, 2))
        Dim cbB As ComboBox = FindName("cb_pt3_" & Mid(lblcomcurcombo.Content, 3, 2))
        Dim nxtA As ComboBox = FindName("cb_pt3_" & Mid(lblcomnxtcombo.Content, 1, 2))
        Dim nxtB As ComboBox = FindName("cb_pt3_" & Mid(lblcomnxtcombo.Content, 3, 2))
        lblcomcurrA.Content = cbA.Text
        lblAName.Content = cbA.Text
        lblcomcurrB.Content = cbB.Text
        lblBName.Content = cbB.Text
        lblcomnxtA.Content = If(nxtA Is Nothing, "N/A", nxtA.Text)
        lblcomnxtB.Content = If(nxtB Is Nothing, "N/A", nxtB.Text)
        Dot.Fill = pt3brush(cbA, "PixelBrush" & Mid(lblcomcurcombo.Content, 1, 2))
        Dot2.Fill = pt3brush(cbB, "PixelBrush" & Mid(lblcomcurcombo.Content, 3, 2))
        ARect.Fill = Dot.Fill
        BRect.Fill = Dot2.Fill

        Canvas.SetLeft(Dot, newrandx)
        Canvas.SetTop(Dot, newrandy)
        Canvas.SetLeft(Dot2, newrandx2)
        Canvas.SetTop(Dot2, newrandy2)
        Dot.Visibility = Visibility.Visible
        Dot2.Visibility = Visibility.Visible

        ResponseWatch.Restart()
        ResponseWatch2.Restart()
        lbltrialtimestamp.Content = lblDateTimeString.Content
    End Sub

    ''' <summary>
    ''' The subject's choice: picture A (Dot) or picture B (Dot2). The chosen one's response time
    ''' is kept, the other reads "NA".
    ''' </summary>
    Private Sub circledown(sender As Object, e As MouseButtonEventArgs) Handles Dot.MouseDown, Dot2.MouseDown
        ResponseWatch.Stop()
        ResponseWatch2.Stop()
        dot1touch = sender Is Dot
        dot2touch = sender Is Dot2
        lblFirstRT.Content = If(dot1touch, CStr(ResponseWatch.ElapsedMilliseconds), "NA")
        lblSecondRT.Content = If(dot2touch, CStr(ResponseWatch2.ElapsedMilliseconds), "NA")
        CheckA.Visibility = If(dot1touch, Visibility.Visible, Visibility.Hidden)
        CheckB.Visibility = If(dot2touch, Visibility.Visible, Visibility.Hidden)
        BeginStoryboard(FindResource("CHpush"))
        TrialFinish()
    End Sub

    ''' <summary>
    ''' Ends the trial: hides the pictures, feeds, records the row (a forced trial has its own
    ''' DataBox line) and starts the ITI on the feeding timer.
    ''' </summary>
    Private Sub TrialFinish()
        Dot.Visibility = Visibility.Hidden
        Dot2.Visibility = Visibility.Hidden
        lbltrialnum.Content = trial
        My.Settings.Pelletgo = True
        If forcecorrectflag = False Then RecordData()
        forcecorrectflag = False
        feedticks = 0
        feedingtimer.Start()
    End Sub

    ''' <summary>
    ''' Counts the ITI in 100 ms ticks up to ITI. Then the next trial is shown (unless paused), or
    ''' after the last trial a Set session goes on to the TransitionPage.
    ''' </summary>
    Private Sub runfeed()
        feedticks += 1
        If feedticks < ITI Then Exit Sub
        feedingtimer.Stop()
        feedticks = 0
        If trial >= Val(lbltrialsetting.Content) Then
            If SessionMode = "Set" Then NavigationService.Navigate(New Uri("TransitionPage.xaml", UriKind.Relative))
            Exit Sub
        End If
        trial = trial + 1
        If blackout Mod 2 = 0 Then setdot()
    End Sub

    ''' <summary>
    ''' Writes the trial's row into the DataBox and into T1Data..T6Data(trial, column) for the
    ''' queue position that runs this task, with that slot's timestamp.
    ''' </summary>
    Private Sub RecordData()
        Dim row() As String = {lbltrialtimestamp.Content, lblcompid.Content, lblTask.Content, lblSubject.Content, lblrecipient.Content,
            lbltrialnum.Content, lblcomcurcombo.Content, lblAName.Content, lblBName.Content, lblFirstRT.Content, lblSecondRT.Content,
            lblX1Coor.Content, lblY1Coor.Content, lblX2Coor.Content, lblY2Coor.Content, lblITI.Content, lblarrangement.Content, lblback.Content}
        DataBox.Text = DataBox.Text & String.Join(",", row) & vbCrLf
        DataBox.ScrollToEnd()
        StoreQueueRow(CurrentQuePosition, trial, row, lbldbtimestring.Content)
    End Sub

End Class
