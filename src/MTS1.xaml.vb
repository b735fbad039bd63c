Imports System.IO.Ports
Imports MahApps.Metro.Controls.Dialogs
Imports MahApps.Metro.Controls
Imports Phidget22
Imports System.Windows.Threading

Imports System.Windows.Interop
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Media.Animation

Imports System.Threading
Imports System.IO.File
Imports System.Numerics
Imports System.Delegate

Partial Public Class MTS1
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' When the page is created, reference fields start as Nothing, Integer fields at 0 and Boolean
    ''' fields at False. Counters and flags begin at those values unless they are set before use.
    ''' </summary>
    Dim AorM As String
    Dim Mtrials As Integer
    Dim POSshuffle() As String
    Dim POSshuffle1() As String
    Dim LRRandom As Integer
    Dim RectState As Integer
    Dim correctnum As Integer
    ''' <summary>
    ''' Declared As Object, so members and operators used on it are resolved at run time. A value of
    ''' the wrong type fails then, not at compile time.
    ''' </summary>
    Dim FR1counter As Object
    Dim SetLV As Boolean
    Dim seqactive As Boolean
    Dim xy As Integer
    Dim turn As Integer
    Dim blackout As Integer
    Dim trial As Integer
    Dim bezel As Integer
    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread unless SynchronizingObject is
    ''' set. Any handler that touches a control on this page must therefore go through the page's
    ''' Dispatcher. WithEvents lets that handler attach with Handles timer1.Elapsed, and assigning a
    ''' new Timer to this field moves the handler to it.
    ''' </summary>
    Friend WithEvents timer1 As System.Timers.Timer
    Dim tick As Integer
    ''' <summary>
    ''' A Stopwatch reads a monotonic counter, so changing the system clock does not alter its
    ''' elapsed time. These Stopwatch fields are Nothing until one is constructed and assigned.
    ''' </summary>
    Dim TimeoutWatch As System.Diagnostics.Stopwatch
    ''' <summary>
    ''' Stopwatch.ElapsedTicks is a Long counted in units of Stopwatch.Frequency, not the 100 ns
    ''' ticks of TimeSpan. Compare with care against an Integer such as this one. At a frequency of
    ''' 10,000,000 per second, the Integer limit of 2,147,483,647 is passed after about 215 seconds.
    ''' </summary>
    Dim CRtimeoutticks As Integer
    Dim DelayWatch As System.Diagnostics.Stopwatch
    Dim CRdelayticks As Integer
    Dim ITIWatch As System.Diagnostics.Stopwatch
    Dim CRITIticks As Integer
    Dim ResponseWatch As System.Diagnostics.Stopwatch
    Dim Pausewatch As System.Diagnostics.Stopwatch
    Dim RT As Double
    ''' <summary>
    ''' A DateTime field starts at DateTime.MinValue rather than Nothing, so an unassigned value
    ''' still formats as text without an error.
    ''' </summary>
    Dim mydate As DateTime
    Dim datestring As String
    Dim TimeString As String
    Dim mytime As DateTime
    Dim mytimestring As String
    Dim forcecorrectflag As Boolean
    Dim correctflag As Boolean
    Dim checksave As Boolean
    ''' <summary>
    ''' CInt and the other Integer conversions round halves to even, so 2.5 becomes 2 and 3.5
    ''' becomes 4. A MahApps NumericUpDown gives a nullable Double, so an empty box has no value to
    ''' convert.
    ''' </summary>
    Dim ITI As Integer
    Dim Timeout As Integer
    Dim delay As Integer

    'Data
    Dim stimcount As Integer
    Dim stimcount1 As Integer
    ''' <summary>
    ''' Arrays start as Nothing and are zero-based. Reading any index before an array is assigned
    ''' throws NullReferenceException.
    ''' </summary>
    Dim stimarray As Object()
    Dim stimarray1 As Object()
    Dim StimTagArray As Object()
    Dim dtable As DataTable
    Dim seqtable As DataTable
    Dim data_array() As String
    ''' <summary>
    ''' Nothing until a New List is assigned, so adding to it earlier throws.
    ''' </summary>
    Dim buffer As List(Of String)

    Dim AB1shuffle() As String
    Dim arrayshuffle1() As String
    Dim rtn As String
    Dim rtn1 As String
    Dim rtn2 As String
    ''' <summary>
    ''' ReDim Preserve on a two-dimensional array can change only the last dimension. Growing the
    ''' first dimension needs a new array and a copy of the old one.
    ''' </summary>
    Dim tdata(,) As Object

    ''' <summary>
    ''' This field has the page's own type and starts as Nothing. Handles clauses on Win1 fire only
    ''' for the instance assigned to it.
    ''' </summary>
    Friend WithEvents Win1 As MTS1
    ''' <summary>
    ''' Each control field is declared WithEvents, so its events can be handled with a Handles
    ''' clause. Reassigning one of these fields detaches those handlers from the old element and
    ''' attaches them to the new one.
    ''' </summary>
    Friend WithEvents WholeGrid As Global.System.Windows.Controls.Grid
    Friend WithEvents ControlScreen As Global.System.Windows.Controls.Canvas
    Friend WithEvents Elements As Global.System.Windows.Controls.Grid
    Friend WithEvents MiniViewer As Global.System.Windows.Controls.Grid
    Friend WithEvents CHCanvas As Global.System.Windows.Controls.Canvas
    Friend WithEvents GridCH As Global.System.Windows.Controls.Grid
    Friend WithEvents RectCH As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents miniview_border As Global.System.Windows.Controls.Border
    Friend WithEvents miniview As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents miniview1 As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents miniview2 As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents TopBar As Global.System.Windows.Controls.Grid
    Friend WithEvents PausPlayControl As Global.System.Windows.Controls.Grid
    Friend WithEvents pauseplay As Global.System.Windows.Controls.Button
    Friend WithEvents go As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents playbrush As Global.System.Windows.Media.VisualBrush
    Friend WithEvents goback As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents playbrush2 As Global.System.Windows.Media.VisualBrush
    Friend WithEvents pausebrush2 As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents pausebrush3 As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents pausebrush4 As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents pausebrush5 As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents ReturnHomeControl_Copy As Global.System.Windows.Controls.Grid
    Friend WithEvents HomeKey As Global.System.Windows.Controls.Button
    Friend WithEvents HKBack1 As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents HomeKeyBrush1 As Global.System.Windows.Media.VisualBrush
    Friend WithEvents homekeyback1 As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents HomeKeyBrush3 As Global.System.Windows.Media.VisualBrush
    Friend WithEvents bottomcontrols As Global.System.Windows.Controls.Grid
    Friend WithEvents controls As Global.System.Windows.Controls.Grid
    Friend WithEvents TabControl As Global.System.Windows.Controls.TabControl
    Friend WithEvents Settings As Global.System.Windows.Controls.TabItem
    Friend WithEvents SettingsPanel As Global.System.Windows.Controls.Grid
    Friend WithEvents TesterScreen As Global.System.Windows.Controls.Grid
    Friend WithEvents textbox As Global.System.Windows.Controls.TextBox
    Friend WithEvents textBox1 As Global.System.Windows.Controls.TextBox
    Friend WithEvents textBox2 As Global.System.Windows.Controls.TextBox
    Friend WithEvents textBox4 As Global.System.Windows.Controls.TextBox
    Friend WithEvents SettingsScreen As Global.System.Windows.Controls.Grid
    Friend WithEvents InfoGrid As Global.System.Windows.Controls.Grid
    Friend WithEvents lbltrials1 As Global.System.Windows.Controls.Label
    Friend WithEvents lblloop1 As Global.System.Windows.Controls.Label
    Friend WithEvents lbltrials2 As Global.System.Windows.Controls.Label
    Friend WithEvents cb_ITI As Global.System.Windows.Controls.ComboBox
    Friend WithEvents cb_FRCount As Global.System.Windows.Controls.ComboBox
    Friend WithEvents NUDDelay As Global.MahApps.Metro.Controls.NumericUpDown
    Friend WithEvents NUDTimeout As Global.MahApps.Metro.Controls.NumericUpDown
    Friend WithEvents NUDITI As Global.MahApps.Metro.Controls.NumericUpDown
    Friend WithEvents cb_Timeout As Global.System.Windows.Controls.ComboBox
    Friend WithEvents cb_Placement As Global.System.Windows.Controls.ComboBox
    Friend WithEvents cb_Background As Global.System.Windows.Controls.ComboBox
    Friend WithEvents lblDateTimeString As Global.System.Windows.Controls.Label
    Friend WithEvents lblcompid As Global.System.Windows.Controls.Label
    Friend WithEvents lblstimfile As Global.System.Windows.Controls.Label
    Friend WithEvents lblseqfile As Global.System.Windows.Controls.Label
    Friend WithEvents lbltrialnum As Global.System.Windows.Controls.Label
    Friend WithEvents lbltrialsetting As Global.System.Windows.Controls.Label
    Friend WithEvents lblDelaycounter As Global.System.Windows.Controls.Label
    Friend WithEvents lblDelay As Global.System.Windows.Controls.Label
    Friend WithEvents lblTimeoutcounter As Global.System.Windows.Controls.Label
    Friend WithEvents lblTimeout As Global.System.Windows.Controls.Label
    Friend WithEvents lblITIcounter As Global.System.Windows.Controls.Label
    Friend WithEvents lblITI As Global.System.Windows.Controls.Label
    Friend WithEvents lblsampletag As Global.System.Windows.Controls.Label
    Friend WithEvents lblsample As Global.System.Windows.Controls.Label
    Friend WithEvents lblmatchtag As Global.System.Windows.Controls.Label
    Friend WithEvents lblmatch As Global.System.Windows.Controls.Label
    Friend WithEvents lbldistracttag As Global.System.Windows.Controls.Label
    Friend WithEvents lbldistract As Global.System.Windows.Controls.Label
    Friend WithEvents lblFR As Global.System.Windows.Controls.Label
    Friend WithEvents lblRT As Global.System.Windows.Controls.Label
    Friend WithEvents lblCorrect As Global.System.Windows.Controls.Label
    Friend WithEvents subject As Global.System.Windows.Controls.ComboBox
    Friend WithEvents DataBoxCanvas As Global.System.Windows.Controls.Grid
    Friend WithEvents UpperBar As Global.System.Windows.Controls.Grid
    Friend WithEvents lbldbsubject As Global.System.Windows.Controls.Label
    Friend WithEvents lbldbtimestring As Global.System.Windows.Controls.Label
    Friend WithEvents LowerBar As Global.System.Windows.Controls.Grid
    Friend WithEvents outerrim As Global.System.Windows.Controls.Border
    Friend WithEvents buttongrid As Global.System.Windows.Controls.Grid
    Friend WithEvents DataBox As Global.System.Windows.Controls.TextBox
    Friend WithEvents HumanScreen As Global.System.Windows.Controls.Grid
    Friend WithEvents Startkey As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents g As Global.System.Windows.Controls.Grid
    Friend WithEvents RectFR4 As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents RectFR3 As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents RectFR2 As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents RectFR1 As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents RectMatch As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents RectDistract As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents Rectangle1 As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents Rectangle2 As Global.System.Windows.Shapes.Rectangle
End Class
