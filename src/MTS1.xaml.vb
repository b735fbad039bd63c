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
    ''' Every field here starts at its type's default until assigned: Integer at 0, Boolean at
    ''' False, and String and array references at Nothing.
    ''' </summary>
    Dim AorM As String
    Dim Mtrials As Integer
    ''' <summary>
    ''' Four string entries, "1" through "4". They are strings, so comparing them with numbers needs
    ''' a conversion.
    ''' </summary>
    Dim POSshuffle() As String = {"1", "2", "3", "4"}
    ''' <summary>
    ''' Two string entries, "0" and "1".
    ''' </summary>
    Dim POSshuffle1() As String = {"0", "1"}
    Dim LRRandom As Integer
    Dim RectState As Integer
    Dim correctnum As Integer
    ''' <summary>
    ''' Declared As Object, so member calls on it bind late, at run time, and fail only then if the
    ''' member is missing.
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
    ''' A new System.Timers.Timer is not running and has a 100 ms Interval. Its Elapsed event fires
    ''' on a thread-pool thread unless SynchronizingObject is set, so a handler that touches WPF
    ''' elements has to go through the page's Dispatcher.
    ''' </summary>
    Friend WithEvents timer1 As New System.Timers.Timer
    Dim tick As Integer
    ''' <summary>
    ''' A Stopwatch reads a monotonic counter, so changing the system clock does not alter its
    ''' elapsed time. These Stopwatch fields are made with the page.
    ''' </summary>
    Dim TimeoutWatch As New System.Diagnostics.Stopwatch
    Dim CRtimeoutticks As Integer
    Dim DelayWatch As New System.Diagnostics.Stopwatch
    Dim CRdelayticks As Integer
    Dim ITIWatch As New System.Diagnostics.Stopwatch
    Dim CRITIticks As Integer
    Dim ResponseWatch As New System.Diagnostics.Stopwatch
    ''' <summary>
    ''' A new Stopwatch is stopped with zero elapsed time. Start adds onto the time already counted,
    ''' while Restart clears it first.
    ''' </summary>
    Dim Pausewatch As New System.Diagnostics.Stopwatch
    Dim RT As Double
    ''' <summary>
    ''' A DateTime field holds DateTime.MinValue until it is assigned.
    ''' </summary>
    Dim mydate As DateTime
    Dim datestring As String
    Dim TimeString As String
    Dim mytime As DateTime
    Dim mytimestring As String
    Dim forcecorrectflag As Boolean
    Dim correctflag As Boolean
    Dim checksave As Boolean
    Dim ITI As Integer
    Dim Timeout As Integer
    Dim delay As Integer

    'Data
    Dim stimcount As Integer
    Dim stimcount1 As Integer
    ''' <summary>
    ''' The bound 600 gives 601 slots, with indexes 0 through 600.
    ''' </summary>
    Dim stimarray(600) As Object
    ''' <summary>
    ''' Unlike stimarray, no array is allocated here, so indexing it before an array is assigned
    ''' throws a NullReferenceException.
    ''' </summary>
    Dim stimarray1 As Object()
    Dim StimTagArray As Object()
    ''' <summary>
    ''' Both tables start with no columns and no rows, so columns have to be added before any row
    ''' can hold values.
    ''' </summary>
    Dim dtable As New DataTable
    Dim seqtable As New DataTable
    Dim data_array() As String
    ''' <summary>
    ''' Declared but never constructed here, so calling Add before a New List is assigned throws.
    ''' </summary>
    Dim buffer As List(Of String)

    Dim AB1shuffle() As String
    Dim arrayshuffle1() As String
    Dim rtn As String
    Dim rtn1 As String
    Dim rtn2 As String
    ''' <summary>
    ''' The two bounds give 601 rows by 27 columns, indexed 0 to 600 and 0 to 26.
    ''' </summary>
    Dim tdata(600, 26) As Object

    ''' <summary>
    ''' Typed as this same class. WithEvents lets its events be handled by methods with Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents Win1 As MTS1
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
    Friend WithEvents goback As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents playbrush2 As Global.System.Windows.Media.VisualBrush
    Friend WithEvents pausebrush2 As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents pausebrush3 As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents pausebrush4 As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents pausebrush5 As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents ReturnHomeControl_Copy As Global.System.Windows.Controls.Grid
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
    Friend WithEvents SettingsScreen As Global.System.Windows.Controls.Grid
    Friend WithEvents InfoGrid As Global.System.Windows.Controls.Grid
    Friend WithEvents lblloop1 As Global.System.Windows.Controls.Label
    Friend WithEvents lbltrials2 As Global.System.Windows.Controls.Label
    ''' <summary>
    ''' A ComboBox's SelectedItem is Nothing until a choice is made, so code that reads it needs a
    ''' check for that case.
    ''' </summary>
    Friend WithEvents cb_ITI As Global.System.Windows.Controls.ComboBox
    Friend WithEvents cb_Timeout As Global.System.Windows.Controls.ComboBox
End Class
