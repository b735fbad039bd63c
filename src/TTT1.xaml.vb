#Region "Imports"

Imports System
Imports System.IO.Ports
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Media
Imports System.Windows.Shapes
Imports Phidget22
Imports Phidget22.Events
Imports System.Threading
Imports System.Windows.Threading
Imports System.Net
Imports System.Timers
Imports System.Threading.Timer
Imports Microsoft.Win32

#End Region 'Imports

Partial Public Class TTT1
    Inherits System.Windows.Controls.Page

#Region "Fields"

    ' task specific variables
    Dim mydate As Date = Now()
    Dim datestring As String
    Dim TimeString As String = DateTime.Now.ToShortTimeString
    Dim mytime As Date = Now()
    Dim mytimestring As String
    Dim turn As Integer = 0

    ''' <summary>
    ''' WithEvents is needed so the Handles clause on maintimer_tick can bind to Elapsed.
    ''' </summary>
    Friend WithEvents maintimer As New Timers.Timer

    Dim triallength As New Stopwatch
    Dim sonictime As Boolean = False
    ''' <summary>
    ''' An upper bound of 15 gives 16 slots, 0 to 15, matching the 16 rows of BackGrid1.
    ''' </summary>
    Dim x(15) As Shapes.Rectangle
    Dim y(15) As Shapes.Rectangle 'these are arrays of rectangles that will identify the visual pieces you will drag, two colors w/colored or blacked out ID
    Dim trial As Integer = 1
    Dim blackout As Integer = 1
    Dim ttrial As Integer = 0
    Dim blackrect As New Rectangle
    Dim turncounter As Integer = 2
    Dim orangturn As Boolean = True

    Dim RR1 As New Rectangle
    Dim RR2 As New Rectangle
    Dim RR3 As New Rectangle 'rectangles that have to be predefined, this is the array of orange pieces, r1, r2,r3, therefore 3 pieces possible to be removed to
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
    Dim ITIWatch As New Stopwatch
    ''' <summary>
    ''' Upper bounds are inclusive and no type is given, so this is a 101 by 101 array of Object.
    ''' </summary>
    Dim results(100, 100) 'temporary results storage screen and then saved in database, 100 allows for 100 trials basically there are 6 pieces of data being saved per trial
    Dim profilebrush As New ImageBrush

#End Region 'Fields

#Region "Methods"

    ''' <summary>
    ''' All six slot flags and gflag are cleared here, not just the slot this page set when it
    ''' loaded.
    ''' </summary>
    Private Sub window_unloading() Handles MyBase.Unloaded 'handles page unloaded event
        ' This stops timers
        maintimer.Stop()
        'Try to remove any possible running task from pocesstask array
        Application.Current.Properties("gflag") = False
        Application.Current.Properties("T1flag") = False
        Application.Current.Properties("T2flag") = False
        Application.Current.Properties("T3flag") = False
        Application.Current.Properties("T4flag") = False
        Application.Current.Properties("T5flag") = False
        Application.Current.Properties("T6flag") = False

    End Sub

    Private Sub Window_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        Application.Current.Properties("gflag") = True
        'indicate to the app which task slot is open
        Select CurrentQuePosition
            ' There is no Case Else, so a position outside 1 to 6 sets no slot flag.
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

        If SessionMode = "Set" Then
            lbltrialsetting.Content = My.Settings.TTT1_TrialNum
            lbltrials1.Content = My.Settings.TTT1_TrialNum
            NUDITI.Value = My.Settings.TTT1_ITI
        End If
        If SessionMode = "Open" Then
        End If
        TTTDataBox.Text = ""

        subject.DataContext = participantlist ' retrieve participant list from database and put into participantlist global var at top of app

        subject.Text = selectedparticipant 'set participant
        lblcompid.Content = Dns.GetHostName()

        ' BackGrid1 gets 2 columns by 16 rows. Odd rows get opacity 0.2 and even rows 0.1, which
        ' draws alternating stripes; only the opacity differs.
        For a As Integer = 0 To 1
            For b As Integer = 0 To 15
                Dim C As New Rectangle
                C.Stroke = Brushes.Transparent
                C.StrokeThickness = 2 'pieces at rest are colored with 0.1 alpha

                If b Mod 2 <> 0 Then
                    C.Fill = Brushes.Red
                    C.Opacity = 0.2
                Else
                    C.Fill = Brushes.Red
                    C.Opacity = 0.1

                End If
                BackGrid1.Children.Add(C)
                Grid.SetColumn(C, a)
                Grid.SetRow(C, b)

            Next
        Next
        'create a grid of rectangles to be added back into the grid
        '19 columns and 14 rows in Backgrid, counting begins at 0
        For a As Integer = 0 To 18
            For b As Integer = 0 To 13
                Dim C As New Rectangle
                C.Stroke = Brushes.Transparent
                C.StrokeThickness = 2 'pieces at rest are colored with 0.1 alpha

                If b Mod 2 <> 0 Then
                    C.Fill = Brushes.Beige
                    C.Opacity = 0.2
                Else
                    C.Fill = Brushes.Beige
                    C.Opacity = 0.1

                End If
                BackGrid.Children.Add(C)
                Grid.SetColumn(C, a)
                Grid.SetRow(C, b)
                ' These checks run after the stripe colours are set, so they override them. Row 0
                ' becomes black at 0.3, and rows 11 to 13 become beige at 0.2 with a 0.5 stroke.
                If b = 0 Then
                    C.Fill = Brushes.Black
                    C.Opacity = 0.3

                End If
                If b = 10 Then
                    'pauseplayarea
                End If
                If b = 11 Then
                    C.Fill = Brushes.Beige
                    C.Opacity = 0.2
                    C.StrokeThickness = 0.5
                    ' colors in bring orange pieces back
                End If
                If b = 12 Then
                    C.Fill = Brushes.Beige
                    C.Opacity = 0.2
                    C.StrokeThickness = 0.5
                    ' colors in bring orange pieces back
                End If
                If b = 13 Then
                    C.Fill = Brushes.Beige
                    C.Opacity = 0.2
                    C.StrokeThickness = 0.5
                    ' colors in bring orange pieces back
                End If

            Next
        Next


        ' blackrect covers columns 1 and 2 of WholeGrid.
        WholeGrid.Children.Add(blackrect)
        Grid.SetColumn(blackrect, 1)
        Grid.SetColumnSpan(blackrect, 2)
        datestring = Format(mydate, "MM/dd/yyyy")

        ' HH gives a 24-hour hour with a dash, for example 09-30 for half past nine in the
        ' morning.
        mytimestring = Format(mytime, "HH-mm")
        ' A VisualBrush paints the live content of its source, so miniview1 and MBPanel follow
        ' OrangScreen and MoveBoard as they change.
        miniview1.Background = New VisualBrush(OrangScreen)
        MBPanel.Fill = New VisualBrush(MoveBoard)
        pauseplay.Focus.Equals(True)
        ' get access to the trackerboard data every 10 ms
        maintimer.Start()
        ' Setting Interval on a running Timers.Timer restarts its countdown, so ticks come every
        ' 10 ms from here on rather than at the 100 ms default.
        maintimer.Interval = 10

        If SessionMode = "Set" Then pauseplaysub()
    End Sub

    ''' <summary>
    ''' Elapsed is raised on a thread-pool thread, so GameLoop is queued onto the page's dispatcher
    ''' before it touches any element. BeginInvoke does not wait, so if GameLoop runs longer than 10
    ''' ms, calls queue up behind each other.
    ''' </summary>
    Private Sub maintimer_tick(sender As Object, e As System.EventArgs) Handles maintimer.Elapsed
        'sets up the main timer for game looping interval used for keeping track of the correct answer so you can quantify movement, 
        ' controls when you begin tracking, you track the color at the rest location, if the color goes to black, then you know the object began moving
        'and you begin graphical output at that point, otherwise you have to track it until it gets to its destination and if it is colored then correct
        'this is all in tracker board routine and has to be timed as such so it does not miss movement detection below 100 ms

        Me.Dispatcher.BeginInvoke(New Action(AddressOf GameLoop))
    End Sub

#End Region 'Methods

End Class
