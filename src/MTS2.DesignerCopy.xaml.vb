Imports System.Windows

Imports Phidget22


Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Effects
Imports System.Windows.Media.Animation
Imports Phidget22.Phidget22_enums
Imports MahApps.Metro
Imports System.Windows.Forms

Partial Public Class MTS2
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' Friend lets any code in this assembly replace these fields. Because they are WithEvents,
    ''' replacing one moves its Handles-clause handlers to the new object, and setting it to Nothing
    ''' leaves those handlers unattached.
    ''' </summary>
    Friend WithEvents Win1 As MTS2
    ''' <summary>
    ''' Every field here names its type with its full namespace. The file imports both
    ''' System.Windows.Controls and System.Windows.Forms, and both namespaces define Button,
    ''' TextBox, Label, ComboBox, RadioButton and TabControl, so a bare type name in this class
    ''' would be ambiguous. Each field holds Nothing until it is assigned, and any member call made
    ''' on it before then throws a NullReferenceException.
    ''' </summary>
    Friend WithEvents WholeGrid As System.Windows.Controls.Grid
    ''' <summary>
    ''' A Canvas does not arrange its children in rows or columns. Each child sits where its
    ''' Canvas.Left and Canvas.Top attached values place it, so moving something on ControlScreen
    ''' means changing those values.
    ''' </summary>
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
    ''' <summary>
    ''' HomeKey, pauseplay and the other Buttons raise Click through these fields. A Handles clause
    ''' only binds while the field holds the button that is shown on screen.
    ''' </summary>
    Friend WithEvents pauseplay As System.Windows.Controls.Button
    ''' <summary>
    ''' A click that lands on go, goback or the other shapes inside the pauseplay Button bubbles up
    ''' to the Button, which raises a single Click. The shapes have no Click event of their own.
    ''' </summary>
    Friend WithEvents go As System.Windows.Shapes.Rectangle
    ''' <summary>
    ''' A VisualBrush paints with the live rendering of its Visual. Whenever that Visual changes,
    ''' everything painted with playbrush, playbrush2 or the HomeKey brushes repaints. Assigning a
    ''' new Visual changes the picture everywhere the brush is used at once.
    ''' </summary>
    Friend WithEvents playbrush As System.Windows.Media.VisualBrush
    Friend WithEvents goback As System.Windows.Shapes.Rectangle
    Friend WithEvents playbrush2 As System.Windows.Media.VisualBrush
    ''' <summary>
    ''' The names pausebrush2 to pausebrush5 contain "brush", but these fields are Rectangle shapes,
    ''' not brushes. They are drawn through Fill and Stroke like the other rectangles.
    ''' </summary>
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
    ''' <summary>
    ''' VB matches names without regard to case, so inside MTS2 a leading Controls resolves to this
    ''' Grid field before any imported namespace. A partly qualified name such as Controls.Button
    ''' would therefore look for a member of this Grid rather than for the Button type.
    ''' </summary>
    Friend WithEvents controls As System.Windows.Controls.Grid
    ''' <summary>
    ''' This field has the same name as its type. Inside the class an unqualified TabControl means
    ''' the field, so the type must always be written out as System.Windows.Controls.TabControl.
    ''' </summary>
    Friend WithEvents TabControl As System.Windows.Controls.TabControl
    ''' <summary>
    ''' Settings, LiveView and Combinatorics are TabItem fields. A TabControl lays out only the
    ''' content of the selected tab, so controls on a tab that has never been shown still report an
    ''' ActualWidth and ActualHeight of zero.
    ''' </summary>
    Friend WithEvents Settings As System.Windows.Controls.TabItem
    Friend WithEvents SettingsPanel As System.Windows.Controls.Grid
    Friend WithEvents TesterScreen As System.Windows.Controls.Grid
    ''' <summary>
    ''' Because VB ignores case, the field textbox and the type TextBox are one name inside MTS2,
    ''' and an unqualified TextBox here refers to this field. The Text of textbox and of textBox1,
    ''' textBox2 and textBox4 is always a String, so numbers typed into them must be parsed and
    ''' checked before use.
    ''' </summary>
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
    ''' When nothing is chosen, a ComboBox reports SelectedIndex -1 and SelectedItem Nothing. Code
    ''' that reads cb_ITI, cb_FRCount or the other cb_ boxes needs a branch for the case where
    ''' nothing is selected.
    ''' </summary>
    Friend WithEvents cb_ITI As System.Windows.Controls.ComboBox
    Friend WithEvents cb_FRCount As System.Windows.Controls.ComboBox
    ''' <summary>
    ''' The three NumericUpDown controls come from MahApps.Metro. Their Value is a nullable Double,
    ''' so an emptied box reads as Nothing rather than zero, and delay, timeout and ITI code must
    ''' allow for that.
    ''' </summary>
    Friend WithEvents NUDDelay As MahApps.Metro.Controls.NumericUpDown
    Friend WithEvents NUDTimeout As MahApps.Metro.Controls.NumericUpDown
    Friend WithEvents NUDITI As MahApps.Metro.Controls.NumericUpDown
    Friend WithEvents cb_Timeout As System.Windows.Controls.ComboBox
    Friend WithEvents cb_Placement As System.Windows.Controls.ComboBox
    Friend WithEvents cb_Background As System.Windows.Controls.ComboBox
    Friend WithEvents StimGrid As System.Windows.Controls.Grid
    Friend WithEvents ButBrowseStim As System.Windows.Controls.Button
    ''' <summary>
    ''' tbStimPath holds plain text that the user can edit. Nothing in the control checks that the
    ''' path points to an existing file when it is read.
    ''' </summary>
    Friend WithEvents tbStimPath As System.Windows.Controls.TextBox
    Friend WithEvents lblStimNum As System.Windows.Controls.Label
    ''' <summary>
    ''' Label.Content is an Object. A count shown in lblStimNum or lblstimcombos has to be converted
    ''' back from whatever value was stored there before it can be used as a number.
    ''' </summary>
    Friend WithEvents lblstimcombos As System.Windows.Controls.Label
    ''' <summary>
    ''' DolData and SeqDataGrid are separate grids, so filling or clearing one leaves the other
    ''' unchanged.
    ''' </summary>
    Friend WithEvents DolData As System.Windows.Controls.DataGrid
    Friend WithEvents PosGrid As System.Windows.Controls.Grid
    Friend WithEvents POSSettings As System.Windows.Controls.Grid
    ''' <summary>
    ''' RB1 and RB2 are independent fields. Any choice that rests on them has to read each button's
    ''' IsChecked, because neither field reports the other's state.
    ''' </summary>
    Friend WithEvents RB1 As System.Windows.Controls.RadioButton
    Friend WithEvents ButSeqLoad As System.Windows.Controls.Button
    Friend WithEvents SeqPath As System.Windows.Controls.TextBox
    Friend WithEvents But_ManualGo As System.Windows.Controls.Button
    Friend WithEvents cb_MUI As System.Windows.Controls.ComboBox
    ''' <summary>
    ''' IsChecked on RB1 and RB2 is a nullable Boolean. A test against True treats both False and
    ''' Nothing as not checked, while a direct If on the value needs the Nothing case handled.
    ''' </summary>
    Friend WithEvents RB2 As System.Windows.Controls.RadioButton
    Friend WithEvents But_Start As System.Windows.Controls.Button
    Friend WithEvents cb_Loop As System.Windows.Controls.ComboBox
    ''' <summary>
    ''' A DataGrid draws the rows of its ItemsSource. Assigning a new ItemsSource redraws the whole
    ''' grid. Changing a plain list in place shows nothing new unless the collection raises change
    ''' notifications.
    ''' </summary>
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
    ''' <summary>
    ''' These Arc shapes live in the Microsoft.Expression.Drawing assembly. The page cannot load its
    ''' type without that reference deployed beside it.
    ''' </summary>
    Friend WithEvents ring1 As Microsoft.Expression.Shapes.Arc
    ''' <summary>
    ''' Each Arc draws the band of a ring between its StartAngle and EndAngle, with ArcThickness
    ''' setting the band's width. Raising or lowering EndAngle on ring1, ring2 or ring3 lengthens or
    ''' shortens the drawn band.
    ''' </summary>
    Friend WithEvents ring2 As Microsoft.Expression.Shapes.Arc
    Friend WithEvents ring3 As Microsoft.Expression.Shapes.Arc
    Friend WithEvents Combinatorics As System.Windows.Controls.TabItem
    Friend WithEvents CombPanel As System.Windows.Controls.Grid
    Friend WithEvents CombScreen As System.Windows.Controls.Grid
    ''' <summary>
    ''' The labels that follow form six rows: FR4 to FR1, Matloc and DisLoc. Each row has a plain, a
    ''' vis, an x and a path label, 24 in all, so a change to one row usually has to be repeated in
    ''' the other five.
    ''' </summary>
    Friend WithEvents lblFR4 As System.Windows.Controls.Label
    Friend WithEvents lblFR3 As System.Windows.Controls.Label
    Friend WithEvents lblFR2 As System.Windows.Controls.Label
    Friend WithEvents lblFR1 As System.Windows.Controls.Label
    Friend WithEvents lblMatloc As System.Windows.Controls.Label
    Friend WithEvents lblDisLoc As System.Windows.Controls.Label
    Friend WithEvents lblFR4vis As System.Windows.Controls.Label
    Friend WithEvents lblFR3vis As System.Windows.Controls.Label
    Friend WithEvents lblFR2vis As System.Windows.Controls.Label
    Friend WithEvents lblFR1vis As System.Windows.Controls.Label
    Friend WithEvents lblMatlocvis As System.Windows.Controls.Label
    Friend WithEvents lblDisLocvis As System.Windows.Controls.Label
    Friend WithEvents lblFR4x As System.Windows.Controls.Label
    Friend WithEvents lblFR3x As System.Windows.Controls.Label
    Friend WithEvents lblFR2x As System.Windows.Controls.Label
    Friend WithEvents lblFR1x As System.Windows.Controls.Label
    Friend WithEvents lblMatlocx As System.Windows.Controls.Label
    Friend WithEvents lblDisLocx As System.Windows.Controls.Label
    Friend WithEvents lblFR4path As System.Windows.Controls.Label
    Friend WithEvents lblFR3path As System.Windows.Controls.Label
    Friend WithEvents lblFR2path As System.Windows.Controls.Label
    Friend WithEvents lblFR1path As System.Windows.Controls.Label
    Friend WithEvents lblMatlocpath As System.Windows.Controls.Label
    Friend WithEvents lblDisLocpath As System.Windows.Controls.Label
    Friend WithEvents tbLoc1 As System.Windows.Controls.TextBox
    Friend WithEvents tbLoc1lr As System.Windows.Controls.TextBox
    Friend WithEvents tbLoc2 As System.Windows.Controls.TextBox
    Friend WithEvents tbLoc3 As System.Windows.Controls.TextBox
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
    ''' <summary>
    ''' Delay, Timeout and ITI each pair a counter label with a plain label, and sample, match and
    ''' distract each pair a tag label with a value label. Updating one label of a pair without the
    ''' other leaves the display inconsistent.
    ''' </summary>
    Friend WithEvents lblDelaycounter As System.Windows.Controls.Label
    Friend WithEvents lblDelay As System.Windows.Controls.Label
    Friend WithEvents lblTimeoutcounter As System.Windows.Controls.Label
    Friend WithEvents lblTimeout As System.Windows.Controls.Label
    Friend WithEvents lblITIcounter As System.Windows.Controls.Label
    Friend WithEvents lblITI As System.Windows.Controls.Label
    Friend WithEvents lblsampletag As System.Windows.Controls.Label
    Friend WithEvents lblsample As System.Windows.Controls.Label
    Friend WithEvents lblmatchtag As System.Windows.Controls.Label
    Friend WithEvents lblmatch As System.Windows.Controls.Label
    Friend WithEvents lbldistracttag As System.Windows.Controls.Label
    Friend WithEvents lbldistract As System.Windows.Controls.Label
    Friend WithEvents lblFR As System.Windows.Controls.Label
    Friend WithEvents lblRT As System.Windows.Controls.Label
    Friend WithEvents lblCorrect As System.Windows.Controls.Label
    Friend WithEvents subject As System.Windows.Controls.ComboBox
    Friend WithEvents DataBoxCanvas As System.Windows.Controls.Grid
    Friend WithEvents UpperBar As System.Windows.Controls.Grid
    Friend WithEvents lbldbsubject As System.Windows.Controls.Label
    Friend WithEvents lbldbtimestring As System.Windows.Controls.Label
    Friend WithEvents LowerBar As System.Windows.Controls.Grid
    Friend WithEvents outerrim As System.Windows.Controls.Border
    Friend WithEvents buttongrid As System.Windows.Controls.Grid
    ''' <summary>
    ''' Assigning TextBox.Text replaces the whole content and rebuilds the string each time.
    ''' AppendText adds only at the end, a difference that grows as DataBox collects more lines.
    ''' </summary>
    Friend WithEvents DataBox As System.Windows.Controls.TextBox
    Friend WithEvents HumanScreen As System.Windows.Controls.Grid
    ''' <summary>
    ''' Startkey is a Rectangle, not a Button. It raises mouse and touch events such as MouseDown
    ''' and TouchDown, but no Click.
    ''' </summary>
    Friend WithEvents Startkey As System.Windows.Shapes.Rectangle
    Friend WithEvents g As System.Windows.Controls.Grid
    ''' <summary>
    ''' RectFR4 to RectFR1, RectMatch and RectDistract use the same six row names as the label rows
    ''' above, one rectangle for each row.
    ''' </summary>
    Friend WithEvents RectFR4 As System.Windows.Shapes.Rectangle
    Friend WithEvents RectFR3 As System.Windows.Shapes.Rectangle
    Friend WithEvents RectFR2 As System.Windows.Shapes.Rectangle
    Friend WithEvents RectFR1 As System.Windows.Shapes.Rectangle
    Friend WithEvents RectMatch As System.Windows.Shapes.Rectangle
    Friend WithEvents RectDistract As System.Windows.Shapes.Rectangle
    ''' <summary>
    ''' A WPF shape whose Fill is Nothing is not hit-test visible inside its outline. A Rectangle
    ''' such as Rectangle1 or Rectangle2 only takes clicks across its area if it has a Fill, even a
    ''' Transparent one.
    ''' </summary>
    Friend WithEvents Rectangle1 As System.Windows.Shapes.Rectangle
    Friend WithEvents Rectangle2 As System.Windows.Shapes.Rectangle
End Class
