Imports System.Timers
Imports System.Windows.Threading

Partial Public Class PrefTest1
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' Every Integer field on this page starts at 0 and keeps its value for the life of the page
    ''' instance, so a new run on the same instance starts from whatever the last run left unless
    ''' the counters are reset.
    ''' </summary>
    Private xy As Integer 'Variable for calculating X and Y coordinate
    Private turn As Integer 'Variable for calculating turns
    Private blackout As Integer 'Variable for black-out screen
    Private trial As Integer 'Variable for trial counts
    Private bezel As Integer 'Variable for bezel screen
    ''' <summary>
    ''' With only System.Timers and System.Windows.Threading imported, Timer here is
    ''' System.Timers.Timer, not a DispatcherTimer. Its Elapsed event is raised on a thread-pool
    ''' thread unless SynchronizingObject is set, so any handler that touches the labels, shapes or
    ''' canvases below has to go through the page's Dispatcher. WithEvents lets a Handles
    ''' timer1.Elapsed clause attach automatically whenever this field is assigned.
    ''' </summary>
    Friend WithEvents timer1 As Timer
    Private tick As Integer
    ''' <summary>
    ''' One As clause covers the whole list, so all four are Stopwatch. Each stays Nothing until it
    ''' is created, and calling Start, Stop or Elapsed on one before that throws
    ''' NullReferenceException.
    ''' </summary>
    Private ResponseWatch, ResponseWatch2, Pausewatch, ITIwatch As Stopwatch
    Private RT As Double
    ''' <summary>
    ''' DateTime fields default to DateTime.MinValue, not the current time, so they must be set
    ''' before being formatted into the string fields below.
    ''' </summary>
    Private mydate As DateTime
    Private datestring As String
    Private mytime As DateTime
    Private mytimestring As String
    ''' <summary>
    ''' Both flags start False, and nothing here clears them between trials.
    ''' </summary>
    Private dot1touch As Boolean
    Private dot2touch As Boolean
    Private forcecorrectflag As Boolean
    ''' <summary>
    ''' The parentheses on each name make both of them String arrays. With no bounds given they stay
    ''' Nothing until assigned or ReDim'd, so reading Length or an element before that throws
    ''' NullReferenceException. The same holds for the four AB/arrayshuffle pairs below.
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

    ''' <summary>
    ''' A Handles clause on any WithEvents field below is attached to whatever object the field
    ''' currently holds. Assigning the field again moves those handlers to the new object, and while
    ''' the field is Nothing no handler runs. Win1 is typed as this page class itself.
    ''' </summary>
    Friend WithEvents Win1 As PrefTest1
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
    Friend WithEvents Parameters As System.Windows.Controls.Grid
    Friend WithEvents TrialParameters As System.Windows.Controls.Canvas
    Friend WithEvents BackGrid As System.Windows.Controls.Grid
    Friend WithEvents lblSubject As System.Windows.Controls.Label
    Friend WithEvents lblTask As System.Windows.Controls.Label
    Friend WithEvents lblDateTimeString As System.Windows.Controls.Label
    Friend WithEvents lblcompid As System.Windows.Controls.Label
    Friend WithEvents lbltrialnum As System.Windows.Controls.Label
    Friend WithEvents lbltrialsetting As System.Windows.Controls.Label
    Friend WithEvents lbltrialtimestamp As System.Windows.Controls.Label
    Friend WithEvents lblMTLcounter As System.Windows.Controls.Label
    Friend WithEvents lblMTL As System.Windows.Controls.Label
    Friend WithEvents lblITIcounter As System.Windows.Controls.Label
    Friend WithEvents lblITI As System.Windows.Controls.Label
    Friend WithEvents lblAName As System.Windows.Controls.Label
    Friend WithEvents lblBName As System.Windows.Controls.Label
    Friend WithEvents lblX1Coor As System.Windows.Controls.Label
    Friend WithEvents lblY1Coor As System.Windows.Controls.Label
    Friend WithEvents lblX2Coor As System.Windows.Controls.Label
    Friend WithEvents lblY2Coor As System.Windows.Controls.Label
    Friend WithEvents lblFirstRT As System.Windows.Controls.Label
    Friend WithEvents lblSecondRT As System.Windows.Controls.Label
    Friend WithEvents lbltest1 As System.Windows.Controls.Label
    Friend WithEvents subject As System.Windows.Controls.ComboBox
    Friend WithEvents DataBoxCanvas As System.Windows.Controls.Grid
    Friend WithEvents UpperBar As System.Windows.Controls.Grid
    Friend WithEvents lbldbsubject As System.Windows.Controls.Label
    Friend WithEvents lbldbtimestring As System.Windows.Controls.Label
    Friend WithEvents LowerBar As System.Windows.Controls.Grid
    Friend WithEvents outerrim As System.Windows.Controls.Border
    Friend WithEvents buttongrid As System.Windows.Controls.Grid
    Friend WithEvents DataBox As System.Windows.Controls.TextBox
    Friend WithEvents tbPairings As System.Windows.Controls.TextBox
    Friend WithEvents controls As System.Windows.Controls.Grid
    Friend WithEvents TabControl As System.Windows.Controls.TabControl
    Friend WithEvents Settings As System.Windows.Controls.TabItem
    Friend WithEvents SG_PrefFC As System.Windows.Controls.Grid
    Friend WithEvents lblpt1ABProduct As System.Windows.Controls.Label
    Friend WithEvents lblloop As System.Windows.Controls.Label
    Friend WithEvents lblloopnum As System.Windows.Controls.Label
    Friend WithEvents cb_pt1_loop As System.Windows.Controls.ComboBox
    Friend WithEvents lbltrialnumber As System.Windows.Controls.Label
    Friend WithEvents cb_PT1_Arr As System.Windows.Controls.ComboBox
    Friend WithEvents cb_pt1_ITI As System.Windows.Controls.ComboBox
    Friend WithEvents cb_MTL As System.Windows.Controls.ComboBox
    Friend WithEvents cb_pt1_RecID As System.Windows.Controls.ComboBox
    Friend WithEvents cb_PT1_Back As System.Windows.Controls.ComboBox
    Friend WithEvents lblfp As System.Windows.Controls.Label
    Friend WithEvents lblpt1folderpath As System.Windows.Controls.Label
    Friend WithEvents but_PT1_browse As System.Windows.Controls.Button
    Friend WithEvents PT1_Border1 As System.Windows.Controls.Border
    Friend WithEvents PT1_Border2 As System.Windows.Controls.Border
    Friend WithEvents PT1_Border3 As System.Windows.Controls.Border
    Friend WithEvents PT1_Border4 As System.Windows.Controls.Border
    Friend WithEvents Line12 As System.Windows.Shapes.Line
    Friend WithEvents Line23 As System.Windows.Shapes.Line
    Friend WithEvents Line34 As System.Windows.Shapes.Line
    Friend WithEvents LineA1B1 As System.Windows.Shapes.Line
    Friend WithEvents LineA2B2 As System.Windows.Shapes.Line
    Friend WithEvents LineA3B3 As System.Windows.Shapes.Line
    Friend WithEvents LineA4B4 As System.Windows.Shapes.Line
    Friend WithEvents LineA1B2 As System.Windows.Shapes.Line
    Friend WithEvents LineA1B3 As System.Windows.Shapes.Line
    Friend WithEvents LineA1B4 As System.Windows.Shapes.Line
    Friend WithEvents LineA2B1 As System.Windows.Shapes.Line
    Friend WithEvents LineA3B1 As System.Windows.Shapes.Line
    Friend WithEvents LineA4B1 As System.Windows.Shapes.Line
    Friend WithEvents LineA2B3 As System.Windows.Shapes.Line
    Friend WithEvents LineA2B4 As System.Windows.Shapes.Line
    Friend WithEvents LineA3B2 As System.Windows.Shapes.Line
    Friend WithEvents LineA4B2 As System.Windows.Shapes.Line
    Friend WithEvents LineA4B3 As System.Windows.Shapes.Line
    Friend WithEvents LineA3B4 As System.Windows.Shapes.Line
    Friend WithEvents RB_PT1_1 As System.Windows.Controls.RadioButton
    Friend WithEvents RB_PT1_2 As System.Windows.Controls.RadioButton
    Friend WithEvents RB_PT1_3 As System.Windows.Controls.RadioButton
    Friend WithEvents RB_PT1_4 As System.Windows.Controls.RadioButton
    Friend WithEvents CB12_Divider As System.Windows.Controls.CheckBox
    Friend WithEvents CB23_Divider As System.Windows.Controls.CheckBox
    Friend WithEvents CB34_Divider As System.Windows.Controls.CheckBox
    Friend WithEvents cb_pt1_A1 As System.Windows.Controls.ComboBox
    Friend WithEvents cb_pt1_A2 As System.Windows.Controls.ComboBox
    Friend WithEvents cb_pt1_A3 As System.Windows.Controls.ComboBox
    Friend WithEvents cb_pt1_A4 As System.Windows.Controls.ComboBox
    Friend WithEvents rect_pt1_A1 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt1_A2 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt1_A3 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt1_A4 As System.Windows.Shapes.Rectangle
    Friend WithEvents cb_pt1_B1 As System.Windows.Controls.ComboBox
    Friend WithEvents cb_pt1_B2 As System.Windows.Controls.ComboBox
    Friend WithEvents cb_pt1_B3 As System.Windows.Controls.ComboBox
    Friend WithEvents cb_pt1_B4 As System.Windows.Controls.ComboBox
    Friend WithEvents rect_pt1_B1 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt1_B2 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt1_B3 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt1_B4 As System.Windows.Shapes.Rectangle
    Friend WithEvents LiveView As System.Windows.Controls.TabItem
    Friend WithEvents lblcomcurtrial As System.Windows.Controls.Label
    Friend WithEvents lblcomcurcombo As System.Windows.Controls.Label
    Friend WithEvents lblcomcurrA As System.Windows.Controls.Label
    Friend WithEvents lblcomcurrB As System.Windows.Controls.Label
    Friend WithEvents lblcomnxttrial As System.Windows.Controls.Label
    Friend WithEvents lblcomnxtcombo As System.Windows.Controls.Label
    Friend WithEvents lblcomnxtA As System.Windows.Controls.Label
    Friend WithEvents lblcomnxtB As System.Windows.Controls.Label
    Friend WithEvents lblARect As System.Windows.Controls.Label
    Friend WithEvents ARect As System.Windows.Shapes.Rectangle
    Friend WithEvents lblBRect As System.Windows.Controls.Label
    Friend WithEvents BRect As System.Windows.Shapes.Rectangle
    Friend WithEvents CheckA As System.Windows.Shapes.Rectangle
    Friend WithEvents CheckB As System.Windows.Shapes.Rectangle
    Friend WithEvents Check1stA As System.Windows.Shapes.Rectangle
    Friend WithEvents Check1stB As System.Windows.Shapes.Rectangle
    Friend WithEvents Check2ndA As System.Windows.Shapes.Rectangle
    Friend WithEvents Check2ndB As System.Windows.Shapes.Rectangle
    Friend WithEvents Combinatorics As System.Windows.Controls.TabItem
    Friend WithEvents lblback As System.Windows.Controls.Label
    Friend WithEvents lblarrangement As System.Windows.Controls.Label
    Friend WithEvents SliderControl As System.Windows.Controls.Grid
    Friend WithEvents lbldotsize As System.Windows.Controls.Label
    Friend WithEvents dotslider As System.Windows.Controls.Slider
    Friend WithEvents HumanScreen As System.Windows.Controls.Canvas
    Friend WithEvents Dot As System.Windows.Shapes.Rectangle
    Friend WithEvents Dot2 As System.Windows.Shapes.Rectangle
    Friend WithEvents Rectangle1 As System.Windows.Shapes.Rectangle
    Friend WithEvents Rectangle2 As System.Windows.Shapes.Rectangle

End Class
