Imports System.IO.Ports
Imports System.Timers
Imports System.Diagnostics
Imports System.Threading
Imports System.Math


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class PrefTest3
    Inherits System.Windows.Controls.Page
    Implements System.Windows.Markup.IComponentConnector

    Dim xy As Integer
    Dim turn As Integer
    Dim blackout As Integer
    Dim trial As Integer
    Dim bezel As Integer
    ''' <summary>
    ''' System.Timers and System.Threading both define a Timer type, and both are imported, so a
    ''' bare Timer would be ambiguous and would not compile; these fields must keep the fully
    ''' qualified name. Elapsed is raised on a thread-pool thread unless SynchronizingObject is set,
    ''' so handlers that touch the page's controls must go through the Dispatcher.
    ''' </summary>
    Friend WithEvents controlscreengo As System.Timers.Timer
    Dim controlopacity As Integer
    ''' <summary>
    ''' The same naming and threading rules as controlscreengo apply here.
    ''' </summary>
    Friend WithEvents timer1 As System.Timers.Timer
    Dim tick As Integer
    ''' <summary>
    ''' The same naming and threading rules as controlscreengo apply here.
    ''' </summary>
    Friend WithEvents feedingtimer As System.Timers.Timer
    Dim feedticks As Integer
    ''' <summary>
    ''' Stopwatch fields are Nothing until constructed, so calling Start or reading Elapsed before
    ''' then throws NullReferenceException.
    ''' </summary>
    Dim ResponseWatch As Stopwatch
    Dim ResponseWatch2 As Stopwatch
    Dim Pausewatch As Stopwatch
    Dim RT As Double
    ''' <summary>
    ''' In Visual Basic, Date and DateTime are the same type. The string fields beside these values
    ''' are separate values and do not change when the dates are reassigned.
    ''' </summary>
    Dim mydate As Date
    Dim datestring As String
    Dim mytime As DateTime
    Dim mytimestring As String
    ''' <summary>
    ''' Booleans start False and Integers start 0 until they are first assigned.
    ''' </summary>
    Dim dot1touch As Boolean
    Dim dot2touch As Boolean
    Dim forcecorrectflag As Boolean
    ''' <summary>
    ''' String arrays start as Nothing, so reading Length or indexing before assignment throws
    ''' NullReferenceException. Groups 1 to 5 each repeat the same four fields (ABnshuffle,
    ''' arrayshufflen, countn, rtnn), so a new group needs all four.
    ''' </summary>
    Dim AB1shuffle As String()
    Dim arrayshuffle1 As String()
    Dim count1 As Integer
    Dim rtn1 As String
    Dim AB2shuffle As String()
    Dim arrayshuffle2 As String()
    Dim count2 As Integer
    Dim rtn2 As String
    Dim AB3shuffle As String()
    Dim arrayshuffle3 As String()
    Dim count3 As Integer
    Dim rtn3 As String
    Dim AB4shuffle As String()
    Dim arrayshuffle4 As String()
    Dim count4 As Integer
    Dim rtn4 As String
    Dim AB5shuffle As String()
    Dim arrayshuffle5 As String()
    Dim count5 As Integer
    Dim rtn5 As String
    Dim stateindex As String
    Dim repeatcount As Integer
    Dim ITI As Integer

    ''' <summary>
    ''' Friend WithEvents lets Handles clauses elsewhere in this partial class attach to these
    ''' elements. Assigning a different object to one of these fields moves those handlers from the
    ''' old object to the new one.
    ''' </summary>
    Friend WithEvents Win1 As Global.ApeTouch.PrefTest3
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
    Friend WithEvents lblrecipient As System.Windows.Controls.Label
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
    Friend WithEvents lblpt3ABProduct As System.Windows.Controls.Label
    Friend WithEvents lblpt3loop As System.Windows.Controls.Label
    Friend WithEvents lblpt3loopnum As System.Windows.Controls.Label
    Friend WithEvents cb_pt3_loop As System.Windows.Controls.ComboBox
    Friend WithEvents lblpt3trialnumber As System.Windows.Controls.Label
    Friend WithEvents cb_PT3_Arr As System.Windows.Controls.ComboBox
    Friend WithEvents cb_pt3_ITI As System.Windows.Controls.ComboBox
    Friend WithEvents cb_pt3_RecID As System.Windows.Controls.ComboBox
    Friend WithEvents cb_PT3_Back As System.Windows.Controls.ComboBox
    Friend WithEvents lblfp As System.Windows.Controls.Label
    Friend WithEvents lblpt3folderpath As System.Windows.Controls.Label
    Friend WithEvents but_PT3_browse As System.Windows.Controls.Button
    Friend WithEvents PT3_Border1 As System.Windows.Controls.Border
    Friend WithEvents PT3_Border2 As System.Windows.Controls.Border
    Friend WithEvents PT3_Border3 As System.Windows.Controls.Border
    Friend WithEvents PT3_Border4 As System.Windows.Controls.Border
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
    Friend WithEvents RB_PT3_1 As System.Windows.Controls.RadioButton
    Friend WithEvents RB_PT3_2 As System.Windows.Controls.RadioButton
    Friend WithEvents RB_PT3_3 As System.Windows.Controls.RadioButton
    Friend WithEvents RB_PT3_4 As System.Windows.Controls.RadioButton
    Friend WithEvents CB12_Divider As System.Windows.Controls.CheckBox
    Friend WithEvents CB23_Divider As System.Windows.Controls.CheckBox
    Friend WithEvents CB34_Divider As System.Windows.Controls.CheckBox
    Friend WithEvents cb_pt3_A1 As System.Windows.Controls.ComboBox
    Friend WithEvents cb_pt3_A2 As System.Windows.Controls.ComboBox
    Friend WithEvents cb_pt3_A3 As System.Windows.Controls.ComboBox
    Friend WithEvents cb_pt3_A4 As System.Windows.Controls.ComboBox
    Friend WithEvents rect_pt3_A1 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt3_A2 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt3_A3 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt3_A4 As System.Windows.Shapes.Rectangle
    Friend WithEvents cb_pt3_B1 As System.Windows.Controls.ComboBox
    Friend WithEvents cb_pt3_B2 As System.Windows.Controls.ComboBox
    Friend WithEvents cb_pt3_B3 As System.Windows.Controls.ComboBox
    Friend WithEvents cb_pt3_B4 As System.Windows.Controls.ComboBox
    Friend WithEvents rect_pt3_B1 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt3_B2 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt3_B3 As System.Windows.Shapes.Rectangle
    Friend WithEvents rect_pt3_B4 As System.Windows.Shapes.Rectangle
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

    ''' <summary>
    ''' This is the standard WPF generated flag: InitializeComponent returns early once it is True,
    ''' so the markup is loaded only once per instance.
    ''' </summary>
    Private _contentLoaded As Boolean

End Class
