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
    ''' Qualified as Timers.Timer because System.Threading and System.Timers, both imported, each
    ''' define a Timer type, so a bare Timer would be ambiguous. Its Elapsed event is raised on a
    ''' thread-pool thread unless SynchronizingObject is set. Any handler that reads or changes the
    ''' page's controls must therefore go through the Dispatcher. Because the field is WithEvents,
    ''' assigning a new Timer to it moves every Handles-bound handler to the new instance.
    ''' </summary>
    Friend WithEvents timer1 As Timers.Timer
    Dim tick As Integer

    ''' <summary>
    ''' These are declared without New, so each is Nothing until assigned, and calling Start or
    ''' reading Elapsed before then throws NullReferenceException. A Stopwatch keeps adding to
    ''' Elapsed across Stop and Start, so a per-trial interval needs Reset or Restart first.
    ''' Otherwise it includes earlier time.
    ''' </summary>
    Dim MTLWatch As System.Diagnostics.Stopwatch
    Dim ResponseWatch As System.Diagnostics.Stopwatch
    Dim ResponseWatch2 As System.Diagnostics.Stopwatch
    Dim Pausewatch As System.Diagnostics.Stopwatch
    Dim ITIwatch As System.Diagnostics.Stopwatch
    Dim RT As Double

    ''' <summary>
    ''' Until assigned, the DateTime fields hold DateTime.MinValue and the string fields hold
    ''' Nothing.
    ''' </summary>
    Dim mydate As DateTime
    Dim datestring As String
    Dim mytime As DateTime
    Dim mytimestring As String

    ''' <summary>
    ''' Both start False when the page is constructed.
    ''' </summary>
    Dim dot1touch As Boolean
    Dim dot2touch As Boolean

    Dim forcecorrectflag As Boolean

    ''' <summary>
    ''' This block repeats four more times with the same shape: two string arrays, a counter and a
    ''' string. The arrays are declared without bounds, so each is Nothing until assigned or
    ''' ReDim'd, and reading Length or indexing it before then throws. The counters start at 0.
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

    ''' <summary>
    ''' Being WithEvents, a Handles clause on any of these members stays attached to whatever object
    ''' the field currently refers to. Setting a field to Nothing or to another element detaches the
    ''' old object's handlers and attaches the new one's.
    ''' </summary>
    Friend WithEvents Win1 As PrefTest2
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
    Friend WithEvents SG_PrefOrder As System.Windows.Controls.Grid
    Friend WithEvents lblpt2ABProduct As System.Windows.Controls.Label
    Friend WithEvents lblpt2loop As System.Windows.Controls.Label
    Friend WithEvents lblpt2loopnum As System.Windows.Controls.Label
    Friend WithEvents cb_pt2_loop As System.Windows.Controls.ComboBox
    Friend WithEvents lblpt2trialnumber As System.Windows.Controls.Label
    Friend WithEvents cb_PT2_Arr As System.Windows.Controls.ComboBox
    Friend WithEvents cb_pt2_ITI As System.Windows.Controls.ComboBox
    Friend WithEvents cb_MTL As System.Windows.Controls.ComboBox
    Friend WithEvents cb_pt2_RecID As System.Windows.Controls.ComboBox
    Friend WithEvents cb_PT2_Back As System.Windows.Controls.ComboBox
    Friend WithEvents lblfp As System.Windows.Controls.Label
    Friend WithEvents lblpt2folderpath As System.Windows.Controls.Label
    Friend WithEvents but_PT2_browse As System.Windows.Controls.Button
    Friend WithEvents PT2_Border1 As System.Windows.Controls.Border
    Friend WithEvents PT2_Border2 As System.Windows.Controls.Border
    Friend WithEvents PT2_Border3 As System.Windows.Controls.Border
    Friend WithEvents PT2_Border4 As System.Windows.Controls.Border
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
    Friend WithEvents RB_PT2_1 As System.Windows.Controls.RadioButton
    Friend WithEvents RB_PT2_2 As System.Windows.Controls.RadioButton
    Friend WithEvents RB_PT2_3 As System.Windows.Controls.RadioButton
    Friend WithEvents RB_PT2_4 As System.Windows.Controls.RadioButton
    Friend WithEvents CB12_Divider As System.Windows.Controls.CheckBox
    Friend WithEvents CB23_Divider As System.Windows.Controls.CheckBox
    Friend WithEvents CB34_Divider As System.Windows.Controls.CheckBox
    Friend WithEvents cb_pt2_A1 As System.Windows.Controls.ComboBox
    Friend WithEvents cb_pt2_A2 As System.Windows.Controls.ComboBox
    Friend WithEvents cb_pt2_A3 As System.Windows.Controls.ComboBox
    Friend WithEvents cb_pt2_A4 As System.Windows.Controls.ComboBox
    Friend WithEvents rect_pt2_A1 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt2_A2 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt2_A3 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt2_A4 As System.Windows.Shapes.Rectangle
    Friend WithEvents cb_pt2_B1 As System.Windows.Controls.ComboBox
    Friend WithEvents cb_pt2_B2 As System.Windows.Controls.ComboBox
    Friend WithEvents cb_pt2_B3 As System.Windows.Controls.ComboBox
    Friend WithEvents cb_pt2_B4 As System.Windows.Controls.ComboBox
    Friend WithEvents rect_pt2_B1 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt2_B2 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt2_B3 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt2_B4 As System.Windows.Shapes.Rectangle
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
    Friend WithEvents tb_AB1 As System.Windows.Controls.TextBox
    Friend WithEvents tb_AB2 As System.Windows.Controls.TextBox
    Friend WithEvents tb_AB3 As System.Windows.Controls.TextBox
    Friend WithEvents tb_AB4 As System.Windows.Controls.TextBox
    Friend WithEvents SliderControl As System.Windows.Controls.Grid
    Friend WithEvents lbldotsize As System.Windows.Controls.Label
    Friend WithEvents dotslider As System.Windows.Controls.Slider
    Friend WithEvents HumanScreen As System.Windows.Controls.Canvas
    Friend WithEvents Dot As System.Windows.Shapes.Rectangle
    Friend WithEvents Dot2 As System.Windows.Shapes.Rectangle
    Friend WithEvents Rectangle1 As System.Windows.Shapes.Rectangle
    Friend WithEvents Rectangle2 As System.Windows.Shapes.Rectangle

End Class
