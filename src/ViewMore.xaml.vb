Imports System.IO.Ports
Imports System.Timers
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports MahApps.Metro.Controls
Imports System.Data.SqlClient

Partial Public Class ViewMore
    Inherits Page

    'Initialize your stopwatches and other unique class variables
    Private sdseconds As Integer
    Private itiseconds As Integer
    Private stimcount As Integer 'Counts the number of slides in the selected slider series
    ''' <summary>
    ''' Like stimarray, this is Nothing until assigned; the () on the name makes it an Object array,
    ''' the same as writing Object().
    ''' </summary>
    Dim StimTagArray() As Object
    Private rtn1, rtn As String
    Private slideinterval As Integer 'How long each slide in the series needs to be shown.  If 4 slides x 2 sec, interval is 2
    Private slidecount As Integer
    Private slidetick As Integer
    Private blackout As Integer
    Private checkcount As Integer
    Dim folderpath As String
    ''' <summary>
    ''' Twenty counters, A through T, one for each letter of the cbA to cbT checkboxes and the
    ''' lblAcount to lblTcount labels below; all start at 0.
    ''' </summary>
    Dim ACount, BCount, CCount, DCount, ECount, FCount, GCount, HCount, ICount As Integer
    Dim JCount, KCount, LCount, MCount, NCount, OCount, PCount, QCount, RCount, SCount, TCount As Integer
    ''' <summary>
    ''' These flags follow the same A to T lettering and all start False.
    ''' </summary>
    Dim BFlag As Boolean
    Dim CFlag As Boolean
    Dim DFlag As Boolean
    Dim EFlag As Boolean
    Dim FFlag As Boolean
    Dim GFlag As Boolean
    Dim HFlag As Boolean
    Dim IFlag As Boolean
    Dim JFlag, KFlag, LFlag, MFlag, NFlag, OFlag, PFlag, QFlag, RFlag, SFlag, TFlag As Boolean
    Dim ArrayMaster() As String
    ''' <summary>
    ''' One string array for each letter A to T. Each stays Nothing until assigned, so indexing one
    ''' before it is filled throws NullReferenceException.
    ''' </summary>
    Dim arrayA, arrayB, arrayC, arrayD, arrayE, arrayF, arrayG, arrayH, arrayI As String()
    Dim arrayJ, arrayK, arrayL, arrayM, arrayN, arrayO, arrayP, arrayQ, arrayR As String()
    Dim arrayS, arrayT As String()
    ''' <summary>
    ''' Eight slide names, matched by number to Rb1 to Rb8, lblslide1 to lblslide8 and RectS1 to
    ''' RectS8.
    ''' </summary>
    Dim Slide1, Slide2, Slide3, Slide4, Slide5, Slide6, Slide7, Slide8 As String
    Dim datestring As String
    Dim mytimestring As String

    ''' <summary>
    ''' Typed as this same page class. Because it is WithEvents, assigning a new instance moves any
    ''' Handles Win1 handlers onto that instance and detaches them from the old one.
    ''' </summary>
    Friend WithEvents Win1 As ApeTouch.ViewMore
    Friend WithEvents WholeGrid As Grid
    Friend WithEvents ControlScreen As Canvas
    Friend WithEvents Elements As Grid
    Friend WithEvents MiniViewer As Grid
    Friend WithEvents CHCanvas As Canvas
    Friend WithEvents GridCH As Grid
    Friend WithEvents RectCH As Shapes.Rectangle
    Friend WithEvents miniview_border As Border
    Friend WithEvents miniview As Shapes.Rectangle
    Friend WithEvents miniview1 As Shapes.Rectangle
    Friend WithEvents TopBar As Grid
    Friend WithEvents PausPlayControl As Grid
    Friend WithEvents pauseplay As System.Windows.Controls.Button
    Friend WithEvents go As Shapes.Rectangle
    Friend WithEvents playbrush As System.Windows.Media.VisualBrush
    Friend WithEvents goback As Shapes.Rectangle
    Friend WithEvents playbrush2 As System.Windows.Media.VisualBrush
    Friend WithEvents pausebrush2 As Shapes.Rectangle
    Friend WithEvents pausebrush3 As Shapes.Rectangle
    Friend WithEvents pausebrush4 As Shapes.Rectangle
    Friend WithEvents pausebrush5 As Shapes.Rectangle
    Friend WithEvents ReturnHomeControl_Copy As Grid
    Friend WithEvents HomeKey As System.Windows.Controls.Button
    Friend WithEvents HKBack1 As Shapes.Rectangle
    Friend WithEvents HomeKeyBrush1 As System.Windows.Media.VisualBrush
    Friend WithEvents homekeyback1 As Shapes.Rectangle
    Friend WithEvents HomeKeyBrush3 As System.Windows.Media.VisualBrush
    Friend WithEvents bottomcontrols As Grid
    Friend WithEvents controls As Grid
    Friend WithEvents TabControl As System.Windows.Controls.TabControl
    Friend WithEvents Settings As TabItem
    Friend WithEvents button As System.Windows.Controls.Button
    Friend WithEvents butReset As System.Windows.Controls.Button
    Friend WithEvents lblstimpath As Label
    ''' <summary>
    ''' MahApps NumericUpDown.Value is a nullable Double, so an empty box gives Nothing. Copying it
    ''' into the Integer fields above needs a null check, and CInt rounds halves to even, so 2.5
    ''' becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Friend WithEvents NUDTRIAL As NumericUpDown
    Friend WithEvents NUDSD As NumericUpDown
    Friend WithEvents NUDITI As NumericUpDown
    Friend WithEvents Grid_RadioButtons As Grid
    ''' <summary>
    ''' WPF groups radio buttons that share a parent and have no GroupName, so within
    ''' Grid_RadioButtons checking one unchecks the others.
    ''' </summary>
    Friend WithEvents Rb1 As RadioButton
    Friend WithEvents Rb2 As RadioButton
    Friend WithEvents Rb3 As RadioButton
    Friend WithEvents Rb4 As RadioButton
    Friend WithEvents Rb5 As RadioButton
    Friend WithEvents Rb6 As RadioButton
    Friend WithEvents Rb7 As RadioButton
    Friend WithEvents Rb8 As RadioButton
    Friend WithEvents Grid_CheckBoxes As Grid
    Friend WithEvents cbA As CheckBox
    Friend WithEvents lblCBA As Label
    Friend WithEvents cbB As CheckBox
    Friend WithEvents lblCBB As Label
    Friend WithEvents cbC As CheckBox
    Friend WithEvents lblCBC As Label
    Friend WithEvents cbD As CheckBox
    Friend WithEvents lblCBD As Label
    Friend WithEvents cbE As CheckBox
    Friend WithEvents lblCBE As Label
    Friend WithEvents cbF As CheckBox
    Friend WithEvents lblCBF As Label
    Friend WithEvents cbG As CheckBox
    Friend WithEvents lblCBG As Label
    Friend WithEvents cbH As CheckBox
    Friend WithEvents lblCBH As Label
    Friend WithEvents cbI As CheckBox
    Friend WithEvents lblCBI As Label
    Friend WithEvents cbJ As CheckBox
    Friend WithEvents lblCBJ As Label
    Friend WithEvents cbK As CheckBox
    Friend WithEvents lblCBK As Label
    Friend WithEvents cbL As CheckBox
    Friend WithEvents lblCBL As Label
    Friend WithEvents cbM As CheckBox
    Friend WithEvents lblCBM As Label
    Friend WithEvents cbN As CheckBox
    Friend WithEvents lblCBN As Label
    Friend WithEvents cbO As CheckBox
    Friend WithEvents lblCBO As Label
    Friend WithEvents cbP As CheckBox
    Friend WithEvents lblCBP As Label
    Friend WithEvents cbQ As CheckBox
    Friend WithEvents lblCBQ As Label
    Friend WithEvents cbR As CheckBox
    Friend WithEvents lblCBR As Label
    Friend WithEvents cbS As CheckBox
    Friend WithEvents lblCBS As Label
    Friend WithEvents cbT As CheckBox
    Friend WithEvents lblCBT As Label
    Friend WithEvents Mechanics As TabItem
    Friend WithEvents DolData As DataGrid
    Friend WithEvents tbA As TextBox
    Friend WithEvents tbA_Mixed As TextBox
    Friend WithEvents lblAcount As Label
    Friend WithEvents lblOnsetStimA As Label
    Friend WithEvents tbB As TextBox
    Friend WithEvents tbB_Mixed As TextBox
    Friend WithEvents lblBcount As Label
    Friend WithEvents lblOnsetStimB As Label
    Friend WithEvents tbC As TextBox
    Friend WithEvents tbC_Mixed As TextBox
    Friend WithEvents lblCcount As Label
    Friend WithEvents lblOnsetStimC As Label
    Friend WithEvents tbD As TextBox
    Friend WithEvents tbD_Mixed As TextBox
    Friend WithEvents lblDcount As Label
    Friend WithEvents lblOnsetStimD As Label
    Friend WithEvents tbE As TextBox
    Friend WithEvents tbE_Mixed As TextBox
    Friend WithEvents lblEcount As Label
    Friend WithEvents lblOnsetStimE As Label
    Friend WithEvents tbF As TextBox
    Friend WithEvents tbF_Mixed As TextBox
    Friend WithEvents lblFcount As Label
    Friend WithEvents lblOnsetStimF As Label
    Friend WithEvents tbG As TextBox
    Friend WithEvents tbG_Mixed As TextBox
    Friend WithEvents lblGcount As Label
    Friend WithEvents lblOnsetStimG As Label
    Friend WithEvents tbH As TextBox
    Friend WithEvents tbH_Mixed As TextBox
    Friend WithEvents lblHcount As Label
    Friend WithEvents lblOnsetStimH As Label
    Friend WithEvents tbI As TextBox
    Friend WithEvents tbI_Mixed As TextBox
    Friend WithEvents lblIcount As Label
    Friend WithEvents lblOnsetStimI As Label
    Friend WithEvents tbJ As TextBox
    Friend WithEvents tbJ_Mixed As TextBox
    Friend WithEvents lblJcount As Label
    Friend WithEvents lblOnsetStimJ As Label
    Friend WithEvents tbK As TextBox
    Friend WithEvents tbK_Mixed As TextBox
    Friend WithEvents lblKcount As Label
    Friend WithEvents lblOnsetStimK As Label
    Friend WithEvents tbL As TextBox
    Friend WithEvents tbL_Mixed As TextBox
    Friend WithEvents lblLcount As Label
    Friend WithEvents lblOnsetStimL As Label
    Friend WithEvents tbM As TextBox
    Friend WithEvents tbM_Mixed As TextBox
    Friend WithEvents lblMcount As Label
    Friend WithEvents lblOnsetStimM As Label
    Friend WithEvents tbN As TextBox
    Friend WithEvents tbN_Mixed As TextBox
    Friend WithEvents lblNcount As Label
    Friend WithEvents lblOnsetStimN As Label
    Friend WithEvents tbO As TextBox
    Friend WithEvents tbO_Mixed As TextBox
    Friend WithEvents lblOcount As Label
    Friend WithEvents lblOnsetStimO As Label
    Friend WithEvents tbP As TextBox
    Friend WithEvents tbP_Mixed As TextBox
    Friend WithEvents lblPcount As Label
    Friend WithEvents lblOnsetStimP As Label
    Friend WithEvents tbQ As TextBox
    Friend WithEvents tbQ_Mixed As TextBox
    Friend WithEvents lblQcount As Label
    Friend WithEvents lblOnsetStimQ As Label
    Friend WithEvents tbR As TextBox
    Friend WithEvents tbR_Mixed As TextBox
    Friend WithEvents lblRcount As Label
    Friend WithEvents lblOnsetStimR As Label
    Friend WithEvents tbS As TextBox
    Friend WithEvents tbS_Mixed As TextBox
    Friend WithEvents lblScount As Label
    Friend WithEvents lblOnsetStimS As Label
    Friend WithEvents tbT As TextBox
    Friend WithEvents tbT_Mixed As TextBox
    Friend WithEvents lblTcount As Label
    Friend WithEvents lblOnsetStimT As Label
    ''' <summary>
    ''' These four stimulus labels are matched by number to Rect1 to Rect4 and to lblonsetstimuli1
    ''' to lblonsetstimuli4.
    ''' </summary>
    Friend WithEvents lblstim1 As Label
    Friend WithEvents lblstim2 As Label
    Friend WithEvents lblstim3 As Label
    Friend WithEvents lblstim4 As Label
    Friend WithEvents lblslide1 As Label
    Friend WithEvents lblslide2 As Label
    Friend WithEvents lblslide3 As Label
    Friend WithEvents lblslide4 As Label
    Friend WithEvents lblslide5 As Label
    Friend WithEvents lblslide6 As Label
    Friend WithEvents lblslide7 As Label
    Friend WithEvents lblslide8 As Label
    Friend WithEvents lblStimNum As Label
    Friend WithEvents lblStimFile As Label
    Friend WithEvents tbMaster As TextBox
    Friend WithEvents tbMaster_Mixed As TextBox
    Friend WithEvents lblsmall As Label
    Friend WithEvents listBox1 As ListBox
    Friend WithEvents lblslidetotal As Label
    ''' <summary>
    ''' Labels belong to the UI thread. The Elapsed event of the System.Timers.Timer above fires on
    ''' a pool thread unless SynchronizingObject is set, so writes here from that event must go
    ''' through the Dispatcher, or WPF throws InvalidOperationException.
    ''' </summary>
    Friend WithEvents lblITIwatch As Label
    Friend WithEvents lblSDwatch As Label
    Friend WithEvents Parameters As Grid
    Friend WithEvents TrialParameters As Canvas
    Friend WithEvents BackGrid As Grid
    Friend WithEvents lblSubject As Label
    Friend WithEvents lblTask As Label
    Friend WithEvents lblDateTimeString As Label
    Friend WithEvents lblcompid As Label
    Friend WithEvents lbltrialnum As Label
    Friend WithEvents lbltrialsetting As Label
    Friend WithEvents lbltrialtimestamp As Label
    Friend WithEvents lblonsetstimuli1 As Label
    Friend WithEvents lblonsetstimuli2 As Label
    Friend WithEvents lblonsetstimuli3 As Label
    Friend WithEvents lblonsetstimuli4 As Label
    Friend WithEvents lblchoice As Label
    Friend WithEvents lblITIcounter As Label
    Friend WithEvents lblITI As Label
    Friend WithEvents lblslidedelaycounter As Label
    Friend WithEvents lblslidedelay As Label
    Friend WithEvents subject As ComboBox
    Friend WithEvents DataBoxCanvas As Grid
    Friend WithEvents UpperBar As Grid
    Friend WithEvents lbldbsubject As Label
    Friend WithEvents lbldbtimestring As Label
    Friend WithEvents LowerBar As Grid
    Friend WithEvents outerrim As System.Windows.Controls.Border
    Friend WithEvents buttongrid As System.Windows.Controls.Grid
    Friend WithEvents DataBox As TextBox
    Friend WithEvents ExpScreen As Grid
    Friend WithEvents HumanScreen As Canvas
    Friend WithEvents Rect1 As Shapes.Rectangle
    Friend WithEvents Rect2 As Shapes.Rectangle
    Friend WithEvents Rect3 As Shapes.Rectangle
    Friend WithEvents Rect4 As Shapes.Rectangle
    Friend WithEvents RectS1 As Shapes.Rectangle
    Friend WithEvents RectS2 As Shapes.Rectangle
End Class
