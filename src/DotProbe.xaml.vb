Imports System.Data
Imports Microsoft.VisualBasic.FileIO
Imports System.Windows.Input

Partial Public Class DotProbe
    Inherits System.Windows.Controls.Page

    Dim AorM As String
    Dim Mtrials As Integer
    Dim POSshuffle() As String
    Dim POSshuffle1() As String
    Dim LRRandom As Integer
    Dim RectState As Integer ' rectangle controls the Dolphin's touch
    Dim correctnum As Integer
    ''' <summary>
    ''' Typed As Object, so any member or arithmetic use of this field is late-bound and type
    ''' mismatches appear only at run time.
    ''' </summary>
    Dim FR1counter As Object
    Dim SetLV As Boolean
    Dim seqactive As Boolean
    Dim xy As Integer
    Dim turn As Integer 'keeps track of touch responses within a trial
    ''' <summary>
    ''' Starts at 0, the Integer default, so the flag=0 case applies from the moment the page is
    ''' created until code sets it.
    ''' </summary>
    Dim blackout As Integer 'variable that keeps screen from accepting touches while flag =0
    Dim trial As Integer 'keeps track of if the current Pos reset or not
    ''' <summary>
    ''' Starts at 0, the Integer default, so the off state holds until code sets it.
    ''' </summary>
    Dim bezel As Integer 'keeps track if LR backlight is on or off (1 is on, 0 is off)
    ''' <summary>
    ''' Elapsed fires on a thread-pool thread, because WPF elements offer no SynchronizingObject.
    ''' Any handler that touches controls on this page must go through the Dispatcher, or WPF throws
    ''' InvalidOperationException.
    ''' </summary>
    Friend WithEvents timer1 As Timers.Timer
    ''' <summary>
    ''' Integer counter: going past 2,147,483,647 raises OverflowException under VB's default
    ''' overflow checking.
    ''' </summary>
    Dim tick As Integer
    ''' <summary>
    ''' These stopwatches are declared without New, so each stays Nothing until it is created.
    ''' Calling Start, Stop or Elapsed before that throws NullReferenceException.
    ''' </summary>
    Dim durationWatch As Stopwatch ' keeps track of stimulus emission duration; records duration reached before touch
    Dim TimeoutWatch As Stopwatch
    Dim CRtimeoutticks As Integer
    Dim DelayWatch As Stopwatch
    Dim CRdelayticks As Integer
    Dim ITIWatch As Stopwatch
    Dim CRITIticks As Integer
    Dim ResponseWatch As Stopwatch
    Dim Pausewatch As Stopwatch
    Dim RT As Double
    ''' <summary>
    ''' Date is a value type, so these default to the minimum Date and are never Nothing. An unset
    ''' value cannot be found with a Nothing check.
    ''' </summary>
    Dim mydate As Date
    Dim datestring As String
    Dim mytime As Date
    Dim mytimestring As String
    ''' <summary>
    ''' Boolean fields start False until code sets them.
    ''' </summary>
    Dim forcecorrectflag As Boolean
    Dim correctflag As Boolean
    Dim checksave As Boolean
    Dim ITI As Integer
    Dim Timeout As Integer
    Dim delay As Integer
    Dim stimcount As Integer
    Dim stimcount1 As Integer
    ''' <summary>
    ''' Arrays declared without bounds stay Nothing until ReDim or assignment. This covers the stim,
    ''' tag, shuffle, data_array and tdata fields, so reading Length or an index before loading
    ''' throws.
    ''' </summary>
    Dim stimarray() As Object
    Dim stimarray1() As Object
    ''' <summary>
    ''' Tables stay Nothing until assigned, so any row or column access before loading throws
    ''' NullReferenceException.
    ''' </summary>
    Dim dtable As DataTable
    Dim dtable1 As DataTable
    Dim seqtable As DataTable
    Dim data_array As String()
    ''' <summary>
    ''' The list is Nothing until created with New, so Add before that throws.
    ''' </summary>
    Dim buffer As List(Of String)
    Dim AB1shuffle() As String
    Dim arrayshuffle1() As String
    Dim rtn As String
    Dim rtn1 As String
    Dim rtn2 As String
    Dim tdata(,) As Object

    ''' <summary>
    ''' Handles clauses on a WithEvents field follow whatever object it holds. Assigning a new
    ''' instance detaches the handlers from the old one and attaches them to the new one.
    ''' </summary>
    Friend WithEvents Win1 As DotProbe
    Friend WithEvents WholeGrid As System.Windows.Controls.Grid
    Friend WithEvents ControlScreen As System.Windows.Controls.Canvas
    Friend WithEvents Elements As System.Windows.Controls.Grid
    Friend WithEvents MiniViewer As System.Windows.Controls.Grid
    Friend WithEvents CHCanvas As System.Windows.Controls.Canvas
    Friend WithEvents GridCH As System.Windows.Controls.Grid
    Friend WithEvents RectCH As System.Windows.Shapes.Rectangle
    Friend WithEvents miniview_border As System.Windows.Controls.Border
    Friend WithEvents miniview As System.Windows.Shapes.Rectangle
    Friend WithEvents miniview1 As System.Windows.Controls.Grid
    Friend WithEvents miniview2 As System.Windows.Controls.Grid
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
    Friend WithEvents SettingsPanel As System.Windows.Controls.Grid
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
    ''' <summary>
    ''' SelectedItem on these combo boxes is Nothing until a choice is made, so reading it before a
    ''' selection needs a Nothing check.
    ''' </summary>
    Friend WithEvents cb_ITI As System.Windows.Controls.ComboBox
    ''' <summary>
    ''' Value on these NumericUpDown controls is a nullable Double, so a cleared box gives Nothing
    ''' rather than 0. Convert with a fallback before using it as a size or duration.
    ''' </summary>
    Friend WithEvents NUDDotSize As MahApps.Metro.Controls.NumericUpDown
    Friend WithEvents NUDDuration As MahApps.Metro.Controls.NumericUpDown
    Friend WithEvents NUDITI As MahApps.Metro.Controls.NumericUpDown
    Friend WithEvents cb_Timeout As System.Windows.Controls.ComboBox
    Friend WithEvents ButReset As System.Windows.Controls.Button
    Friend WithEvents StimGrid As System.Windows.Controls.Grid
    Friend WithEvents ButBrowseStim As System.Windows.Controls.Button
    Friend WithEvents tbStimPath As System.Windows.Controls.TextBox
    Friend WithEvents ButBrowseStim1 As System.Windows.Controls.Button
    Friend WithEvents tbStimPath1 As System.Windows.Controls.TextBox
    Friend WithEvents DolData1 As System.Windows.Controls.DataGrid
    Friend WithEvents DolData As System.Windows.Controls.DataGrid
    Friend WithEvents PosGrid As System.Windows.Controls.Grid
    Friend WithEvents POSSettings As System.Windows.Controls.Grid
    Friend WithEvents ButSeqLoad As System.Windows.Controls.Button
    Friend WithEvents SeqPath As System.Windows.Controls.TextBox
    Friend WithEvents But_ManualGo As System.Windows.Controls.Button
    Friend WithEvents cb_MUI As System.Windows.Controls.ComboBox
    Friend WithEvents cb_Loop As System.Windows.Controls.ComboBox
    Friend WithEvents SeqDataGrid As System.Windows.Controls.DataGrid
    Friend WithEvents LiveView As System.Windows.Controls.TabItem
    Friend WithEvents Rect_LVx As System.Windows.Shapes.Rectangle
    Friend WithEvents Rect_LVcheck As System.Windows.Shapes.Rectangle
    Friend WithEvents lbl_LVtrial As System.Windows.Controls.Label
    Friend WithEvents lbl_LVtrialNum As System.Windows.Controls.Label
    Friend WithEvents lbl_LVcorrectnum As System.Windows.Controls.Label
    Friend WithEvents lbl_LVtrial1 As System.Windows.Controls.Label
    Friend WithEvents lbl_LVperform As System.Windows.Controls.Label
    Friend WithEvents R1 As System.Windows.Shapes.Rectangle
    Friend WithEvents R2 As System.Windows.Shapes.Rectangle
    Friend WithEvents R3 As System.Windows.Shapes.Rectangle
    Friend WithEvents R4 As System.Windows.Shapes.Rectangle
    Friend WithEvents R5 As System.Windows.Shapes.Rectangle
    Friend WithEvents R6 As System.Windows.Shapes.Rectangle
    Friend WithEvents Rect_LVSample As System.Windows.Shapes.Rectangle
    Friend WithEvents Rect_LVMatch As System.Windows.Shapes.Rectangle
    Friend WithEvents Rect_LVDistractor As System.Windows.Shapes.Rectangle
    Friend WithEvents Rect_LVMatchChoice As System.Windows.Shapes.Rectangle
    Friend WithEvents Rect_LVDistractorChoice As System.Windows.Shapes.Rectangle
    Friend WithEvents ring1 As Microsoft.Expression.Shapes.Arc
    Friend WithEvents ring2 As Microsoft.Expression.Shapes.Arc
    Friend WithEvents ring3 As Microsoft.Expression.Shapes.Arc
    Friend WithEvents Combinatorics As System.Windows.Controls.TabItem
    Friend WithEvents CombPanel As System.Windows.Controls.Grid
    Friend WithEvents CombScreen As System.Windows.Controls.Grid
    Friend WithEvents lblstim1locpath As System.Windows.Controls.Label
    Friend WithEvents lblstim2locpath As System.Windows.Controls.Label
    Friend WithEvents lblMatlocvis As System.Windows.Controls.Label
    Friend WithEvents lblDisLocvis As System.Windows.Controls.Label
    Friend WithEvents lblMatlocpath As System.Windows.Controls.Label
    Friend WithEvents lblDisLocpath As System.Windows.Controls.Label
    Friend WithEvents Parameters As System.Windows.Controls.Grid
    Friend WithEvents TrialParameters As System.Windows.Controls.Canvas
    Friend WithEvents BackGrid As System.Windows.Controls.Grid
    Friend WithEvents lblTask As System.Windows.Controls.Label
    Friend WithEvents lblDateTimeString As System.Windows.Controls.Label
    Friend WithEvents lblcompid As System.Windows.Controls.Label
    Friend WithEvents lblstimfile As System.Windows.Controls.Label
    Friend WithEvents lblstim2file As System.Windows.Controls.Label
    Friend WithEvents lblseqfile As System.Windows.Controls.Label
    Friend WithEvents lbltrialnum As System.Windows.Controls.Label
    Friend WithEvents lbltrialsetting As System.Windows.Controls.Label
    Friend WithEvents lbltrialtimestamp As System.Windows.Controls.Label
    Friend WithEvents lblDotSize As System.Windows.Controls.Label
    Friend WithEvents lbldurationcounter As System.Windows.Controls.Label
    Friend WithEvents lblDuration As System.Windows.Controls.Label
    Friend WithEvents lblITIcounter As System.Windows.Controls.Label
    Friend WithEvents lblITI As System.Windows.Controls.Label
    Friend WithEvents lblstim1tag As System.Windows.Controls.Label
    Friend WithEvents lblstim1side As System.Windows.Controls.Label
    Friend WithEvents lblstim1 As System.Windows.Controls.Label
    Friend WithEvents lblstim2tag As System.Windows.Controls.Label
    Friend WithEvents lblstim2side As System.Windows.Controls.Label
    Friend WithEvents lblstim2 As System.Windows.Controls.Label
    Friend WithEvents lblDotSide As System.Windows.Controls.Label
    Friend WithEvents lblRT As System.Windows.Controls.Label
    Friend WithEvents lblCorrect As System.Windows.Controls.Label
    Friend WithEvents lblSubject As System.Windows.Controls.Label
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
    Friend WithEvents Startkey As System.Windows.Shapes.Rectangle
    Friend WithEvents RectLeft As System.Windows.Shapes.Rectangle
    Friend WithEvents DotLeft As System.Windows.Shapes.Ellipse
    Friend WithEvents RectRight As System.Windows.Shapes.Rectangle
    Friend WithEvents DotRight As System.Windows.Shapes.Ellipse
    Friend WithEvents Rectangle1 As System.Windows.Shapes.Rectangle
    Friend WithEvents Rectangle2 As System.Windows.Shapes.Rectangle
End Class
