Imports System.Timers
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports MahApps.Metro
Imports MahApps.Metro.Controls
Imports MahApps.Metro.Controls.Dialogs
Imports System.Threading.Thread
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Shapes
Imports System.Windows.Media

Partial Public Class PrefTest5
    Inherits Page

    Private Sub Window_Unloaded() Handles Me.Unloaded
        timer1.Stop()
        feedingtimer.Stop()
        ITItimer.Stop()
        controlscreengo.Stop()
        Application.Current.Properties("gflag") = False
        Application.Current.Properties("T" & CurrentQuePosition & "flag") = False
    End Sub

    'Elapsed runs on a thread-pool thread, so each timer hands its work to the Dispatcher
    Private Sub timer1_tick(sender As Object, e As EventArgs) Handles timer1.Elapsed
        Me.Dispatcher.BeginInvoke(New Action(AddressOf maintimer))
    End Sub

    Private Sub feedingtimer_tick(sender As Object, e As EventArgs) Handles feedingtimer.Elapsed
        Me.Dispatcher.BeginInvoke(New Action(AddressOf runfeed))
    End Sub

    Private Sub ITItimer_tick(sender As Object, e As EventArgs) Handles ITItimer.Elapsed
        Me.Dispatcher.BeginInvoke(New Action(AddressOf ITIgo))
    End Sub

    'updates the trial readout; in Open mode the session runs the loaded sequence's trials
    Private Sub maintimer()
        lbltrialnum.Content = trial
        lblDateTimeString.Content = Format(Now, "MM-dd-yyyy@HH-mm-ss")
        If ResponseWatch.IsRunning Then lblRT.Content = ResponseWatch.ElapsedMilliseconds
        ' "None" turns the time limit off. It counts only while ResponseWatch runs; a trial that
        ' runs out ends as the last touch ends it, with the touches it has.
        If lblMTL.Content <> "None" And ResponseWatch.IsRunning Then
            If ResponseWatch.Elapsed.TotalSeconds >= lblMTL.Content Then checktouch()
        End If
        If SessionMode = "Set" Then
            QueCurrentTrial = trial
        Else
            lbltrialsetting.Content = lbltrials1.Content
        End If
    End Sub

    'the ITI runs until NUDITI's milliseconds have passed on ITIWatch (a paused ITI waits)
    Private Sub ITIgo()
        If ITIFlag = False Or ITIWatch.ElapsedMilliseconds < NUDITI.Value Then Exit Sub
        ITItimer.Stop()
        ITIEND()
    End Sub

    'after the ITI: the next trial, or after the last one back to the queue in Set mode
    Private Sub ITIEND()
        ITIWatch.Stop()
        ITIWatch.Reset()
        ITIFlag = False
        SetLV = True
        If trial >= lbltrialsetting.Content Then
            If SessionMode = "Set" Then NavigationService.Navigate(New Uri("TransitionPage.xaml", UriKind.Relative))
        Else
            trial = trial + 1
            setstimuli()
            NewTrialGo()
            lblRT.Content = ""
        End If
    End Sub

    Private Sub pauseplay_Click(sender As Object, e As RoutedEventArgs) Handles pauseplay.Click
        If seqactive = False Then
            MsgBox("Stimuli And Input Needed", MsgBoxStyle.OkOnly) 'Check if we're ready to begin
        Else
            pauseplaygo()
        End If
    End Sub

    'odd counts pause (the subject screen goes black), even counts play; the count starts at 3,
    'so the first play (4) sets up trial 1, and a play in the ITI ends the ITI
    Private Sub pauseplaygo()
        blackout = blackout + 1
        If blackout Mod 2 <> 0 Then
            Rectangle1.Visibility = Visibility.Visible
            goback.Visibility = Visibility.Visible
            go.Margin = New Thickness(10, 0, 0, 0)
            go.OpacityMask = playbrush
            pausebrush2.Visibility = Visibility.Hidden
            pausebrush3.Visibility = Visibility.Hidden
            pausebrush4.Visibility = Visibility.Hidden
            pausebrush5.Visibility = Visibility.Hidden
            If ITIFlag = True Then
                ITIWatch.Stop()
                DataBox.Text = DataBox.Text + "      ITI pause"
            Else
                ResponseWatch.Stop()
                ResponseWatch.Reset()
                DataBox.Text = DataBox.Text + "      pause"
            End If
            ' Restarted so each pause is timed from its own start, including after the first two
            ' resumes, which log no time.
            Pausewatch.Restart()
        Else
            If SessionMode = "Open" And ITIFlag = False Then
                My.Computer.Audio.Play("Stimuli/TransitionBeep.Wav", AudioPlayMode.Background) 'Start beep
            End If
            Rectangle1.Visibility = Visibility.Hidden
            goback.Visibility = Visibility.Hidden
            go.OpacityMask = Me.FindResource("pausebrush1")
            go.Margin = New Thickness(0, 0, 0, 0)
            pausebrush2.Visibility = Visibility.Visible
            pausebrush3.Visibility = Visibility.Visible
            pausebrush4.Visibility = Visibility.Visible
            pausebrush5.Visibility = Visibility.Visible
            If blackout > 4 Then
                Dim PauseTime As Integer = Pausewatch.ElapsedMilliseconds
                DataBox.Text = DataBox.Text + " , " + CStr(PauseTime) + vbCrLf
                Pausewatch.Stop()
                Pausewatch.Reset()
            End If
            If ITIFlag = True Then
                ITItimer.Stop()
                ITIEND()
            Else
                If blackout = 4 Then setstimuli()
                NewTrialGo()
            End If
        End If
    End Sub

    'the subject grid's fifteen places, numbered 11 to 25 row by row, in the chosen background colour
    Private Sub setgrid()
        Dim p As Integer = 10
        For pr = 0 To 2
            For pc = 0 To 4
                p = p + 1
                Dim b As New Label With {.Content = p, .Foreground = Brushes.Transparent}
                b.Background = New BrushConverter().ConvertFromString(cb_Background.Text)
                Grid.SetRow(b, pr)
                Grid.SetColumn(b, pc)
                g.Children.Add(b)
            Next
        Next
    End Sub

    'the full path of the picture a tag names (the tag is 100 + the file's place in the folder);
    'an unused place ("NA") gets A's picture and stays hidden
    Private Function stimfile(tag As String) As String
        If tag = "NA" Then Return lblStimApath.Content
        Return tbStimPath.Text & "\" & stimarray(Val(tag) - 100)
    End Function

End Class
