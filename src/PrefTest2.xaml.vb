' A WPF page that runs a timed trial session. On load it sets application-wide flags, creates its
' stopwatches, binds the subject box and prepares the layout and pairing list. It then starts a 10
' ms System.Timers.Timer whose Elapsed events queue maintimer onto the UI thread, so maintimer
' runs once directly at load and then repeatedly. The fields hold the state those repeated
' maintimer calls share. On unload the timer is stopped and both flags are cleared, so the flag
' keys set at load must match the ones cleared at unload.
Imports System
Imports System.Windows.Media.Animation
Imports System.Threading
Imports System.Threading.Timer
Imports System.Timers
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup
Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Class PrefTest2
    Inherits System.Windows.Controls.Page

    Dim xy As Integer
    Dim turn As Integer

    Dim blackout As Integer
    Dim trial As Integer
    Dim bezel As Integer
    ''' <summary>
    ''' Declared WithEvents, so assigning a new Timer to this field in Window_Loaded is what
    ''' attaches timer1_tick through its Handles clause.
    ''' </summary>
    Friend WithEvents timer1 As Timers.Timer
    Dim tick As Integer

    ''' <summary>
    ''' These stopwatches are Nothing until Window_Loaded constructs them, and they are created
    ''' there unstarted.
    ''' </summary>
    Dim MTLWatch As System.Diagnostics.Stopwatch
    Dim ResponseWatch As System.Diagnostics.Stopwatch
    Dim ResponseWatch2 As System.Diagnostics.Stopwatch
    Dim Pausewatch As System.Diagnostics.Stopwatch
    Dim ITIwatch As System.Diagnostics.Stopwatch
    Dim RT As Double

    Dim mydate As DateTime
    Dim datestring As String
    Dim mytime As DateTime
    Dim mytimestring As String

    Dim dot1touch As Boolean
    Dim dot2touch As Boolean

    Dim forcecorrectflag As Boolean

    ''' <summary>
    ''' Each of these five groups holds a shuffle array, a second array, a counter and a return
    ''' string; AB5shuffle is the array passed to Shuffle3 when the page loads.
    ''' </summary>
    Dim AB1shuffle() As String
    Dim arrayshuffle1() As String
    Dim count1 As Integer
    Dim rtn1 As String

    Dim AB2shuffle() As String
    Dim arrayshuffle2() As String
    Dim count2 As Integer
    Dim rtn2 As String

    Dim AB3shuffle() As String
    Dim arrayshuffle3() As String
    Dim count3 As Integer
    Dim rtn3 As String

    Dim AB4shuffle() As String
    Dim arrayshuffle4() As String
    Dim count4 As Integer
    Dim rtn4 As String

    Dim AB5shuffle() As String
    Dim arrayshuffle5() As String
    Dim count5 As Integer
    Dim rtn5 As String

    Dim stateindex As String
    Dim repeatcount As Integer

    Dim ITI As Integer

    Friend WithEvents Win1 As PrefTest2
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
    Friend WithEvents SG_PrefOrder As System.Windows.Controls.Grid
    Friend WithEvents lblpt2loop As System.Windows.Controls.Label
    Friend WithEvents lblpt2loopnum As System.Windows.Controls.Label
    Friend WithEvents cb_pt2_loop As System.Windows.Controls.ComboBox
    Friend WithEvents lblpt2trialnumber As System.Windows.Controls.Label
    Friend WithEvents cb_pt2_RecID As System.Windows.Controls.ComboBox
    Friend WithEvents lblfp As System.Windows.Controls.Label
    Friend WithEvents but_PT2_browse As System.Windows.Controls.Button
    Friend WithEvents rect_pt2_A1 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt2_A2 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt2_A3 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt2_A4 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt2_B1 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt2_B2 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt2_B3 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt2_B4 As System.Windows.Shapes.Rectangle
    Friend WithEvents LiveView As System.Windows.Controls.TabItem
    Friend WithEvents lblARect As System.Windows.Controls.Label
    Friend WithEvents lblBRect As System.Windows.Controls.Label
    Friend WithEvents CheckA As System.Windows.Shapes.Rectangle
    Friend WithEvents CheckB As System.Windows.Shapes.Rectangle
    Friend WithEvents Combinatorics As System.Windows.Controls.TabItem
    Friend WithEvents tb_AB1 As System.Windows.Controls.TextBox
    Friend WithEvents tb_AB2 As System.Windows.Controls.TextBox
    Friend WithEvents tb_AB3 As System.Windows.Controls.TextBox
    Friend WithEvents tb_AB4 As System.Windows.Controls.TextBox
    Friend WithEvents SliderControl As System.Windows.Controls.Grid
    Friend WithEvents lbldotsize As System.Windows.Controls.Label
    Friend WithEvents dotslider As System.Windows.Controls.Slider

    ''' <summary>
    ''' Creates the clocks, restores the saved Order setup and builds the shuffled pairing list. A
    ''' Set session starts at once; in Open mode the operator's play button starts it.
    ''' </summary>
    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The second flag key is built from the current queue position, so CurrentQuePosition = 3
        ' gives "T3flag"; window_unloading rebuilds the key the same way, so the position must
        ' still be 3 there for the same entry to be cleared.
        Application.Current.Properties("gflag") = True
        Application.Current.Properties("T" & CurrentQuePosition & "flag") = True

        ' The clocks are built before the first direct maintimer call and before timer1 exists, so
        ' neither path into maintimer runs ahead of their construction.
        MTLWatch = New System.Diagnostics.Stopwatch()
        ResponseWatch = New System.Diagnostics.Stopwatch()
        ResponseWatch2 = New System.Diagnostics.Stopwatch()
        Pausewatch = New System.Diagnostics.Stopwatch()
        ITIwatch = New System.Diagnostics.Stopwatch()

        ' The subject box takes the participant list as its data context and then shows the
        ' currently selected participant.
        subject.DataContext = participantlist
        subject.Text = selectedparticipant

        ' setupimages runs before maintimer, so the single direct pass sees the prepared layout.
        setupimages()
        ' One pass turns the restored layout into stateindex and its pairing list.
        maintimer()
        ' Shuffle3 runs after maintimer's first pass, so it works on whatever AB5shuffle holds
        ' once that pass has run.
        Shuffle3(AB5shuffle)
        ' Trial counting starts at 1 here instead of the field's default of 0.
        trial = 1

        ' The interval is 10 ms, and by default a System.Timers.Timer keeps raising Elapsed until
        ' it is stopped; assigning it to the WithEvents field wires up timer1_tick before Start is
        ' called.
        timer1 = New Timers.Timer(10)
        timer1.Start()

        ' The test is an exact, case-sensitive string match under VB's default binary comparison,
        ' so any other value of SessionMode leaves the session waiting.
        If SessionMode = "Set" Then pauseplaygo()
    End Sub

    ''' <summary>
    ''' Stopping the timer prevents further Elapsed events, but maintimer calls already queued on
    ''' the Dispatcher can still run after this point.
    ''' </summary>
    Private Sub window_unloading() Handles Me.Unloaded
        timer1.Stop()
        Application.Current.Properties("gflag") = False
        Application.Current.Properties("T" & CurrentQuePosition & "flag") = False
    End Sub

    ''' <summary>
    ''' Elapsed is raised on a thread-pool thread, so maintimer is queued onto the page's Dispatcher.
    ''' </summary>
    Private Sub timer1_tick(sender As Object, e As ElapsedEventArgs) Handles timer1.Elapsed
        ' BeginInvoke returns at once without waiting, so each Elapsed event adds one maintimer
        ' call to the Dispatcher queue; the calls then run one at a time on the UI thread and
        ' never overlap each other.
        Dispatcher.BeginInvoke(New Action(AddressOf maintimer))
    End Sub

End Class
