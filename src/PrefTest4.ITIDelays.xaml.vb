' Runs the pause between trials: each RunITI routine awaits a delay, then calls ITIEND, which
' stops the interval timer and either ends the session after one second or starts the next trial.
Imports System.Threading.Tasks

Partial Public Class PrefTest4
    Inherits System.Windows.Controls.Page

    Public Async Sub RunITIFC()
        Await DelayFC()
        ITIEND()
    End Sub

    ''' <summary>
    ''' Waits NUDITIA's value in milliseconds, rounded by CInt; DelayB to DelayD each read their own
    ''' control.
    ''' </summary>
    Private Async Function DelayA() As Task
        Await Task.Delay(CInt(NUDITIA.Value))
    End Function

    Public Async Sub RunITIA()
        Await DelayA()
        ITIEND()
    End Sub

    Private Async Function DelayB() As Task
        Await Task.Delay(CInt(NUDITIB.Value))
    End Function

    Public Async Sub RunITIB()
        Await DelayB()
        ITIEND()
    End Sub

    Private Async Function DelayC() As Task
        Await Task.Delay(CInt(NUDITIC.Value))
    End Function

    Public Async Sub RunITIC()
        Await DelayC()
        ITIEND()
    End Sub

    Private Async Function DelayD() As Task
        Await Task.Delay(CInt(NUDITID.Value))
    End Function

    Public Async Sub RunITID()
        Await DelayD()
        ITIEND()
    End Sub

    Private Async Function DelayEND() As Task
        Await Task.Delay(1000)
    End Function

    Public Async Sub ITIEND()
        ITIWatch.Stop()
        ITIWatch.Reset()
        ITIFlag = False

        ring3.EndAngle = 0
        SetLV = True

        ' Matching labels, such as both showing 20, mean the last trial is done.
        If lbltrialnum.Content = lbltrials1.Content Then

            Await DelayEND()

            If SessionMode = "Set" Then
                NavigationService.Navigate(New Uri("TransitionPage.xaml", UriKind.Relative))
            End If

        Else
            ' Otherwise the counter is incremented first, then the next trial's stimuli are set
            ' and it is started.
            trial = trial + 1
            setstimuli()
            NewTrialGo()
            lblRT.Content = ""


        End If

    End Sub

End Class
