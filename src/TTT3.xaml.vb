' Runs a WPF game page whose setup happens in the Loaded handler and whose play is driven by a
' repeating timer. On load it raises application-wide flags in Application.Current.Properties,
' copies trial settings into the UI when SessionMode is "Set", draws striped background grids,
' binds mirror views through VisualBrush, and starts maintimer. Each Elapsed event of maintimer is
' marshalled onto the UI dispatcher to run GameLoop, so GameLoop runs on the UI thread rather than
' the timer's thread-pool thread. Unloading stops the timer and clears every flag the load could
' have set.
Imports System
Imports System.Data.SqlClient
Imports System.DateTime
Imports System.IO.StringReader
Imports System.Threading
Imports System.Timers
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Shapes
Imports System.Windows.Threading

Partial Public Class TTT3
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' mydate, TimeString and mytime are taken when the page object is constructed, not when it
    ''' loads; Window_Loaded later formats mydate and mytime into datestring and mytimestring.
    ''' </summary>
    Dim mydate As Date = Now
    Dim TimeString As String = DateTime.Now.ToShortTimeString
    Dim mytime As Date = Now
    Dim turn As Integer = 0
    ''' <summary>
    ''' WithEvents lets maintimer_tick attach through its Handles clause; the timer is started in
    ''' Window_Loaded and stopped in window_unloading.
    ''' </summary>
    Friend WithEvents maintimer As New System.Timers.Timer         'The Event that will run and help run the game.
    Dim triallength As New Stopwatch
    Dim sonictime As Boolean = False

    ''' <summary>
    ''' VB array bounds are inclusive, so x and y each have 16 slots, indices 0 through 15.
    ''' </summary>
    Dim x(15) As Rectangle
    Dim y(15) As Rectangle
    Dim trial As Integer = 1
    Dim blackout As Integer = 1
    Dim ttrial As Integer = 0
    Dim blackrect As New Rectangle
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

    Dim ITIWatch As New Stopwatch

    Dim profilebrush As System.Windows.Media.ImageBrush = New System.Windows.Media.ImageBrush
    Dim TimeString1 As String = DateTime.Now.ToShortTimeString
    ''' <summary>
    ''' Upper bounds are inclusive, giving 101 by 101 Object cells.
    ''' </summary>
    Dim results(100, 100) As Object
    Dim datestring As String
    Dim mytimestring As String
    Dim PBSetarrayshuffle(), PDSetarrayshuffle() As String
    Dim remainders As String
    Dim remainders1() As String
    Dim remaindersF As String
    Dim remaindersG As String
    Dim count, count2, count3 As Integer
    Dim rtn, rtn2, rtn3 As String
    Dim counter As Integer
    Dim Row2 As ImageBrush
    Dim Row3 As ImageBrush
    Dim Column1 As ImageBrush
    Dim Column2 As ImageBrush
    Dim Column3 As ImageBrush
    Dim Diagonal1 As ImageBrush
    Dim Diagonal2 As ImageBrush
    Dim ITI As Integer
    Dim CRITIticks As Integer
    Dim varwin As String
    Dim datestring1 As String
    Dim mytimestring1 As String

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub window_unloading() Handles Me.Unloaded
        ' Stops new Elapsed events so no further GameLoop calls are queued for this page.
        maintimer.Stop()
        Application.Current.Properties("gflag") = False
        ' All six T flags are cleared, not just the one Window_Loaded set, so the result does not
        ' depend on CurrentQuePosition at unload time.
        Application.Current.Properties("T1flag") = False
        Application.Current.Properties("T2flag") = False
        Application.Current.Properties("T3flag") = False
        Application.Current.Properties("T4flag") = False
        Application.Current.Properties("T5flag") = False
        Application.Current.Properties("T6flag") = False
    End Sub

    Private Sub Window_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        ' gflag signals through the shared application properties that this page is active;
        ' window_unloading sets it back to False.
        Application.Current.Properties("gflag") = True
        ' Only positions 1 through 6 map to a flag; any other CurrentQuePosition raises gflag but
        ' no T flag.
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
        ' Both labels show the TTT3 trial setting.
        If SessionMode = "Set" Then

            lbltrialsetting.Content = My.Settings.TTT3_TrialNum
            lbltrials1.Content = My.Settings.TTT3_TrialNum
            ' CDbl converts the stored ITI setting to a Double for NUDITI.Value.
            NUDITI.Value = CDbl(My.Settings.TTT3_ITI)
        End If
        If SessionMode = "Open" Then

        End If
        Rectangle1.Visibility = Windows.Visibility.Visible

        TTTDataBox.Text = ""

        'datacontext

        subject.DataContext = participantlist
        subject.Text = selectedparticipant
        lblcompid.Content = System.Net.Dns.GetHostName()

        ' Fills BackGrid1 with 2 columns by 15 rows of red cells: odd rows get opacity 0.2 and
        ' even rows 0.1, giving stripes, then row 0 is overridden to a black header at 0.3.
        For c = 0 To 1

            For r = 0 To 14

                Dim blackrect As New Rectangle
                blackrect.Stroke = Brushes.Transparent
                blackrect.StrokeThickness = 2
                If r Mod 2 <> 0 Then
                    blackrect.Fill = Brushes.Red
                    blackrect.Opacity = 0.2
                Else
                    blackrect.Fill = Brushes.Red
                    blackrect.Opacity = 0.1
                End If
                BackGrid1.Children.Add(blackrect)
                Grid.SetColumn(blackrect, c)
                Grid.SetRow(blackrect, r)
                If r = 0 Then
                    blackrect.Fill = Brushes.Black
                    blackrect.Opacity = 0.3

                End If
            Next

        Next

        For c = 0 To 1
            For r = 0 To 4
                Dim blackrect As New Rectangle
                blackrect.Stroke = Brushes.Transparent

                blackrect.StrokeThickness = 2
                If r Mod 2 <> 0 Then

                    blackrect.Fill = Brushes.LightGreen

                    blackrect.Opacity = 0.2
                Else
                    blackrect.Fill = Brushes.LightGreen
                    blackrect.Opacity = 0.1
                End If
                Grid.SetColumn(blackrect, c)
                Grid.SetRow(blackrect, r)
                If r = 0 Then
                    blackrect.Fill = Brushes.Black
                    blackrect.Opacity = 0.3
                End If
            Next
        Next


        ' Fills BackGrid with 19 columns by 14 rows of beige stripes, row 0 again a black header.
        ' Rows 11 to 13 are all set to opacity 0.2, so row 12, even and otherwise 0.1, matches its
        ' neighbours; for example cell (column 5, row 12) ends with opacity 0.2 and stroke
        ' thickness 0.5.
        For XYp = 0 To 18
            For XYa = 0 To 13
                Dim blackrect As New Rectangle
                blackrect.Stroke = Brushes.Transparent
                blackrect.StrokeThickness = 2
                If XYa Mod 2 <> 0 Then
                    blackrect.Fill = Brushes.Beige
                    blackrect.Opacity = 0.2
                Else
                    blackrect.Fill = Brushes.Beige
                    blackrect.Opacity = 0.1
                End If
                BackGrid.Children.Add(blackrect)
                Grid.SetColumn(blackrect, XYp)
                Grid.SetRow(blackrect, XYa)
                If XYa = 0 Then
                    blackrect.Fill = Brushes.Black
                    blackrect.Opacity = 0.3

                End If
                If XYa = 10 Then
                End If
                If XYa = 11 Then
                    blackrect.Fill = Brushes.Beige
                    blackrect.Opacity = 0.2
                    blackrect.StrokeThickness = 0.5
                End If
                If XYa = 12 Then
                    blackrect.Fill = Brushes.Beige
                    blackrect.Opacity = 0.2
                    blackrect.StrokeThickness = 0.5
                End If
                If XYa = 13 Then
                    blackrect.Fill = Brushes.Beige
                    blackrect.Opacity = 0.2
                    blackrect.StrokeThickness = 0.5
                End If
            Next
        Next

        ' The loops declare their own local blackrect, so this adds the class field, not any loop
        ' cell, spanning WholeGrid columns 1 and 2.
        WholeGrid.Children.Add(blackrect)
        Grid.SetColumn(blackrect, 1)
        Grid.SetColumnSpan(blackrect, 2)

        ' With mytime at 14:05, mytimestring becomes "14-05"; the 24-hour format uses a hyphen
        ' instead of a colon.
        datestring = Format(mydate, "MM/dd/yyyy")
        mytimestring = Format(mytime, "HH-mm")
        ' VisualBrush renders OrangScreen live, so miniview1 keeps mirroring it as it changes;
        ' MBPanel does the same for MoveBoard.
        miniview1.Background = New VisualBrush(OrangScreen)
        pauseplay.Focus.Equals(True)
        MBPanel.Fill = New VisualBrush(MoveBoard)

        maintimer.Start()
        ' Interval is in milliseconds, so Elapsed is raised about every 10 ms; setting it on a
        ' running timer resets its count.
        maintimer.Interval = 10
        ' In "Set" mode pauseplaysub is called only after setup is done and the timer is running.
        If SessionMode = "Set" Then
            pauseplaysub()
        End If
    End Sub

    Private Sub maintimer_tick( _
        sender As Object, _
        e As System.EventArgs _
        ) Handles maintimer.Elapsed
        ' Elapsed is raised on a thread-pool thread, where UI elements cannot be touched;
        ' BeginInvoke queues GameLoop on the page's dispatcher without blocking, and the queued
        ' calls run one at a time on the UI thread even if Elapsed events overlap.
        Dim del As New Action(AddressOf GameLoop)
        Me.Dispatcher.BeginInvoke(del, New Object() {})
    End Sub

End Class
