Imports System
Imports System.IO.Ports
Imports System.Threading.Tasks
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Partial Public Class TTT3
    Inherits Page

    Private Async Function Delay() As Task

        Await Task.Delay(100)

    End Function

    Public Async Sub TrialFinish()

        triallength.Stop()
        If varwin = "Ywon" Then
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
        ' ttrial is raised here, before recorddata runs below.
        ttrial = ttrial + 1

        ' Seven 100 ms delays hold the outcome on screen for about 700 ms before the flashing
        ' starts.
        Await Delay()

        Await Delay()

        Await Delay()

        Await Delay()

        Await Delay()

        Await Delay()

        Await Delay()

        ' Five hide/show cycles of 100 ms each; the stimuli end hidden.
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
        resetlabelboard() 'RESETS LABELBOARD MATRIX
        Await Delay()

        Await Delay()

        For i = 1 To 15 Step 1
            Me.grid2.Children.Remove(y(i))
        Next
        dissapearbrushes()
        BackRect1.Fill = Brushes.Transparent
        System.Windows.Forms.Cursor.Position = New System.Drawing.Point(500, 500)
        NoTouchRect.Visibility = Visibility.Hidden
        varwin = ""
        sonictime = False

        ITIGo()
        ' ITIGo is not awaited, so the watch starts as its pause begins; ITIGo stops and resets it
        ' after NUDITI.Value ms.
        ITIWatch.Start()


    End Sub

    Private Async Function ITIDelay() As Task

        ' NUDITI.Value is the pause between trials, in milliseconds.
        Await Task.Delay(NUDITI.Value)

    End Function

    Public Async Sub ITIGo()

        Await ITIDelay()

        ITIWatch.Stop()
        ITIWatch.Reset()

        If lbltrialnum.Content = lbltrials1.Content Then
            If SessionMode = "Set" Then
                Me.NavigationService.Navigate(New Uri("TransitionPage.xaml", UriKind.Relative))
            End If
        Else
            trial = trial + 1
            setstim() 'CHANGE NUEROINDICES AND SOUNDS ETC.
        End If

    End Sub


End Class
