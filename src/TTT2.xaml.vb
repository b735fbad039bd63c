' Runs a game page that publishes its state through application-wide properties. On load it sets a
' general running flag plus one flag for its queue slot, and on unload it clears them all. Loading
' also applies stored trial and ITI settings in "Set" mode, shows the selected participant and
' host name, and builds translucent striped cells in the background grids. It then starts a 10 ms
' timer whose ticks arrive off the UI thread and are passed to the dispatcher to run GameLoop, and
' in "Set" mode it finishes by calling pauseplaysub.
Imports System.Timers
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Shapes

Partial Public Class TTT2
    Inherits System.Windows.Controls.Page


    ''' <summary>
    ''' mydate, TimeString, mytime and TimeString1 are captured when the page object is constructed,
    ''' not when it loads, so they keep that moment even if loading comes later.
    ''' </summary>
    Dim mydate As Date = Now()
    Dim datestring As String
    Dim TimeString As String = DateTime.Now.ToShortTimeString
    Dim mytime As Date = Now
    Dim turn As Integer = 0
    ''' <summary>
    ''' With System.Timers imported, this is a System.Timers.Timer, so Elapsed is raised on a
    ''' thread-pool thread rather than the UI thread.
    ''' </summary>
    Friend WithEvents maintimer As New Timer
    Friend WithEvents trialtimer As New Timer
    Private triallength As New Stopwatch

    Dim sonictime As Boolean = False
    ''' <summary>
    ''' VB array bounds are upper indexes, so x and y each hold 16 slots, 0 to 15.
    ''' </summary>
    Dim x(15) As Rectangle
    Dim y(15) As Rectangle
    Dim trial As Integer = 1
    Dim blackout As Integer = 1
    Dim ttrial As Integer = 0
    Dim blackrect As New Rectangle
    Dim mytimestring As String
    Dim turncounter As Integer = 2

    Dim orangturn As Boolean = True
    Dim RR1 As New Rectangle
    Dim RR2 As New Rectangle
    Dim RR3 As New Rectangle
    Dim CC1 As New Rectangle
    Dim CC2 As New Rectangle
    Dim CC3 As New Rectangle
    Dim DD1 As New Rectangle
    Dim DD2 As New Rectangle
    Dim ORR1 As New Rectangle
    Dim ORR2 As New Rectangle
    Dim ORR3 As New Rectangle
    Dim OCC1 As New Rectangle
    Dim OCC2 As New Rectangle
    Dim OCC3 As New Rectangle
    Dim ODD1 As New Rectangle
    Dim ODD2 As New Rectangle
    Dim RedRR1 As New Rectangle
    Dim RedRR2 As New Rectangle
    Dim RedRR3 As New Rectangle
    Dim RedCC1 As New Rectangle
    Dim RedCC2 As New Rectangle
    Dim RedCC3 As New Rectangle
    Dim RedDD1 As New Rectangle
    Dim RedDD2 As New Rectangle
    Dim RedORR1 As New Rectangle
    Dim RedORR2 As New Rectangle
    Dim RedORR3 As New Rectangle
    Dim RedOCC1 As New Rectangle
    Dim RedOCC2 As New Rectangle
    Dim RedOCC3 As New Rectangle
    Dim RedODD1 As New Rectangle
    Dim RedODD2 As New Rectangle
    Dim ITIWatch As New System.Diagnostics.Stopwatch
    Dim profilebrush As New ImageBrush

    Dim TimeString1 As String = DateTime.Now.ToShortTimeString
    ''' <summary>
    ''' Upper bounds of 100 give a 101 by 101 table.
    ''' </summary>
    Dim results(100, 100) As Object


    ''' <summary>
    ''' Stops the tick loop and resets every flag that Window_Loaded may have set, so other code
    ''' reading Application.Current.Properties sees no game active.
    ''' </summary>
    Private Sub window_unloading() Handles Me.Unloaded
        maintimer.Stop()

        Application.Current.Properties("gflag") = False
        Application.Current.Properties("T1flag") = False
        Application.Current.Properties("T2flag") = False
        Application.Current.Properties("T3flag") = False
        Application.Current.Properties("T4flag") = False
        Application.Current.Properties("T5flag") = False
        Application.Current.Properties("T6flag") = False


    End Sub
    Private Sub Window_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded

        Application.Current.Properties("gflag") = True
        ' A CurrentQuePosition outside 1 to 6 raises no slot flag, yet gflag stays True.
        Select Case CurrentQuePosition
            Case 1
                Application.Current.Properties("T1flag") = True
            Case 2
                Application.Current.Properties("T2flag") = True
            Case 3
                Application.Current.Properties("T3flag") = True
            Case 4
                Application.Current.Properties("T4flag") = True
            Case 5
                Application.Current.Properties("T5flag") = True
            Case 6
                Application.Current.Properties("T6flag") = True
        End Select

        ' Trial count and ITI come from saved settings only in "Set" mode; in other modes the
        ' controls keep their designer values.
        If SessionMode = "Set" Then
            lbltrialsetting.Content = My.Settings.TTT2_TrialNum
            lbltrials1.Content = My.Settings.TTT2_TrialNum
            NUDITI.Value = My.Settings.TTT2_ITI
        End If

        If SessionMode = "Open" Then

        End If

        TTTDataBox.Text = ""

        subject.DataContext = participantlist
        subject.Text = selectedparticipant
        lblcompid.Content = Net.Dns.GetHostName()

        ' Fills BackGrid1 with 2 columns by 15 rows of red cells. r Mod 2 is converted to Boolean,
        ' so any nonzero value counts as True: r = 3 gives 1 and opacity 0.2, while r = 4 gives 0
        ' and opacity 0.1, producing alternating stripes.
        For c As Integer = 0 To 1
            For r As Integer = 0 To 14
                Dim myrect As New Rectangle
                myrect.Stroke = Brushes.Transparent
                myrect.StrokeThickness = 2
                If r Mod 2 Then
                    myrect.Fill = Brushes.Red
                    myrect.Opacity = 0.2
                Else
                    myrect.Fill = Brushes.Red
                    myrect.Opacity = 0.1
                End If
                BackGrid1.Children.Add(myrect)
                Grid.SetColumn(myrect, c)
                Grid.SetRow(myrect, r)
            Next
        Next

        For c As Integer = 0 To 1
            For r As Integer = 0 To 15
                Dim myrect As New Rectangle
                myrect.Stroke = Brushes.Transparent
                myrect.StrokeThickness = 2
                If r Mod 2 Then
                    myrect.Fill = Brushes.Red
                    myrect.Opacity = 0.2
                Else
                    myrect.Fill = Brushes.Red
                    myrect.Opacity = 0.1
                End If
                Grid.SetColumn(myrect, c)
                Grid.SetRow(myrect, r)
            Next
        Next


        'create the gridlines for backgrid
        For c As Integer = 0 To 18
            ' Builds 19 columns by 14 rows of beige stripes in BackGrid. The later checks override
            ' the stripe colour: row 0 becomes a darker black band at 0.3 opacity, and rows 11 to
            ' 13 are forced to opacity 0.2 whatever their parity.
            For r As Integer = 0 To 13
                Dim myrect As New Rectangle
                myrect.Stroke = Brushes.Transparent
                myrect.StrokeThickness = 2
                If r Mod 2 Then
                    myrect.Fill = Brushes.Beige
                    myrect.Opacity = 0.2
                Else
                    myrect.Fill = Brushes.Beige
                    myrect.Opacity = 0.1
                End If
                BackGrid.Children.Add(myrect)
                Grid.SetColumn(myrect, c)
                Grid.SetRow(myrect, r)
                If r = 0 Then
                    myrect.Fill = Brushes.Black
                    myrect.Opacity = 0.3
                End If

                If r = 10 Then
                End If

                If r = 11 Then
                    myrect.Fill = Brushes.Beige
                    myrect.Opacity = 0.2
                    myrect.StrokeThickness = 0.5
                End If

                If r = 12 Then
                    myrect.Fill = Brushes.Beige
                    myrect.Opacity = 0.2
                    myrect.StrokeThickness = 0.5
                End If
                If r = 13 Then
                    myrect.Fill = Brushes.Beige
                    myrect.Opacity = 0.2
                    myrect.StrokeThickness = 0.5
                End If
            Next
        Next

        ' blackrect sits in column 1 of WholeGrid and spans two columns, covering columns 1 and 2.
        WholeGrid.Children.Add(blackrect)
        Grid.SetColumn(blackrect, 1)
        Grid.SetColumnSpan(blackrect, 2)

        datestring = Format(mydate, "MM/dd/yyyy")
        ' The "HH-mm" pattern gives a 24-hour time with a hyphen, so 14:05 becomes "14-05".
        mytimestring = Format(mytime, "HH-mm")

        ' A VisualBrush paints a live image of its source, so miniview1 and MBPanel keep mirroring
        ' OrangScreen and MoveBoard as those elements change.
        miniview1.Background = New VisualBrush(OrangScreen)
        MBPanel.Fill = New VisualBrush(MoveBoard)

        pauseplay.Focus.Equals(True)
        setprofile()

        maintimer.Start()
        ' Sets a 10 ms interval, so Elapsed fires roughly 100 times per second.
        maintimer.Interval = 10

        If SessionMode = "Set" Then
            pauseplaysub()
        End If

    End Sub


    Private Sub maintimer_tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles maintimer.Elapsed

        ' BeginInvoke queues GameLoop on the UI thread and returns without waiting, so GameLoop
        ' can safely touch page controls while the timer thread moves on.
        Me.Dispatcher.BeginInvoke(New Action(AddressOf GameLoop))

    End Sub

End Class
