' Operator-side handlers for the task page. feedingtimer drives a three-tick reward sequence in
' runfeed: it logs the trial, plays the reward sound, then hands control to the ITI timer.
' controlscreengo fades in the control screen, with each tick marshalled onto the UI thread.
' DataBox.Text builds up comma-separated trial rows, which Save_Click writes to a file and
' Clear_Click empties. Force_Click sets forcecorrectflag and starts feedingtimer, and runfeed
' reads that flag to skip the normal row.
Imports Phidget22
Imports Phidget22.Events
Imports System.Windows.Media.LineSegment
Imports System.IO.Ports
Imports System.Windows.Threading
Partial Public Class PrefTest5
    Inherits Page


    'Steps through the reward sequence: log the trial, play the reward sound, then start the ITI
    Private Sub runfeed()
        ' feedticks counts feedingtimer ticks, one step per tick. It returns to 0 at step 3, so
        ' the next reward starts again at step 1.
        feedticks += 1
        If feedticks = 1 Then
            ' A forced trial has already written its own short line in Force_Click, so no full row
            ' is written or sent to RecordData for it.
            If forcecorrectflag = False Then 'unless this is a forced correct trial...
                DataBox.Text = DataBox.Text & lbltrialtimestamp.Content & "," & lblcompid.Content & "," & lblTask.Content & "," & lblSubject.Content & "," & lblstimfile.Content & "," & lblseqfile.Content & "," &
                    lbltrialnum.Content & "," & "290" & "," & lblstimnumber.Content & "," & lblMTL.Content & "," & lblITI.Content & "," & cb_Reinforcement.Text.ToString & "," & cb_ReinforcementType.Text.ToString & "," & cb_Background.Text.ToString & "," & cb_Placement.Text.ToString & "," _
                & lblStimA.Content & "," & lblStimB.Content & "," & lblStimC.Content & "," & lblStimD.Content & "," & lblStimAx.Content & "," & lblStimBx.Content & "," & lblStimCx.Content & "," & lblStimDx.Content & "," & lbl1sttouch.Content & "," & lbl2ndtouch.Content & "," & lbl3rdtouch.Content & "," & lbl4thtouch.Content & "," &
                    lbl1sttouchRT.Content & "," & lbl2ndtouchRT.Content & "," & lbl3rdtouchRT.Content & "," & lbl4thtouchRT.Content & "," & lblRewardTrial.Content & "," & PIV_Experimenter & "," & PIV_Location & "," & PIV_Crowdsize & "," & PIV_CrowdActivity & "," & PIV_Weather & "," & PIV_Temperature & "," & My.Settings.Sound0Name & vbCrLf
                RecordData() 'send the data to be stored
            End If
        End If
        If feedticks = 2 Then
            ' The flag is cleared only on tick 2, after tick 1 has read it, so the following trial
            ' logs normally.
            forcecorrectflag = False
            DataBox.ScrollToEnd()
            ' Only reward trials set Pelletgo and play the sound. Any playback error is swallowed
            ' so the sequence still reaches the ITI step.
            If lblRewardTrial.Content = 1 Then
                My.Settings.Pelletgo = True
                Try
                    My.Computer.Audio.Play(My.Settings.SoundPath0, AudioPlayMode.Background)
                Catch ex As Exception
                End Try
            End If
        End If
        If feedticks >= 3 Then
            ' Stopping the timer and resetting feedticks together ends this reward cycle. ITIFlag,
            ' ITItimer and ITIWatch then start the inter-trial interval.
            feedingtimer.Stop()
            feedticks = 0
            ITItimer.Interval = 1
            ITIFlag = True
            ITItimer.Start()
            ITIWatch.Start()
        End If
    End Sub

    'Every time the subject is changed, reset the trial number
    Private Sub subject_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles subject.SelectionChanged
        ' resets the trialnum
        trial = 1
    End Sub

    Private Sub HomeKey_Click(sender As Object, e As RoutedEventArgs) Handles HomeKey.Click
        gohome()
    End Sub
    ''' <summary>
    ''' All three task timers are stopped before navigating so none of them keeps ticking against
    ''' this page after it is left.
    ''' </summary>
    Private Sub gohome()
        timer1.Stop()
        feedingtimer.Stop()
        ITItimer.Stop()
        JustFinished = True
        NavigationService.Navigate(New Uri("MenuScreen.xaml", UriKind.Relative))
    End Sub

    Private Sub controlscreeneffect_tick(ByVal sender As Object, ByVal e As EventArgs) Handles controlscreengo.Elapsed

        ' Elapsed is raised off the UI thread, and WPF controls may only be changed on the
        ' dispatcher thread, so controltimer is queued there.
        Me.Dispatcher.BeginInvoke(
           New Action(AddressOf controltimer))

    End Sub
    Sub controltimer()
        controlopacity += 1
        ' Ticks 1 to 10 change nothing and act as a delay. From tick 11 to 28, opacity rises by
        ' 0.05 per tick, for example 0.1 at tick 11 and 0.55 at tick 20. controlopacity is not
        ' reset here.
        Select Case controlopacity
            Case 11
                ControlScreen.Opacity = 0.1
            Case 12
                ControlScreen.Opacity = 0.15
            Case 13
                ControlScreen.Opacity = 0.2
            Case 14
                ControlScreen.Opacity = 0.25
            Case 15
                ControlScreen.Opacity = 0.3
            Case 16
                ControlScreen.Opacity = 0.35
            Case 17
                ControlScreen.Opacity = 0.4
            Case 18
                ControlScreen.Opacity = 0.45
            Case 19
                ControlScreen.Opacity = 0.5
            Case 20
                ControlScreen.Opacity = 0.55
            Case 21
                ControlScreen.Opacity = 0.6
            Case 22
                ControlScreen.Opacity = 0.65
            Case 23
                ControlScreen.Opacity = 0.7
            Case 24
                ControlScreen.Opacity = 0.75
            Case 25
                ControlScreen.Opacity = 0.8
            Case 26
                ControlScreen.Opacity = 0.85
            Case 27
                ControlScreen.Opacity = 0.9
            Case 28
                ControlScreen.Opacity = 0.95
        End Select

        ' Tick 29 changes nothing. At tick 30 the opacity snaps to 1 and the timer stops.
        If controlopacity > 29 Then
            ControlScreen.Opacity = 1
            controlscreengo.Stop()
        End If

    End Sub

    Private Sub Save_Click(sender As Object, e As RoutedEventArgs)
        Dim exportfile = New Microsoft.Win32.SaveFileDialog()
        exportfile.Filter = "txt files (*.txt)|*.txt"
        exportfile.FilterIndex = 2
        exportfile.RestoreDirectory = True
        ' The default file name is the prefix joined to the date-time label's content.
        exportfile.FileName = "AdvPrefOrd_" & lblDateTimeString.Content
        'Display save file dialog box 
        Dim saved As Boolean? = exportfile.ShowDialog()
        ' ShowDialog returns a nullable Boolean, and GetValueOrDefault treats Nothing as False.
        ' The log is written only when the dialog is confirmed with a non-empty name, and
        ' WriteAllText overwrites any existing file.
        If saved.GetValueOrDefault() AndAlso exportfile.FileName <> "" Then
            System.IO.File.WriteAllText(exportfile.FileName, DataBox.Text)
        End If
    End Sub

    Private Sub Clear_Click(sender As Object, e As RoutedEventArgs)
        Rectangle1.Visibility = Windows.Visibility.Visible
        goback.Visibility = Windows.Visibility.Visible
        go.Margin = New Thickness(10, 0, 0, 0)
        go.OpacityMask = playbrush
        pausebrush2.Visibility = Windows.Visibility.Hidden
        pausebrush3.Visibility = Windows.Visibility.Hidden
        pausebrush4.Visibility = Windows.Visibility.Hidden
        pausebrush5.Visibility = Windows.Visibility.Hidden
        ResponseWatch.Stop()
        ResponseWatch.Reset()
        DataBox.Text = ""
        trial = 1
        ' Setting blackout to 3, an odd value, makes Force_Click do nothing until blackout becomes
        ' even again.
        blackout = 3
    End Sub

    'Manually skips a trial by forcing a correct outcome
    Private Sub Force_Click(sender As Object, e As RoutedEventArgs)
        ' Forcing is allowed only while blackout is even.
        If blackout Mod 2 = 0 Then
            forcecorrectflag = True
            ' Stopped as checktouch stops it, so maintimer's time limit does not end this trial again.
            ResponseWatch.Stop()
            RectStimA.Visibility = Windows.Visibility.Hidden
            RectStimB.Visibility = Windows.Visibility.Hidden
            RectStimC.Visibility = Windows.Visibility.Hidden
            RectStimD.Visibility = Windows.Visibility.Hidden
            DataBox.Text = DataBox.Text + "      force correct, " & lbltrialnum.Content & " , " & lblRT.Content & vbCrLf
            ' Starting feedingtimer enters runfeed with forcecorrectflag set, so the reward and
            ' ITI steps run without a full data row.
            feedingtimer.Start()
        End If
    End Sub

    Private Sub pongMain_MouseMove(sender As Object, e As MouseEventArgs)
        'Capture the cursor position coordinate
        Dim position As System.Windows.Point
        position = Mouse.GetPosition(WholeGrid)

        'Move the cursor postion readout in the CH room, only when the cursor is in the Stimulation room.
        If position.X > 1920 Then
            ' Right of x 1920, the crosshair follows the cursor, scaled by 0.46 after offsets of
            ' 1960 and 50. For example, (2960, 550) gives (460, 230).
            Dim cursorGcX As Integer = CInt(0.46 * (position.X - 1960))
            Dim cursorGcY As Integer = CInt(0.46 * (position.Y - 50))
            Canvas.SetLeft(GridCH, CDbl(cursorGcX))
            Canvas.SetTop(GridCH, CDbl(cursorGcY))
        End If

        ' Left of 1920, the crosshair is parked at (-128, -8). At exactly 1920 neither branch
        ' runs, so it stays where it was.
        If (position.X < 1920) Then
            Canvas.SetLeft(GridCH, -128)
            Canvas.SetTop(GridCH, -8)
        End If

        'Show or hide the cursor depending on the CursorViz setting
        If My.Settings.CursorViz = True Then
            If (position.X < 1920) Then
                Mouse.OverrideCursor = Cursors.Arrow
            ElseIf (position.X >= 1920) Then
                Mouse.OverrideCursor = Cursors.Arrow
            End If
        End If
        ' The cursor is hidden only when CursorViz is False and the pointer is at or right of
        ' 1920. In every other case it is shown as an arrow.
        If My.Settings.CursorViz = False Then
            If ((position.X < 1920)) Then
                Mouse.OverrideCursor = Cursors.Arrow
            ElseIf (position.X >= 1920) Then
                Mouse.OverrideCursor = Cursors.None
            End If
        End If
    End Sub

End Class
