' Holds references to the controls of the Mem1 page as public fields of this partial class, so
' methods of the class and other classes can read and change them. Every numbered field is
' declared WithEvents, which lets methods of the class attach to its events with Handles clauses.
' Assigning a new object to one of these fields moves those handlers from the old object to the
' new one. The fields come in parallel sets numbered 1 to 8, lettered A to H, or named A1 through
' D2. No field is given a value in this code, so each stays Nothing until it is assigned.
Imports System.Windows.Media
Imports Phidget22.Events
Imports System.Windows
Imports MahApps.Metro.Controls.Dialogs
Imports MahApps.Metro.Controls
Imports System.Data.SqlClient
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Media.Animation
Imports System.Windows.Controls.Primitives
Imports System.Windows.Controls
Imports System.Windows.Shapes

Partial Public Class Mem1
    Inherits System.Windows.Controls.Page

#Region "Build Page"

    'Page controls
    WithEvents Mem1 As Mem1
    ''' <summary>
    ''' DataBoxCanvas and the two bars are Grids, so their children are laid out by rows and columns
    ''' rather than by absolute coordinates as on the Canvas fields below.
    ''' </summary>
    Public WithEvents DataBoxCanvas As Grid
    Public WithEvents UpperBar As Grid
    Public WithEvents lbldbsubject As Label
    Public WithEvents lbldbtimestring As Label
    Public WithEvents LowerBar As Grid

    Public WithEvents outerrim As Border
    Public WithEvents buttongrid As Grid

    ''' <summary>
    ''' DataBox is a TextBox, so its text can be set from code or typed by the user unless it is
    ''' made read-only, and its TextChanged event is reachable through WithEvents.
    ''' </summary>
    Public WithEvents DataBox As TextBox



    Public WithEvents g As Grid
    Public WithEvents blackoutrectangle As Rectangle
    Public WithEvents ITIRect As Rectangle

    ''' <summary>
    ''' CHCanvas is a Canvas, so children placed on it are positioned by Canvas.Left and Canvas.Top
    ''' values rather than by layout.
    ''' </summary>
    Public WithEvents CHCanvas As Canvas
    Public WithEvents GridCH As Grid
    Public WithEvents RectCH As Rectangle
    Public WithEvents miniview_border As Border
    Public WithEvents miniview As Rectangle
    Public WithEvents miniview1 As Rectangle
    Public WithEvents miniview2 As Rectangle

    ''' <summary>
    ''' Each of the eight FlipPanel fields has a Border and a BBorder with the same number, so code
    ''' addressing panel n must use the fields ending in n. No array holds them, so a loop over them
    ''' needs its own list.
    ''' </summary>
    Public WithEvents flipper1 As FlipPanel
    Public WithEvents Border1 As Border
    Public WithEvents BBorder1 As Border
    Public WithEvents flipper2 As FlipPanel
    Public WithEvents Border2 As Border
    Public WithEvents BBorder2 As Border
    Public WithEvents flipper3 As FlipPanel
    Public WithEvents Border3 As Border
    Public WithEvents BBorder3 As Border
    Public WithEvents flipper4 As FlipPanel
    Public WithEvents Border4 As Border
    Public WithEvents BBorder4 As Border
    Public WithEvents flipper5 As FlipPanel
    Public WithEvents Border5 As Border
    Public WithEvents BBorder5 As Border
    Public WithEvents flipper6 As FlipPanel
    Public WithEvents Border6 As Border
    Public WithEvents BBorder6 As Border
    Public WithEvents flipper7 As FlipPanel
    Public WithEvents Border7 As Border
    Public WithEvents BBorder7 As Border
    Public WithEvents flipper8 As FlipPanel
    Public WithEvents Border8 As Border
    Public WithEvents BBorder8 As Border
    ''' <summary>
    ''' A Rectangle has no Click event, so a press on go or goback has to be handled through mouse
    ''' events such as MouseLeftButtonDown.
    ''' </summary>
    Public WithEvents go As System.Windows.Shapes.Rectangle
    ''' <summary>
    ''' A VisualBrush paints with the live rendering of another visual, so whatever it fills changes
    ''' whenever that visual changes.
    ''' </summary>
    Public WithEvents playbrush As VisualBrush
    Public WithEvents goback As Rectangle
    Public WithEvents playbrush2 As VisualBrush
    Public WithEvents pausebrush2 As Rectangle
    Public WithEvents pausebrush3 As Rectangle
    Public WithEvents pausebrush4 As Rectangle
    Public WithEvents pausebrush5 As Rectangle
    Public WithEvents homekeyback1 As Rectangle
    Public WithEvents HKBack1 As Rectangle
    ''' <summary>
    ''' NUDTRIAL and NUDITI are MahApps NumericUpDown controls, whose Value is a nullable Double, so
    ''' code reading it must cope with Nothing when the box is cleared.
    ''' </summary>
    Public WithEvents NUDTRIAL As MahApps.Metro.Controls.NumericUpDown
    Public WithEvents NUDITI As MahApps.Metro.Controls.NumericUpDown
    Public WithEvents lblITIcounter As Label
    Public WithEvents lblITI As Label
    Public WithEvents pauseplay As Button
    ''' <summary>
    ''' Rect1 through Rect8 form another set of eight, numbered the same way as the flippers.
    ''' </summary>
    Public WithEvents Rect1 As System.Windows.Shapes.Rectangle
    Public WithEvents Rect2 As System.Windows.Shapes.Rectangle
    Public WithEvents Rect3 As System.Windows.Shapes.Rectangle
    Public WithEvents Rect4 As System.Windows.Shapes.Rectangle
    Public WithEvents Rect5 As System.Windows.Shapes.Rectangle
    Public WithEvents Rect6 As System.Windows.Shapes.Rectangle
    Public WithEvents Rect7 As System.Windows.Shapes.Rectangle
    Public WithEvents Rect8 As System.Windows.Shapes.Rectangle

    Public WithEvents WholeGrid As Grid
    Public WithEvents ControlScreen As Canvas
    Public WithEvents Elements As Grid
    Public WithEvents MiniViewer As Grid
    Public WithEvents TopBar As Grid
    Public WithEvents PausPlayControl As Grid
    Public WithEvents ReturnHomeControl_Copy As Grid
    Public WithEvents HomeKey As Button
    Public WithEvents HomeKeyBrush1 As VisualBrush
    Public WithEvents HomeKeyBrush3 As VisualBrush
    Public WithEvents bottomcontrols As Grid
    Public WithEvents controls As Grid
    ''' <summary>
    ''' The field has the same name as its type, and inside this class that name refers to the
    ''' field. So here, and anywhere else the type is meant, the type has to be written out in full.
    ''' </summary>
    Public WithEvents TabControl As System.Windows.Controls.TabControl
    Public WithEvents Settings As TabItem
    Public WithEvents SettingsScreen As Grid
    Public WithEvents cb_CardNum As System.Windows.Controls.ComboBox
    Public WithEvents lblstimfolderpath As Label
    Public WithEvents but_stim_browse As Button
    Public WithEvents but_stim_reset As Button
    ''' <summary>
    ''' cb_StimA through cb_StimH pair by letter with ThumbA through ThumbH below, and cb_CardBack
    ''' pairs with ThumbCard.
    ''' </summary>
    Public WithEvents cb_StimA As ComboBox
    Public WithEvents cb_StimB As ComboBox
    Public WithEvents cb_StimC As ComboBox
    Public WithEvents cb_StimD As ComboBox
    Public WithEvents cb_StimE As ComboBox
    Public WithEvents cb_StimF As ComboBox
    Public WithEvents cb_StimG As ComboBox
    Public WithEvents cb_StimH As ComboBox
    Public WithEvents cb_CardBack As ComboBox
    Public WithEvents ThumbA As Rectangle
    Public WithEvents ThumbB As Rectangle
    Public WithEvents ThumbC As Rectangle
    Public WithEvents ThumbD As Rectangle
    Public WithEvents ThumbE As Rectangle
    Public WithEvents ThumbF As Rectangle
    Public WithEvents ThumbG As Rectangle
    Public WithEvents ThumbH As Rectangle
    ''' <summary>
    ''' ThumbCard is a Border rather than a Rectangle like the other thumbnails, so it shows content
    ''' through Background or Child instead of Fill.
    ''' </summary>
    Public WithEvents ThumbCard As Border
    Public WithEvents LiveView As TabItem
    Public WithEvents tb_flipseq As TextBox
    Public WithEvents tb_ordseq As TextBox
    Public WithEvents ParametersTab As TabItem
    Public WithEvents BackGrid1 As Grid
    ''' <summary>
    ''' The labels from here through lblD2ORD come in four kinds, Con, Loc, Vis and ORD. Each kind
    ''' covers the same eight positions, A1, A2, B1, B2, C1, C2, D1 and D2, which makes 32 labels in
    ''' all.
    ''' </summary>
    Public WithEvents lblA1Con As Label
    Public WithEvents lblA2Con As Label
    Public WithEvents lblB1Con As Label
    Public WithEvents lblB2Con As Label
    Public WithEvents lblC1Con As Label
    Public WithEvents lblC2Con As Label
    Public WithEvents lblD1Con As Label
    Public WithEvents lblD2Con As Label
    Public WithEvents lblA1Loc As Label
    Public WithEvents lblA2Loc As Label
    Public WithEvents lblB1Loc As Label
    Public WithEvents lblB2Loc As Label
    Public WithEvents lblC1Loc As Label
    Public WithEvents lblC2Loc As Label
    Public WithEvents lblD1Loc As Label
    Public WithEvents lblD2Loc As Label
    Public WithEvents lblA1Vis As Label
    Public WithEvents lblA2Vis As Label
    Public WithEvents lblB1Vis As Label
    Public WithEvents lblB2Vis As Label
    Public WithEvents lblC1Vis As Label
    Public WithEvents lblC2Vis As Label
    Public WithEvents lblD1Vis As Label
    Public WithEvents lblD2Vis As Label
    Public WithEvents lblA1ORD As Label
    Public WithEvents lblA2ORD As Label
    Public WithEvents lblB1ORD As Label
    Public WithEvents lblB2ORD As Label
    Public WithEvents lblC1ORD As Label
    Public WithEvents lblC2ORD As Label
    Public WithEvents lblD1ORD As Label
    Public WithEvents lblD2ORD As Label
    Public WithEvents tbtest As TextBox
    Public WithEvents Parameters As Grid
    Public WithEvents TrialParameters As Canvas
    Public WithEvents BackGrid As Grid
    Public WithEvents lblSubject As Label
    Public WithEvents lblTask As Label
    Public WithEvents lblDateTimeString As Label
    Public WithEvents lblcompid As Label
    Public WithEvents lbltrialnum As Label
    Public WithEvents lbltrialsetting As Label
    Public WithEvents lblglobaltrial As Label
    ''' <summary>
    ''' The memory count labels run only from A to D, four of them, while the stimulus boxes above
    ''' run from A to H.
    ''' </summary>
    Public WithEvents lblMemcountA As Label
    Public WithEvents lblMemcountB As Label
    Public WithEvents lblMemcountC As Label
    Public WithEvents lblMemcountD As Label
    Public WithEvents lblMatchNum As Label
    Public WithEvents lblRT As Label
    Public WithEvents lblCardNum As Label
    Public WithEvents lblFlipCount As Label
    ''' <summary>
    ''' The type is written in full, as for cb_CardNum, although with System.Windows.Controls
    ''' imported the short name would also resolve.
    ''' </summary>
    Public WithEvents subject As System.Windows.Controls.ComboBox

#End Region
End Class
