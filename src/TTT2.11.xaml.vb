Imports Phidget22
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Threading

Partial Public Class TTT2
    Inherits Page

    Private Async Function Delay() As Task
        Await Task.Delay(100)
    End Function

    Public Async Sub TrialFinish()
        ' Trial has ended
        trialtimer.Stop()
        triallength.Stop()

        If varwin = "Ywon" Then
            ' Errors from setting Pelletgo are ignored so the trial still finishes.
            Try
                My.Settings.Pelletgo = True
            Catch ex As Exception
            End Try

        End If

        If varwin = "compwon" Then
            My.Settings.buzzgo = True
        End If

        sonictime = True
        varwin = ""
        appearbrushes()
        ttrial = ttrial + 1


        ' Seven 100 ms waits hold the board for about 700 ms before flashing.
        Await Delay()
        Await Delay()
        Await Delay()
        Await Delay()
        Await Delay()
        Await Delay()
        Await Delay()
        ' The board toggles every 100 ms, six hide-show pairs, ending hidden.
        dissapearbrushes()
        Await Delay()
        appearbrushes()
        Await Delay()
        dissapearbrushes()
        Await Delay()
        appearbrushes()
        Await Delay()
        dissapearbrushes()
        Await Delay()
        appearbrushes()
        Await Delay()
        dissapearbrushes()
        Await Delay()
        appearbrushes()
        Await Delay()
        dissapearbrushes()
        Await Delay()
        appearbrushes()
        Await Delay()
        dissapearbrushes()
        Await Delay()
        appearbrushes()
        Await Delay()
        dissapearbrushes()

        counter = 0
        recorddata()
        resetlabelboard()
        Await Delay()
        Await Delay()
        Await Delay()


        For i = 1 To 15
            grid2.Children.Remove(y(i))
        Next
        dissapearbrushes()

        BackRect1.Fill = Brushes.Transparent
        System.Windows.Forms.Cursor.Position = New System.Drawing.Point(500, 500)

        NoTouchRect.Visibility = Visibility.Hidden
        varwin = ""
        sonictime = False

        ' ITIGo is not awaited, so ITIWatch starts as soon as ITIGo begins its wait, and ITIGo
        ' stops and resets it once the pause ends.
        ITIGo()
        ITIWatch.Start()
    End Sub


    Private Async Function ITIDelay() As Task
        ' NUDITI gives the pause in milliseconds, rounded to a whole number by CInt.
        Await Task.Delay(CInt(NUDITI.Value))
    End Function

    Public Async Sub ITIGo()
        Await ITIDelay()


        ITIWatch.Stop()
        ITIWatch.Reset()

        ' Trial is over. Move to next trial
        If lbltrialnum.Content = lbltrials1.Content Then
            ' On the last trial, any other SessionMode starts no further trial.
            If SessionMode = "Set" Then
                NavigationService.Navigate(New Uri("TransitionPage.xaml", UriKind.Relative))
            End If
        Else
            trial = trial + 1
            setstim()
        End If

    End Sub

End Class
