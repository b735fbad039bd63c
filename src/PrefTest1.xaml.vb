' Code-behind for a WPF page that runs a timed session. When the page loads it marks app-wide
' flags as active, creates four stopwatches, binds the subject box and runs setupimages, one pass
' of maintimer, Shuffle3 on AB5shuffle and setdot. It then starts a 10 ms System.Timers.Timer
' whose Elapsed handler queues maintimer onto the page's Dispatcher, so every later tick runs on
' the UI thread. On Unloaded the timer stops and the same two flags are set back to False. All
' steps share state through the page's fields, which other parts of this partial class also reach.
Imports System.Timers
Imports System.Windows.Threading

Partial Public Class PrefTest1
    Inherits System.Windows.Controls.Page

    Private xy As Integer 'Variable for calculating X and Y coordinate
    Private turn As Integer 'Variable for calculating turns
    Private blackout As Integer 'Variable for black-out screen
    Private trial As Integer 'Variable for trial counts
    Private bezel As Integer 'Variable for bezel screen
    ''' <summary>
    ''' Because the field is WithEvents, the Handles timer1.Elapsed clause is wired whenever a Timer
    ''' is assigned here, and it moves to each new instance that is assigned.
    ''' </summary>
    Friend WithEvents timer1 As Timer
    Private tick As Integer
    ''' <summary>
    ''' None of these exist until Window_Loaded creates them, so any use before the page loads finds
    ''' Nothing.
    ''' </summary>
    Private ResponseWatch, ResponseWatch2, Pausewatch, ITIwatch As Stopwatch
    Private RT As Double
    Private mydate As DateTime
    Private datestring As String
    Private mytime As DateTime
    Private mytimestring As String
    Private dot1touch As Boolean
    Private dot2touch As Boolean
    Private forcecorrectflag As Boolean
    ''' <summary>
    ''' Each group pairs two arrays with a count and a string, five groups in all; of these, this
    ''' file itself touches only AB5shuffle.
    ''' </summary>
    Private AB1shuffle(), arrayshuffle1() As String
    Private count1 As Integer
    Private rtn1 As String
    Private AB2shuffle(), arrayshuffle2() As String
    Private count2 As Integer
    Private rtn2 As String
    Private AB3shuffle(), arrayshuffle3() As String
    Private count3 As Integer
    Private rtn3 As String
    Private AB4shuffle(), arrayshuffle4() As String
    Private count4 As Integer
    Private rtn4 As String
    Private AB5shuffle(), arrayshuffle5() As String
    Private count5 As Integer
    Private rtn5 As String
    Private stateindex As String
    Private repeatcount As Integer
    Private ITI As Integer

    Friend WithEvents Win1 As PrefTest1
    Friend WithEvents WholeGrid As System.Windows.Controls.Grid
    Friend WithEvents ControlScreen As System.Windows.Controls.Canvas
    Friend WithEvents Elements As System.Windows.Controls.Grid
    Friend WithEvents MiniViewer As System.Windows.Controls.Grid
    Friend WithEvents CHCanvas As System.Windows.Controls.Canvas
    Friend WithEvents GridCH As System.Windows.Controls.Grid
    Friend WithEvents miniview_border As System.Windows.Controls.Border
    Friend WithEvents miniview As System.Windows.Shapes.Rectangle
    Friend WithEvents miniview1 As System.Windows.Shapes.Rectangle
    Friend WithEvents miniview2 As System.Windows.Shapes.Rectangle
    Friend WithEvents TopBar As System.Windows.Controls.Grid
    Friend WithEvents PausPlayControl As System.Windows.Controls.Grid
    Friend WithEvents pauseplay As System.Windows.Controls.Button
    Friend WithEvents go As System.Windows.Shapes.Rectangle
    Friend WithEvents playbrush As System.Windows.Media.VisualBrush
    Friend WithEvents goback As System.Windows.Shapes.Rectangle
    Friend WithEvents playbrush2 As System.Windows.Media.VisualBrush
    Friend WithEvents pausebrush2 As System.Windows.Shapes.Rectangle
    Friend WithEvents pausebrush3 As System.Windows.Shapes.Rectangle
    Friend WithEvents pausebrush4 As System.Windows.Shapes.Rectangle
    Friend WithEvents pausebrush5 As System.Windows.Shapes.Rectangle
    Friend WithEvents ReturnHomeControl_Copy As System.Windows.Controls.Grid
    Friend WithEvents HKBack1 As System.Windows.Shapes.Rectangle
    Friend WithEvents HomeKeyBrush1 As System.Windows.Media.VisualBrush
    Friend WithEvents homekeyback1 As System.Windows.Shapes.Rectangle
    Friend WithEvents HomeKeyBrush3 As System.Windows.Media.VisualBrush
    Friend WithEvents bottomcontrols As System.Windows.Controls.Grid
    Friend WithEvents Parameters As System.Windows.Controls.Grid
    Friend WithEvents TrialParameters As System.Windows.Controls.Canvas
    Friend WithEvents BackGrid As System.Windows.Controls.Grid
    Friend WithEvents lblTask As System.Windows.Controls.Label
    Friend WithEvents lblcompid As System.Windows.Controls.Label
    Friend WithEvents lbltrialsetting As System.Windows.Controls.Label
    Friend WithEvents DataBoxCanvas As System.Windows.Controls.Grid
    Friend WithEvents UpperBar As System.Windows.Controls.Grid
    Friend WithEvents lbldbsubject As System.Windows.Controls.Label
    Friend WithEvents lbldbtimestring As System.Windows.Controls.Label
    Friend WithEvents LowerBar As System.Windows.Controls.Grid
    Friend WithEvents outerrim As System.Windows.Controls.Border
    Friend WithEvents buttongrid As System.Windows.Controls.Grid
    Friend WithEvents controls As System.Windows.Controls.Grid
    Friend WithEvents TabControl As System.Windows.Controls.TabControl
    Friend WithEvents Settings As System.Windows.Controls.TabItem
    Friend WithEvents SG_PrefFC As System.Windows.Controls.Grid
    Friend WithEvents lblloop As System.Windows.Controls.Label
    Friend WithEvents lblloopnum As System.Windows.Controls.Label
    Friend WithEvents cb_pt1_loop As System.Windows.Controls.ComboBox
    Friend WithEvents lbltrialnumber As System.Windows.Controls.Label
    Friend WithEvents cb_pt1_RecID As System.Windows.Controls.ComboBox
    Friend WithEvents lblfp As System.Windows.Controls.Label
    Friend WithEvents but_PT1_browse As System.Windows.Controls.Button
    Friend WithEvents rect_pt1_A1 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt1_A2 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt1_A3 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt1_A4 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt1_B1 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt1_B2 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt1_B3 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt1_B4 As System.Windows.Shapes.Rectangle
    Friend WithEvents LiveView As System.Windows.Controls.TabItem
    Friend WithEvents lblARect As System.Windows.Controls.Label
    Friend WithEvents lblBRect As System.Windows.Controls.Label
    Friend WithEvents Check1stA As System.Windows.Shapes.Rectangle
    Friend WithEvents Check1stB As System.Windows.Shapes.Rectangle
    Friend WithEvents Check2ndA As System.Windows.Shapes.Rectangle
    Friend WithEvents Check2ndB As System.Windows.Shapes.Rectangle
    Friend WithEvents Combinatorics As System.Windows.Controls.TabItem
    Friend WithEvents SliderControl As System.Windows.Controls.Grid
    Friend WithEvents lbldotsize As System.Windows.Controls.Label
    Friend WithEvents dotslider As System.Windows.Controls.Slider
    Friend WithEvents Rectangle1 As System.Windows.Shapes.Rectangle

    ''' <summary>
    ''' Creates the clocks, restores the saved First Choice setup, builds the shuffled pairing list
    ''' and shows the first pair. The page has no play button, so the session starts here in both
    ''' modes.
    ''' </summary>
    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The flags live in the application-wide property bag, so other pages can read them. The
        ' second key is built from CurrentQuePosition; for example, position 3 gives the key
        ' "T3flag". Unloaded clears the key built from CurrentQuePosition at that time, so the
        ' value must be the same at both points or a different key is cleared.
        Application.Current.Properties("gflag") = True
        Application.Current.Properties("T" & CurrentQuePosition & "flag") = True

        ' All four clocks are built before maintimer first runs, so every tick from the first one
        ' onward finds them created.
        ResponseWatch = New Stopwatch()
        ResponseWatch2 = New Stopwatch()
        Pausewatch = New Stopwatch()
        ITIwatch = New Stopwatch()

        ' The participant list is bound as the data source first, and then the current
        ' participant's text is placed in the box.
        subject.DataContext = participantlist
        subject.Text = selectedparticipant

        setupimages()
        ' One pass turns the restored layout into stateindex and its pairing list.
        maintimer()
        ' Shuffle3 runs only after maintimer's first pass, so it acts on whatever AB5shuffle holds
        ' once that pass has returned.
        Shuffle3(AB5shuffle)

        ' The trial counter is set to 1 before setdot, so the first pair is drawn as trial 1.
        trial = 1
        setdot()

        ' The timer fires every 10 ms and, with the default AutoReset, keeps firing until it is
        ' stopped. It starts only after setup, so the first queued maintimer follows setdot. If a
        ' maintimer call takes longer than 10 ms on the UI thread, later calls wait in the
        ' Dispatcher queue behind it.
        timer1 = New Timer(10)
        timer1.Start()
    End Sub

    Private Sub window_unloading() Handles Me.Unloaded
        ' Stop prevents new Elapsed events, but it does not remove a maintimer call that has
        ' already been queued on the Dispatcher, so one may still run after this point.
        timer1.Stop()
        ' These are the same keys that Window_Loaded set to True, now set to False as the page
        ' leaves.
        Application.Current.Properties("gflag") = False
        Application.Current.Properties("T" & CurrentQuePosition & "flag") = False
    End Sub

    ''' <summary>
    ''' Elapsed is raised on a thread-pool thread, so maintimer is queued onto the page's Dispatcher.
    ''' </summary>
    Private Sub timer1_tick(sender As Object, e As ElapsedEventArgs) Handles timer1.Elapsed
        ' BeginInvoke returns at once without waiting, so the timer thread is not held while
        ' maintimer runs on the UI thread.
        Dispatcher.BeginInvoke(New Action(AddressOf maintimer))
    End Sub

End Class
