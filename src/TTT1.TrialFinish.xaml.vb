' Ends a trial and starts the inter-trial interval. TrialFinish counts the trial, stops
' triallength and flashes the brushes on and off in 100 ms steps. It then records data, resets the
' label board and clears the trial's elements from the page. Finally it hands control to ITIGo,
' which waits the set interval and then either starts the next trial or leaves for the transition
' page.
Imports System.Windows.Threading
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Windows.Media

Imports System.Math
Imports MahApps.Metro.Controls
Imports MahApps.Metro.Controls.Dialogs
Imports System.Threading.Tasks

Partial Public Class TTT1
    Inherits System.Windows.Controls.Page


    ''' <summary>
    ''' Each await yields for 100 ms without blocking the UI thread, so the flash timing is built
    ''' from these steps.
    ''' </summary>
    Private Async Function Delay() As Task
        Await Task.Delay(100)
    End Function

    Async Sub TrialFinish()
        sonictime = True
        varwin = ""
        appearbrushes()

        ttrial = ttrial + 1



        My.Settings.Pelletgo = True
        triallength.Stop()

        ' Seven awaits keep the brushes shown for 700 ms; the toggles that follow alternate at 100
        ' ms and end hidden.
        Await Delay()
        Await Delay()
        Await Delay()
        Await Delay()
        Await Delay()
        Await Delay()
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


        ' Removes y(1) through y(15) from g2.
        For i = 1 To 15
            Me.g2.Children.Remove(y(i))
        Next
        dissapearbrushes()
        Me.BackRect1.Fill = System.Windows.Media.Brushes.Transparent
        System.Windows.Forms.Cursor.Position = New System.Drawing.Point(500, 500)
        NoTouchRect.Visibility = Windows.Visibility.Hidden
        varwin = ""
        sonictime = False
        ' ITIGo returns at its first await, so ITIWatch starts before ITIGo later stops and resets
        ' it, timing the interval.
        ITIGo()
        ITIWatch.Start()


    End Sub

    Private Async Function ITIDelay() As Task
        ' CInt rounds the NUDITI value to whole milliseconds.
        Await Task.Delay(CInt(NUDITI.Value.Value))
    End Function
    Async Sub ITIGo()

        Await ITIDelay()

        ITIWatch.Stop()

        ITIWatch.Reset()

        ' When the labels match but SessionMode is not "Set", no next trial is started.
        If lbltrialnum.Content = lbltrials1.Content Then
        If SessionMode = "Set" Then
        Me.NavigationService.Navigate(New Uri("TransitionPage.xaml", UriKind.Relative))
        End If


        Else
            trial = trial + 1
            setstim()
        End If

    End Sub




End Class
