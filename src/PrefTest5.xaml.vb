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
    ''' None of the POSshuffle arrays has bounds, so each is Nothing until assigned or ReDim'd.
    ''' Reading Length or an element before then throws.
    ''' </summary>
    Dim POSshuffle() As String
    Dim POSshuffle1() As String
    Dim POSshuffle2() As String
    Dim POSshuffle3() As String
    Dim POSshuffle4() As String
    Dim POSshuffle5() As String
    Dim POSshuffle6() As String
    Dim POSshuffle7() As String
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
    Friend WithEvents controlscreengo As Timers.Timer
    Dim controlopacity As Integer
    ''' <summary>
    ''' Follows the same threading rule as controlscreengo. If a handler runs longer than the
    ''' interval, Elapsed can fire again while the earlier call is still running, so tick may be
    ''' changed by two threads at once.
    ''' </summary>
    Friend WithEvents timer1 As Timers.Timer
    Dim tick As Integer
    ''' <summary>
    ''' Raises Elapsed off the UI thread, like the other Timers.Timer fields, so updates to
    ''' feedticks and to controls need the same care.
    ''' </summary>
    Friend WithEvents feedingtimer As Timers.Timer
    Dim feedticks As Integer
    ''' <summary>
    ''' Raises Elapsed off the UI thread, so updates to timeoutticks and to controls need the same
    ''' care as the other timers.
    ''' </summary>
    Friend WithEvents timeouttimer As Timers.Timer
    ' Timer for Timeout
    Dim timeoutticks As Integer
    ''' <summary>
    ''' Raises Elapsed off the UI thread; any handler that reads or sets ITIFlag from Elapsed does
    ''' so on that thread.
    ''' </summary>
    Friend WithEvents ITItimer As Timers.Timer 'Iti Timer
    Dim ITIticks As Integer
    ''' <summary>
    ''' This flag starts False until set.
    ''' </summary>
    Dim ITIFlag As Boolean
    ''' <summary>
    ''' Raises Elapsed off the UI thread, like the other timers, so updates to delayticks and to
    ''' controls need the same care.
    ''' </summary>
    Friend WithEvents delaytimer As Timers.Timer
    ' Timer for Delay
    Dim delayticks As Integer
    '-----Stopwatch-----'
    Dim TimeoutWatch As Stopwatch ' for CancelTimeout in ResponseWatch
    Dim CRtimeoutticks As Integer
    Dim DelayWatch As Stopwatch  'for CancelDelay in ResponseWatch
    Dim CRdelayticks As Integer
    Dim ITIWatch As Stopwatch
    Dim CRITIticks As Integer
    Dim ResponseWatch As Stopwatch ' for RT in ....ResultGrid
    Dim Pausewatch As Stopwatch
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
    ''' This array is Nothing until assigned. Its elements are Object, so each entry must be
    ''' converted before typed use.
    ''' </summary>
    Dim stimarray() As Object
    Dim stimarray1() As Object
    ''' <summary>
    ''' This array is Nothing until assigned, and its elements are Object like those of stimarray.
    ''' </summary>
    Dim StimTagArray() As Object

    '-----Datatables-----'
    Dim dtable As DataTable
    ''' <summary>
    ''' This table is Nothing until a DataTable is created or loaded into it. Binding it or reading
    ''' Rows before that throws.
    ''' </summary>
    Dim seqtable As DataTable          'Added seqtable and type dataglrid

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

    '-----Controls-----'
    Friend WithEvents Win1 As ApeTouch.PrefTest5
    ''' <summary>
    ''' This field has the same type as this page. Because it is WithEvents, assigning a different
    ''' instance moves Handles-clause handlers to the new one.
    ''' </summary>
    Friend WithEvents WholeGrid As System.Windows.Controls.Grid
    Friend WithEvents ControlScreen As System.Windows.Controls.Canvas
    Friend WithEvents Elements As System.Windows.Controls.Grid
    Friend WithEvents MiniViewer As System.Windows.Controls.Grid
    Friend WithEvents CHCanvas As System.Windows.Controls.Canvas
    Friend WithEvents GridCH As System.Windows.Controls.Grid
    Friend WithEvents RectCH As System.Windows.Shapes.Rectangle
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
    Friend WithEvents HomeKey As System.Windows.Controls.Button
    Friend WithEvents HKBack1 As System.Windows.Shapes.Rectangle
    Friend WithEvents HomeKeyBrush1 As System.Windows.Media.VisualBrush
    Friend WithEvents homekeyback1 As System.Windows.Shapes.Rectangle
    Friend WithEvents HomeKeyBrush3 As System.Windows.Media.VisualBrush
    Friend WithEvents bottomcontrols As System.Windows.Controls.Grid
    Friend WithEvents controls As System.Windows.Controls.Grid
    Friend WithEvents TabControl As System.Windows.Controls.TabControl
    Friend WithEvents Settings As System.Windows.Controls.TabItem
    Friend WithEvents TesterScreen As System.Windows.Controls.Grid
    Friend WithEvents textbox As System.Windows.Controls.TextBox
    Friend WithEvents textBox1 As System.Windows.Controls.TextBox
    Friend WithEvents textBox2 As System.Windows.Controls.TextBox
    Friend WithEvents textBox4 As System.Windows.Controls.TextBox
    Friend WithEvents SettingsScreen As System.Windows.Controls.Grid
    Friend WithEvents InfoGrid As System.Windows.Controls.Grid
    Friend WithEvents lbltrials1 As System.Windows.Controls.Label
    Friend WithEvents lblloop1 As System.Windows.Controls.Label
    Friend WithEvents lbltrials2 As System.Windows.Controls.Label
    Friend WithEvents cb_MTL As System.Windows.Controls.ComboBox
    Friend WithEvents cb_Recipient As System.Windows.Controls.ComboBox
    Friend WithEvents cb_Reinforcement As System.Windows.Controls.ComboBox
    Friend WithEvents cb_ReinforcementType As System.Windows.Controls.ComboBox
    Friend WithEvents lblstimnumber As System.Windows.Controls.Label
    Friend WithEvents cb_ITI As System.Windows.Controls.ComboBox
    ''' <summary>
    ''' NumericUpDown.Value is a nullable Double. If it is copied into an Integer with CInt, halves
    ''' round to even, so 2.5 becomes 2, and a null Value has to be dealt with first.
    ''' </summary>
    Friend WithEvents NUDITI As MahApps.Metro.Controls.NumericUpDown
    Friend WithEvents cb_Timeout As System.Windows.Controls.ComboBox
    Friend WithEvents cb_Placement As System.Windows.Controls.ComboBox
    Friend WithEvents cb_Background As System.Windows.Controls.ComboBox
    Friend WithEvents StimGrid As System.Windows.Controls.Grid
    Friend WithEvents ButBrowseStim As System.Windows.Controls.Button
    Friend WithEvents tbStimPath As System.Windows.Controls.TextBox
    Friend WithEvents lblStimNum As System.Windows.Controls.Label
    Friend WithEvents DolData As System.Windows.Controls.DataGrid
    Friend WithEvents PosGrid As System.Windows.Controls.Grid
    Friend WithEvents POSSettings As System.Windows.Controls.Grid
    Friend WithEvents RB1 As System.Windows.Controls.RadioButton
    Friend WithEvents ButSeqLoad As System.Windows.Controls.Button
    Friend WithEvents SeqPath As System.Windows.Controls.TextBox
    Friend WithEvents But_ManualGo As System.Windows.Controls.Button
    Friend WithEvents cb_MUI As System.Windows.Controls.ComboBox
    Friend WithEvents RB2 As System.Windows.Controls.RadioButton
    Friend WithEvents But_Start As System.Windows.Controls.Button
    Friend WithEvents cb_StimNumber As System.Windows.Controls.ComboBox
    Friend WithEvents SeqDataGrid As System.Windows.Controls.DataGrid
    Friend WithEvents LiveView As System.Windows.Controls.TabItem
    Friend WithEvents RewardGrid As System.Windows.Controls.Grid
    Friend WithEvents Rect5 As System.Windows.Shapes.Rectangle
    Friend WithEvents Rect_LVx As System.Windows.Shapes.Rectangle
    Friend WithEvents Rect_LVcheck As System.Windows.Shapes.Rectangle
    Friend WithEvents lbl_LVtrial As System.Windows.Controls.Label
    Friend WithEvents lbl_LVperform As System.Windows.Controls.Label
    Friend WithEvents lblLVStimA As System.Windows.Controls.Label
    Friend WithEvents lblLVStimB As System.Windows.Controls.Label
    Friend WithEvents lblLVStimC As System.Windows.Controls.Label
    Friend WithEvents lblLVStimD As System.Windows.Controls.Label
    Friend WithEvents Rect_StimA As System.Windows.Shapes.Rectangle
    Friend WithEvents Rect_StimB As System.Windows.Shapes.Rectangle
    Friend WithEvents Rect_StimC As System.Windows.Shapes.Rectangle
    Friend WithEvents Rect_StimD As System.Windows.Shapes.Rectangle
    Friend WithEvents Rect_LVMatchChoice As System.Windows.Shapes.Rectangle
    Friend WithEvents Rect_LVDistractorChoice As System.Windows.Shapes.Rectangle
    Friend WithEvents ring3 As Microsoft.Expression.Shapes.Arc
    Friend WithEvents Rect_StimAOut As System.Windows.Shapes.Rectangle
    Friend WithEvents Rect_StimBOut As System.Windows.Shapes.Rectangle
    Friend WithEvents Rect_StimCOut As System.Windows.Shapes.Rectangle
    Friend WithEvents Rect_StimDOut As System.Windows.Shapes.Rectangle
    Friend WithEvents Combinatorics As System.Windows.Controls.TabItem
    Friend WithEvents CombPanel As System.Windows.Controls.Grid
    Friend WithEvents CombScreen As System.Windows.Controls.Grid
    Friend WithEvents textboxre As System.Windows.Controls.TextBox
    Friend WithEvents lbl1sttouch As System.Windows.Controls.Label
    Friend WithEvents lbl2ndtouch As System.Windows.Controls.Label
    Friend WithEvents lbl3rdtouch As System.Windows.Controls.Label
    Friend WithEvents lbl4thtouch As System.Windows.Controls.Label
    Friend WithEvents lbl1sttouchRT As System.Windows.Controls.Label
    Friend WithEvents lbl2ndtouchRT As System.Windows.Controls.Label
    Friend WithEvents lbl3rdtouchRT As System.Windows.Controls.Label
    Friend WithEvents lbl4thtouchRT As System.Windows.Controls.Label
    Friend WithEvents tbLoc1 As System.Windows.Controls.TextBox
    Friend WithEvents tbLoc1square As System.Windows.Controls.TextBox
    Friend WithEvents tbLoc1diamond As System.Windows.Controls.TextBox
    Friend WithEvents tbLocrectangle As System.Windows.Controls.TextBox
    Friend WithEvents tbLocrow3 As System.Windows.Controls.TextBox
    Friend WithEvents tbLoccol3 As System.Windows.Controls.TextBox
    Friend WithEvents tbLocrow2 As System.Windows.Controls.TextBox
    Friend WithEvents tbLoccol2 As System.Windows.Controls.TextBox
    Friend WithEvents lblStimAx As System.Windows.Controls.Label
    Friend WithEvents lblStimBx As System.Windows.Controls.Label
    Friend WithEvents lblStimCx As System.Windows.Controls.Label
    Friend WithEvents lblStimDx As System.Windows.Controls.Label
    Friend WithEvents lblStimAvis As System.Windows.Controls.Label
    Friend WithEvents lblStimBvis As System.Windows.Controls.Label
    Friend WithEvents lblStimCvis As System.Windows.Controls.Label
    Friend WithEvents lblStimDvis As System.Windows.Controls.Label
    Friend WithEvents lblStimAxx As System.Windows.Controls.Label
    Friend WithEvents lblStimBxx As System.Windows.Controls.Label
    Friend WithEvents lblStimCxx As System.Windows.Controls.Label
    Friend WithEvents lblStimDxx As System.Windows.Controls.Label
    Friend WithEvents lblStimApath As System.Windows.Controls.Label
    Friend WithEvents lblStimBpath As System.Windows.Controls.Label
    Friend WithEvents lblStimCpath As System.Windows.Controls.Label
    Friend WithEvents lblStimDpath As System.Windows.Controls.Label
    Friend WithEvents Parameters As System.Windows.Controls.Grid
    Friend WithEvents TrialParameters As System.Windows.Controls.Canvas
    Friend WithEvents BackGrid As System.Windows.Controls.Grid
    Friend WithEvents lblSubject As System.Windows.Controls.Label
    Friend WithEvents lblTask As System.Windows.Controls.Label
    Friend WithEvents lblDateTimeString As System.Windows.Controls.Label
    Friend WithEvents lblcompid As System.Windows.Controls.Label
    Friend WithEvents lblstimfile As System.Windows.Controls.Label
    Friend WithEvents lblseqfile As System.Windows.Controls.Label
    Friend WithEvents lbltrialnum As System.Windows.Controls.Label
    Friend WithEvents lbltrialsetting As System.Windows.Controls.Label
    Friend WithEvents lbltrialtimestamp As System.Windows.Controls.Label
    Friend WithEvents lblMTLcounter As System.Windows.Controls.Label
    Friend WithEvents lblMTL As System.Windows.Controls.Label
    Friend WithEvents lblITIcounter As System.Windows.Controls.Label
    Friend WithEvents lblITI As System.Windows.Controls.Label
    Friend WithEvents lblStimAtag As System.Windows.Controls.Label
    Friend WithEvents lblStimA As System.Windows.Controls.Label
    Friend WithEvents lblStimBtag As System.Windows.Controls.Label
    Friend WithEvents lblStimB As System.Windows.Controls.Label
    Friend WithEvents lblStimCtag As System.Windows.Controls.Label
    Friend WithEvents lblStimC As System.Windows.Controls.Label
    Friend WithEvents lblStimDtag As System.Windows.Controls.Label
    Friend WithEvents lblStimD As System.Windows.Controls.Label
    Friend WithEvents lblRewardTrial As System.Windows.Controls.Label
    Friend WithEvents lblRT As System.Windows.Controls.Label
    Friend WithEvents subject As System.Windows.Controls.ComboBox
    Friend WithEvents DataBoxCanvas As System.Windows.Controls.Grid
    Friend WithEvents UpperBar As System.Windows.Controls.Grid
    Friend WithEvents lbldbsubject As System.Windows.Controls.Label
    Friend WithEvents lbldbtimestring As System.Windows.Controls.Label
    Friend WithEvents LowerBar As System.Windows.Controls.Grid
    Friend WithEvents outerrim As System.Windows.Controls.Border
    Friend WithEvents buttongrid As System.Windows.Controls.Grid
    Friend WithEvents DataBox As System.Windows.Controls.TextBox
    Friend WithEvents HumanScreen As System.Windows.Controls.Grid
    Friend WithEvents g As System.Windows.Controls.Grid
    Friend WithEvents RectStimA As System.Windows.Shapes.Rectangle
    Friend WithEvents RectStimB As System.Windows.Shapes.Rectangle
    Friend WithEvents RectStimC As System.Windows.Shapes.Rectangle
    Friend WithEvents RectStimD As System.Windows.Shapes.Rectangle
    Friend WithEvents Rectangle1 As System.Windows.Shapes.Rectangle
    Friend WithEvents Rectangle2 As System.Windows.Shapes.Rectangle

End Class
