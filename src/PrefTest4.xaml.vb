Imports System
Imports System.Data
Imports System.Collections.Generic
Imports System.IO.Ports
Imports System.Threading
Imports System.Threading.Thread
Imports System.Windows.Media.Animation
Imports System.Timers.Timer
Imports System.ComponentModel.BackgroundWorker
Imports Phidget22
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Shapes
Imports System.Windows.Threading
Imports System.Random
Imports System.Media
Imports ApeTouch.Home.HomePage
Imports Microsoft
Imports System.Windows.Resources
Imports System.Diagnostics
Imports System.Math
Imports System.Windows.Controls.Primitives
Imports MahApps.Metro.Controls

Partial Public Class PrefTest4
    Inherits System.Windows.Controls.Page
    Dim AorM As String 'Variable to determine whether user wants to run a manual session or run full session at once
    Dim Mtrials As Integer 'number of trials to run in manual mode before going to next phase
    ''' <summary>
    ''' Arrays declared with () and no bounds start as Nothing. Indexing them or reading Length
    ''' before assignment throws NullReferenceException.
    ''' </summary>
    Dim POSshuffle As String()
    Dim POSshuffle1 As String()
    Dim POSshuffle2 As String()
    Dim POSshuffle3 As String()
    Dim POSshuffle4 As String()
    Dim POSshuffle5 As String()
    Dim POSshuffle6 As String()
    Dim POSshuffle7 As String()
    Dim rtnlocsquare As String
    Dim rtnlocdiamond As String
    Dim rtnlocrectangle As String
    Dim rtnloc3inrow As String
    Dim rtnloc3incol As String
    Dim rtnloc2inrow As String
    Dim rtnloc2incol As String
    Dim LRRandom As Integer
    Dim RectState As Integer
    Dim correctnum As Integer
    ''' <summary>
    ''' With no As clause this is Object, and it only compiles with Option Strict Off. It starts as
    ''' Nothing, not 0, and arithmetic on it is late-bound.
    ''' </summary>
    Dim FR1counter
    Dim SetLV As Boolean
    Dim seqactive As Boolean
    Dim xy As Integer
    ''' <summary>
    ''' In VB.NET the As Integer applies to every name in the list, so all four are Integer and
    ''' start at 0.
    ''' </summary>
    Dim turn, blackout, trial, bezel As Integer
    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread, not the WPF UI thread, unless
    ''' SynchronizingObject is set. Handlers that touch this page's controls must go through the
    ''' Dispatcher. AutoReset defaults to True, so Elapsed repeats every Interval, and a handler
    ''' that runs longer than Interval can overlap the next call.
    ''' </summary>
    Public WithEvents timer1 As System.Timers.Timer
    Dim tick As Integer
    Dim ITIFlag As Boolean
    ''' <summary>
    ''' Stopwatch timing does not change when the system clock is adjusted, so it suits inter-trial
    ''' and response timing. Declared without New, these three fields are Nothing until assigned,
    ''' and calling Start or reading Elapsed before then throws.
    ''' </summary>
    Dim ITIWatch As Stopwatch
    Dim CRITIticks As Integer
    Dim ResponseWatch As Stopwatch
    Dim Pausewatch As Stopwatch
    ''' <summary>
    ''' Double, so fractional values from Stopwatch elapsed time are kept rather than truncated.
    ''' </summary>
    Dim RT As Double
    ''' <summary>
    ''' DateTime is a value type, so these start at DateTime.MinValue rather than Nothing. A string
    ''' formatted from them before assignment shows that minimum value instead of failing.
    ''' </summary>
    Dim mydate As DateTime
    Dim datestring As String
    Dim mytime As DateTime
    Dim mytimestring As String
    ''' <summary>
    ''' Booleans start False, so each flag reads as cleared until something sets it.
    ''' </summary>
    Dim forcecorrectflag As Boolean
    Dim correctflag As Boolean
    Dim checksave As Boolean
    ''' <summary>
    ''' All three are Integer and start at 0, so a zero ITI, timeout or delay is indistinguishable
    ''' from a setting never read.
    ''' </summary>
    Dim ITI, Timeout, delay As Integer
    Dim stimcount, stimcount1 As Integer
    ''' <summary>
    ''' Elements of Object arrays hold boxed values. Reading a number or string back out needs a
    ''' conversion, which is late-bound when Option Strict is Off.
    ''' </summary>
    Dim stimarray() As Object
    Dim stimarray1() As Object
    Dim StimTagArray() As Object
    ''' <summary>
    ''' Nothing until a DataTable is created, so adding rows or columns before that throws.
    ''' </summary>
    Dim dtable As DataTable
    Dim seqtable As DataTable
    Dim data_array As String()
    ''' <summary>
    ''' Nothing until a new List is assigned. Add on the field before that throws.
    ''' </summary>
    Dim buffer As List(Of String)
    Dim AB1shuffle As String()
    Dim arrayshuffle1 As String()
    ''' <summary>
    ''' All eight are String and start as Nothing, not as an empty string.
    ''' </summary>
    Dim rtn, rtn1, rtn2, rtn3, rtn4, rtn5, rtn6, rtn7 As String
    Dim stimtouchcount As Integer

    ''' <summary>
    ''' A WithEvents field typed as this page's own class. Handles clauses naming Win1 receive
    ''' events from whichever instance is assigned, and assigning Nothing detaches them.
    ''' </summary>
    Friend WithEvents Win1 As PrefTest4
    ''' <summary>
    ''' Handles clauses that name these WithEvents fields bind to whichever object the field
    ''' currently holds. Assigning a different control moves the handlers to it, and assigning
    ''' Nothing unhooks them.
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
    Friend WithEvents ExtSettings As System.Windows.Controls.TabItem
    Friend WithEvents NUDITIA As MahApps.Metro.Controls.NumericUpDown
    Friend WithEvents NUDITIB As MahApps.Metro.Controls.NumericUpDown
    Friend WithEvents NUDITIC As MahApps.Metro.Controls.NumericUpDown
    Friend WithEvents NUDITID As MahApps.Metro.Controls.NumericUpDown
    Friend WithEvents checkbox_ITIColor As System.Windows.Controls.CheckBox
    Friend WithEvents cb_A_color As System.Windows.Controls.ComboBox
    Friend WithEvents cb_B_color As System.Windows.Controls.ComboBox
    Friend WithEvents cb_C_color As System.Windows.Controls.ComboBox
    Friend WithEvents cb_D_color As System.Windows.Controls.ComboBox
    Friend WithEvents soundbox As System.Windows.Controls.Grid
    Friend WithEvents bsoundA As System.Windows.Controls.Button
    Friend WithEvents testASound As System.Windows.Controls.Button
    Friend WithEvents clearASound As System.Windows.Controls.Button
    Friend WithEvents soundAtxt As System.Windows.Controls.TextBox
    Friend WithEvents soundAnametxt As System.Windows.Controls.TextBox
    Friend WithEvents bsoundB As System.Windows.Controls.Button
    Friend WithEvents testBSound As System.Windows.Controls.Button
    Friend WithEvents clearBSound As System.Windows.Controls.Button
    Friend WithEvents soundBtxt As System.Windows.Controls.TextBox
    Friend WithEvents soundBnametxt As System.Windows.Controls.TextBox
    Friend WithEvents bsoundC As System.Windows.Controls.Button
    Friend WithEvents testCSound As System.Windows.Controls.Button
    Friend WithEvents clearCSound As System.Windows.Controls.Button
    Friend WithEvents soundCtxt As System.Windows.Controls.TextBox
    Friend WithEvents soundCnametxt As System.Windows.Controls.TextBox
    Friend WithEvents bsoundD As System.Windows.Controls.Button
    Friend WithEvents testDSound As System.Windows.Controls.Button
    Friend WithEvents clearDSound As System.Windows.Controls.Button
    Friend WithEvents soundDtxt As System.Windows.Controls.TextBox
    Friend WithEvents soundDnametxt As System.Windows.Controls.TextBox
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
    ''' <summary>
    ''' Arc comes from the Microsoft.Expression.Drawing assembly, which must ship alongside the
    ''' application for this field's type to load.
    ''' </summary>
    Friend WithEvents ring3 As Microsoft.Expression.Shapes.Arc
    Friend WithEvents Rect_StimAOut As System.Windows.Shapes.Rectangle
    Friend WithEvents Rect_StimBOut As System.Windows.Shapes.Rectangle
    Friend WithEvents Rect_StimCOut As System.Windows.Shapes.Rectangle
    Friend WithEvents Rect_StimDOut As System.Windows.Shapes.Rectangle
    Friend WithEvents Combinatorics As System.Windows.Controls.TabItem
    Friend WithEvents CombPanel As System.Windows.Controls.Grid
    Friend WithEvents CombScreen As System.Windows.Controls.Grid
    Friend WithEvents textboxre As System.Windows.Controls.TextBox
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
    Friend WithEvents lblstimchoice1 As System.Windows.Controls.Label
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
    Friend WithEvents lblStimChoice As System.Windows.Controls.Label
    Friend WithEvents subject As System.Windows.Controls.ComboBox
    Friend WithEvents DataBoxCanvas As System.Windows.Controls.Grid
    Friend WithEvents UpperBar As System.Windows.Controls.Grid
    Friend WithEvents lbldbsubject As System.Windows.Controls.Label
    Friend WithEvents lbldbtimestring As System.Windows.Controls.Label
    Friend WithEvents LowerBar As System.Windows.Controls.Grid
    Friend WithEvents outerrim As System.Windows.Controls.Border
    Friend WithEvents buttongrid As System.Windows.Controls.Grid
    Friend WithEvents DataBox As System.Windows.Controls.TextBox
    Friend WithEvents lblitiflag As System.Windows.Controls.Label
    Friend WithEvents HumanScreen As System.Windows.Controls.Grid
    Friend WithEvents g As System.Windows.Controls.Grid
    Friend WithEvents RectStimA As System.Windows.Shapes.Rectangle
    Friend WithEvents RectStimB As System.Windows.Shapes.Rectangle
    Friend WithEvents RectStimC As System.Windows.Shapes.Rectangle
    Friend WithEvents RectStimD As System.Windows.Shapes.Rectangle
    Friend WithEvents Rectangle1 As System.Windows.Shapes.Rectangle
    Friend WithEvents Rectangle2 As System.Windows.Shapes.Rectangle

End Class
