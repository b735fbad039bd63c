Imports System.Data
Imports System.Windows.Threading
Imports System.Threading
Imports System.IO
Imports Phidget22
Imports System.Drawing.Imaging
Imports System.Windows.Media
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Windows.Media.Animation


Partial Public Class PrefTest5
    Inherits System.Windows.Controls.Page

    '-----MTL-----'
    Dim AorM As String 'math to learn   
    Dim Mtrials As Integer
    ''' <summary>
    ''' Each POSshuffle array lists the grid cells (11 to 25, row by row) one placement may use;
    ''' the shuffles reorder them every trial and A to D take the first ones.
    ''' </summary>
    Dim POSshuffle() As String = {"11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25"}
    Dim POSshuffle1() As String = {"12", "14", "22", "24"}
    Dim POSshuffle2() As String = {"13", "17", "19", "23"}
    Dim POSshuffle3() As String = {"11", "15", "21", "25"}
    Dim POSshuffle4() As String = {"16", "18", "20"}
    Dim POSshuffle5() As String = {"13", "18", "23"}
    Dim POSshuffle6() As String = {"17", "19"}
    Dim POSshuffle7() As String = {"13", "23"}
    Dim rtnlocsquare As String
    Dim rtnlocdiamond As String
    Dim rtnlocrectangle As String
    Dim rtnloc3inrow As String
    Dim rtnloc3incol As String
    Dim rtnloc2inrow As String
    Dim rtnloc2incol As String

    Dim LRRandom As Integer
    '-----FR1 Vars-----'
    Dim RectState As Integer
    Dim correctnum As Integer 'Counter for # times correct
    ''' <summary>
    ''' There is no As clause, so this field is typed Object and every use of it is late-bound. Its
    ''' value starts as Nothing, not 0.
    ''' </summary>
    Dim FR1counter
    '-----LV Vars-----'
    Dim SetLV As Boolean
    '-----CannonBall Vars-----'
    Dim seqactive As Boolean
    Dim xy As Integer 'For index in loading palettes
    Dim turn As Integer 'for running through cycle of turns
    '-----CH-----'
    Dim blackout As Integer
    '-----Combinatorics-----'
    Dim trial As Integer 'Tally variable for stim presentations in CombScreen
    ''' <summary>
    ''' An Integer field starts at 0, so the bezel starts off.
    ''' </summary>
    Dim bezel As Integer 'Bezel marker when on. 0 = off
    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread unless SynchronizingObject is
    ''' set, so any handler that touches this page's controls has to go through the Dispatcher.
    ''' Because the field is WithEvents, assigning a new timer to it moves Handles-clause handlers
    ''' onto the new instance and off the old one.
    ''' </summary>
    Friend WithEvents controlscreengo As New Timers.Timer
    Dim controlopacity As Integer
    ''' <summary>
    ''' Follows the same threading rule as controlscreengo. If a handler runs longer than the
    ''' interval, Elapsed can fire again while the earlier call is still running, so tick may be
    ''' changed by two threads at once.
    ''' </summary>
    Friend WithEvents timer1 As New Timers.Timer
    Dim tick As Integer
    ''' <summary>
    ''' Raises Elapsed off the UI thread, like the other Timers.Timer fields, so updates to
    ''' feedticks and to controls need the same care.
    ''' </summary>
    Friend WithEvents feedingtimer As New Timers.Timer
    Dim feedticks As Integer
    ''' <summary>
    ''' Raises Elapsed off the UI thread, so updates to timeoutticks and to controls need the same
    ''' care as the other timers.
    ''' </summary>
    Friend WithEvents timeouttimer As New Timers.Timer
    ' Timer for Timeout
    Dim timeoutticks As Integer
    ''' <summary>
    ''' Raises Elapsed off the UI thread; any handler that reads or sets ITIFlag from Elapsed does
    ''' so on that thread.
    ''' </summary>
    Friend WithEvents ITItimer As New Timers.Timer 'Iti Timer
    Dim ITIticks As Integer
    ''' <summary>
    ''' This flag starts False until set.
    ''' </summary>
    Dim ITIFlag As Boolean
    ''' <summary>
    ''' Raises Elapsed off the UI thread, like the other timers, so updates to delayticks and to
    ''' controls need the same care.
    ''' </summary>
    Friend WithEvents delaytimer As New Timers.Timer
    ' Timer for Delay
    Dim delayticks As Integer
    '-----Stopwatch-----'
    Dim TimeoutWatch As New Stopwatch ' for CancelTimeout in ResponseWatch
    Dim CRtimeoutticks As Integer
    Dim DelayWatch As New Stopwatch  'for CancelDelay in ResponseWatch
    Dim CRdelayticks As Integer
    Dim ITIWatch As New Stopwatch
    Dim CRITIticks As Integer
    Dim ResponseWatch As New Stopwatch ' for RT in ....ResultGrid
    Dim Pausewatch As New Stopwatch
    Dim RT As Double

    '-----DateTime-----'
    Dim mydate As DateTime
    Dim datestring As String
    ''' <summary>
    ''' mydate and mytime hold DateTime.MinValue until set, so a string built from them earlier
    ''' shows that value rather than the clock.
    ''' </summary>
    Dim mytime As DateTime
    Dim mytimestring As String
    ''' <summary>
    ''' This flag starts False, so forcing a correct response stays off until it is set.
    ''' </summary>
    Dim forcecorrectflag As Boolean

    '-----correct flag sets in stimuli_touch-----'
    Dim correctflag As Boolean

    ''' <summary>
    ''' This flag starts False until set.
    ''' </summary>
    Dim checksave As Boolean

    '-----Declare Settings Variables-----'
    Dim ITI As Integer
    Dim Timeout As Integer
    Dim delay As Integer
    Dim stimcount As Integer
    Dim stimcount1 As Integer
    ''' <summary>
    ''' Holds the stimulus file names from index 1. Its elements are Object, so each entry must be
    ''' converted before typed use.
    ''' </summary>
    Dim stimarray(600) As Object
    Dim stimarray1() As Object
    ''' <summary>
    ''' This array is Nothing until assigned, and its elements are Object like those of stimarray.
    ''' </summary>
    Dim StimTagArray() As Object

    '-----Datatables-----'
    Dim dtable As New DataTable
    Dim seqtable As New DataTable          'Added seqtable and type dataglrid

    '-----Arrays-----'
    Dim data_array() As String
    ''' <summary>
    ''' This list is Nothing until a New List(Of String) is assigned, so Add before that throws.
    ''' </summary>
    Dim buffer As List(Of String)     'For use in saving data file
    ''' <summary>
    ''' This array is Nothing until the shuffled array is assigned.
    ''' </summary>
    Dim AB1shuffle() As String    'Array of shuffled letters for ref box in CombCanv
    Dim arrayshuffle1() As String    'second shuffled array 

    Dim rtn As String
    Dim rtn1 As String
    Dim rtn2 As String
    Dim rtn3 As String
    Dim rtn4 As String
    Dim rtn5 As String
    Dim rtn6 As String 'Returning string from shuffle arrays
    Dim rtn7 As String
    Dim stimtouchcount As Integer 'keeps track of # stimuli touched in TPTest


End Class
