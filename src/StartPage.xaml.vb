' A WPF start page. On load it sets the BlueLight setting, copies selectedparticipant into
' ModulePublics.QueSubject and shows ApeScreen live inside miniview1. Clicking pauseplay hides
' Rectangle1, plays a blip, resets both triangle rotations and starts starttimer; each Elapsed
' event repeats that blip and animation on the UI thread. Hovering over Dot or clicking HomeKey
' stops the timer and navigates away.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports System.Windows.Shapes
Imports System.Windows.Threading
Imports System.Timers

Public Class StartPage
    Dim Pel As New DIO
    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread, not on the UI thread.
    ''' </summary>
    Friend WithEvents starttimer As New System.Timers.Timer
    Dim tick As Integer
    Dim E2 As New Ellipse

    ''' <summary>
    ''' Loaded sets BlueLight to True, so the setting is True only while this page is loaded.
    ''' </summary>
    Private Sub window_unloading() Handles Me.Unloaded
        My.Settings.BlueLight = False
    End Sub

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        My.Settings.BlueLight = True

        ModulePublics.QueSubject = selectedparticipant


        Initialize()
        Rectangle1.Visibility = Visibility.Visible

    End Sub


    Private Sub Initialize()
        ' A VisualBrush paints a live copy of ApeScreen, so miniview1 follows its changes.
        miniview1.Fill = New Windows.Media.VisualBrush(ApeScreen)
    End Sub


    Private Sub starttimertimer_tick(sender As Object, e As EventArgs) Handles starttimer.Elapsed
        ' BeginInvoke queues startloop on the UI thread, because WPF elements can only be touched
        ' there.
        Dispatcher.BeginInvoke(New Action(AddressOf startloop))
    End Sub


    Private Sub startloop()

      
        tick += 1

        ' Fresh zero-angle transforms put goz and gobackz back at 0 degrees before the rotation
        ' storyboards start again.
        Dim rotateTransform12 As New RotateTransform(0, 0, 0)
        goz.RenderTransform = rotateTransform12
        Dim rotateTransform13 As New RotateTransform(0, 0, 0)
        gobackz.RenderTransform = rotateTransform13

        My.Computer.Audio.Play("Stimuli/Blip.Wav", AudioPlayMode.Background)
        BeginStoryboard(TryCast(FindResource("RotateTriangle1"), Storyboard))
        BeginStoryboard(TryCast(FindResource("RotateTriangle2"), Storyboard))
    End Sub


    Private Sub pauseplay_Click(sender As Object, e As RoutedEventArgs) Handles pauseplay.Click

        ModulePublics.ClearBB = False
        My.Computer.Audio.Play("Stimuli/Blip.Wav", AudioPlayMode.Background)

        Rectangle1.Visibility = Visibility.Hidden

        Dim rotateTransform12 As New RotateTransform(0, 0, 0)
        goz.RenderTransform = rotateTransform12
        Dim rotateTransform13 As New RotateTransform(0, 0, 0)
        gobackz.RenderTransform = rotateTransform13

        starttimer.Start()

        ' The timer then fires every 10000 ms, which is 10 seconds.
        starttimer.Interval = 10000

        BeginStoryboard(TryCast(FindResource("RotateTriangle1"), Storyboard))
        BeginStoryboard(TryCast(FindResource("RotateTriangle2"), Storyboard))

    End Sub

    Private Sub Startitup() Handles Dot.MouseEnter
        starttimer.Stop()
        ModulePublics.ClearBB = False

        ' Stopping the timer first prevents further Elapsed events from starting the animation
        ' after the page is left.
        NavigationService.Navigate(New Uri("TransitionPage.xaml", UriKind.Relative))
    End Sub

    Private Sub HomeKey_Click(sender As Object, e As RoutedEventArgs) Handles HomeKey.Click
        starttimer.Stop()

        NavigationService.Navigate(New Uri("MenuScreen.xaml", UriKind.Relative))
    End Sub

    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)

        ' The button takes the same path as hovering over Dot.
        Startitup()

    End Sub


    Private Sub pongMain_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Me.MouseMove

        'get the coordinates of the mouse
        Dim phy As Point = Mouse.GetPosition(WholeGrid) ' gets the position of the mouse every time it moves

        'make the objects follow the mouse in X
        If phy.X > 1920 Then

            ' For a mouse at (2260, 350), X = 0.333 × 300 = 99.9, and converting to Integer rounds
            ' this to 100. Y works the same way.
            Dim X As Integer = 0.333 * (phy.X - (1920 + 40))

            'make the objects follow the mouse in Y

            Dim Y As Integer = 0.333 * (phy.Y - (0 + 50))

            Canvas.SetLeft(GridCH, X)
            Canvas.SetTop(GridCH, Y)
        End If

        ' At exactly X = 1920 neither branch runs, so GridCH stays where it was.
        If phy.X < 1920 Then
            Canvas.SetLeft(GridCH, -128)
            Canvas.SetTop(GridCH, -8)
        End If

    End Sub

    Private Sub ProceedToTask()

    End Sub

End Class
