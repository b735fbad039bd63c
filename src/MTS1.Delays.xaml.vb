' Runs the timed phases of a trial on the MTS1 page. After the sample delay the match and
' distractor rectangles appear and a response timeout starts. The trial then ends, its data is
' recorded and scored, and after the inter-trial interval the next trial is set up or the session
' ends. Each phase awaits Task.Delay for the value of a numeric control. Each phase reads and
' changes the shared trial and RectState fields, where 4 means a response is awaited and 6 means
' time ran out.
Imports MahApps.Metro.Controls.Dialogs
Imports System.Data.SqlClient
Imports System.Windows.Threading
Imports System.Math
Imports Phidget22

Partial Public Class MTS1
    Inherits System.Windows.Controls.Page

#Region "Delay Functions"
    Private Async Function DelayMTS() As Task
        Await Task.Delay(NUDDelay.Value)
    End Function

    ''' <summary>
    ''' Callers do not wait on this async Sub; everything below runs once the sample delay has
    ''' passed.
    ''' </summary>
    Public Async Sub RunDelay()
        Await DelayMTS()
        'code to be run after the delay goes here
        DelayWatch.Stop()
        DelayWatch.Reset()

        RectMatch.Visibility = Windows.Visibility.Visible
        RectDistract.Visibility = Windows.Visibility.Visible


        ring1.EndAngle = 360.0
        ' RectState must be 4 before RunTimeout starts, because RunTimeout tests it after its own
        ' wait.
        RectState = 4
        ResponseWatch.Start()
        TimeoutWatch.Start()
        RunTimeout()
    End Sub

    Private Async Function DelayTimeout() As Task
        Await Task.Delay(NUDTimeout.Value)
    End Function

    Public Async Sub RunTimeout()
        ' The trial number is captured before the wait, so a timeout left over from an earlier
        ' trial can be recognised and dropped afterwards.
        Dim timeouttrial As Integer = trial
        Await DelayTimeout()
        ' A choice made in time (RectState 5) or a later trial leaves this timeout spent.
        If RectState <> 4 Or timeouttrial <> trial Then Exit Sub
        TimeoutWatch.Stop()
        TimeoutWatch.Reset()
        ring2.EndAngle = 360.0
        ' TrialFinish runs only until its first Await, so recording happens now and RectState
        ' becomes 6 before the scoring 100 ms later.
        TrialFinish()
        RectState = 6
    End Sub

    Private Async Function Delay1() As Task
        Await Task.Delay(100)
    End Function

    Public Async Sub TrialFinish()
        QueCurrentTrial = trial
        ' A forced-correct trial is neither recorded nor added to DataBox.
        If forcecorrectflag = False Then
            RecordData()
            ' Appends the 27 fields, 0 to 26, of this trial as one comma-separated line with a
            ' trailing comma.
            DataBox.Text = DataBox.Text & tdata(trial, 0) & "," & tdata(trial, 1) & "," & tdata(trial, 2) & "," & tdata(trial, 3) & "," & tdata(trial, 4) & "," & tdata(trial, 5) & "," & tdata(trial, 6) & "," & tdata(trial, 7) & "," & tdata(trial, 8) & "," & tdata(trial, 9) & "," & tdata(trial, 10) & "," & tdata(trial, 11) & "," & tdata(trial, 12) & "," & tdata(trial, 13) & "," & tdata(trial, 14) & "," & tdata(trial, 15) & "," & tdata(trial, 16) & "," & tdata(trial, 17) & "," & tdata(trial, 18) & "," & tdata(trial, 19) & "," & tdata(trial, 20) & "," & tdata(trial, 21) & "," & tdata(trial, 22) & "," & tdata(trial, 23) & "," & tdata(trial, 24) & "," & tdata(trial, 25) & "," & tdata(trial, 26) & "," & vbNewLine
        End If

        Dim perform As Integer

        Await Delay1()

        forcecorrectflag = False
        DataBox.ScrollToEnd()

        If correctflag = True Then
            My.Settings.Pelletgo = True
            correctnum += 1
        End If

        If correctnum >= 1 Then
            ' The quotient is stored in an Integer, so 2 correct of 3 trials gives 66.67, which
            ' becomes 67.
            perform = correctnum / trial * 100
            lbl_LVperform.Content = Math.Round(perform, 2, MidpointRounding.AwayFromZero) & " %"
        End If
        lbl_LVcorrectnum.Content = correctnum
        lbl_LVtrial1.Content = trial

        ITIWatch.Start()

        'check stop condition
        RunITI()

    End Sub
#End Region

#Region "ITI"
    Private Async Function DelayITI() As Task
        Await Task.Delay(NUDITI.Value)
    End Function

    Public Async Sub RunITI()
        Await DelayITI()
        ITIWatch.Stop()
        ITIWatch.Reset()
        ring3.EndAngle = 0.0
        ring2.EndAngle = 0.0
        Rect_LVDistractorChoice.Visibility = Windows.Visibility.Hidden
        Rect_LVMatchChoice.Visibility = Windows.Visibility.Hidden
        Rect_LVcheck.Visibility = Windows.Visibility.Hidden
        Rect_LVx.Visibility = Windows.Visibility.Hidden
        SetLV = True
        'When Session End
        If lbltrialnum.Content = lbltrials1.Content Then   'When session end
            If SessionMode = "Set" Then
                NavigationService.Navigate(New Uri("TransitionPage.xaml", UriKind.Relative))
                'dont RecordData() here as it repeats
            End If

        Else
            ' The next trial's stimuli are built only after the trial counter has moved on.
            trial += 1
            setstimuli()

            lblRT.Content = ""   'clear prev trial RT

        End If
    End Sub
#End Region

End Class
