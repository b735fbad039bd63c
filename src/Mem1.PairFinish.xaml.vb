Imports System.Data.OleDb

Partial Public Class Mem1
    Inherits System.Windows.Controls.Page

#Region "Forced Correction Loop"
    Private Async Function Delay() As Task
        Await Task.Delay(300)
    End Function

    ' Async void is generally discouraged - but not in this case where it is being used to manage timing
    Public Async Sub PairFinish()
        ' Cleared before the pause so RunITI records this trial.
        forcecorrectflag = False
        Await Delay()
        DataBox.ScrollToEnd()

        ' The label holds the card count, and a trial is complete once MatchNum equals half of it.
        ' For example, "6" needs 3 matches. Other label values never start the ITI.
        Select Case lblCardNum.Content
            ' Look at each option and make sure that you've achieved the right match number to progress to the next trial
            ' Then reset the match number because you've moved on to the next trial
            Case "2"

                If MatchNum = 1 Then

                    RunITI()
                    ITIWatch.Start()
                    MatchNum = 0
                End If

            Case "4"

                If MatchNum = 2 Then

                    RunITI()
                    ITIWatch.Start()
                    MatchNum = 0
                End If

            Case "6"

                If MatchNum = 3 Then

                    RunITI()
                    ITIWatch.Start()
                    MatchNum = 0
                End If

            Case "8"
                If MatchNum = 4 Then

                    RunITI()
                    ITIWatch.Start()
                    MatchNum = 0
                End If

        End Select



    End Sub

    Private Async Function DelayITI() As Task
        ' Task.Delay takes milliseconds. CInt rounds fractional values.
        Await Task.Delay(CInt(NUDITI.Value.Value))
    End Function

    Public Async Sub RunITI()

        ResponseWatch.Stop()
        ResponseWatch.Reset()

        ITIRect.Visibility = Visibility.Visible
        FlipCount = 0
        If forcecorrectflag = False Then
            RecordData()
        End If

        Await DelayITI()

        If SessionMode = "Set" Then

            ' When the trial count reaches the setting, the session leaves without building a grid
            ' or incrementing trial.
            If trial = lbltrialsetting.Content Then
                'End the run in the next trial.
                ITIWatch.Stop()
                ITIWatch.Reset()
                NavigationService.Navigate(New Uri("TransitionPage.xaml", UriKind.Relative))
            Else
                ' The new grid is built while ITIRect still covers the screen. The cover is hidden
                ' only after the Delay1 waits.
                SetGrid()

                ITIWatch.Stop()
                ITIWatch.Reset()

                Await Delay1()
                Await Delay1()
                Await Delay1()

                trial = trial + 1

                ITIRect.Visibility = Visibility.Hidden
                ' Response timing restarts only once the grid is visible, so ITI time is excluded.
                ResponseWatch.Start()
            End If


        Else
            SetGrid()

            ITIWatch.Stop()
            ITIWatch.Reset()

            Await Delay1()
            Await Delay1()
            Await Delay1()

            trial = trial + 1

            ITIRect.Visibility = Visibility.Hidden
            ResponseWatch.Start()

        End If


    End Sub

#End Region

End Class
