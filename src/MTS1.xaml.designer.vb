Partial Public Class MTS1
    Inherits System.Windows.Controls.Page
    Implements System.Windows.Markup.IComponentConnector
    
    '''<summary>
    '''StimGrid control.
    '''</summary>
    Friend WithEvents StimGrid As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''ButBrowseStim control.
    '''</summary>
    Friend WithEvents ButBrowseStim As Global.System.Windows.Controls.Button
    
    '''<summary>
    '''tbStimPath control.
    '''</summary>
    Friend WithEvents tbStimPath As Global.System.Windows.Controls.TextBox
    
    '''<summary>
    '''lblStimNum control.
    '''</summary>
    Friend WithEvents lblStimNum As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblstimcombos control.
    '''</summary>
    Friend WithEvents lblstimcombos As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''DolData control.
    '''</summary>
    Friend WithEvents DolData As Global.System.Windows.Controls.DataGrid
    
    '''<summary>
    '''PosGrid control.
    '''</summary>
    Friend WithEvents PosGrid As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''POSSettings control.
    '''</summary>
    Friend WithEvents POSSettings As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''RB1 control.
    '''</summary>
    Friend WithEvents RB1 As Global.System.Windows.Controls.RadioButton
    
    '''<summary>
    '''ButSeqLoad control.
    '''</summary>
    Friend WithEvents ButSeqLoad As Global.System.Windows.Controls.Button
    
    '''<summary>
    '''SeqPath control.
    '''</summary>
    Friend WithEvents SeqPath As Global.System.Windows.Controls.TextBox
    
    '''<summary>
    '''But_ManualGo control.
    '''</summary>
    Friend WithEvents But_ManualGo As Global.System.Windows.Controls.Button
    
    '''<summary>
    '''cb_MUI control.
    '''</summary>
    Friend WithEvents cb_MUI As Global.System.Windows.Controls.ComboBox
    
    '''<summary>
    '''RB2 control.
    '''</summary>
    Friend WithEvents RB2 As Global.System.Windows.Controls.RadioButton
    
    '''<summary>
    '''But_Start control.
    '''</summary>
    Friend WithEvents But_Start As Global.System.Windows.Controls.Button
    
    '''<summary>
    '''cb_Loop control.
    '''</summary>
    Friend WithEvents cb_Loop As Global.System.Windows.Controls.ComboBox
    
    '''<summary>
    '''SeqDataGrid control.
    '''</summary>
    Friend WithEvents SeqDataGrid As Global.System.Windows.Controls.DataGrid
    
    '''<summary>
    '''LiveView control.
    '''</summary>
    Friend WithEvents LiveView As Global.System.Windows.Controls.TabItem
    
    '''<summary>
    '''Rect_LVx control.
    '''</summary>
    Friend WithEvents Rect_LVx As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''Rect_LVcheck control.
    '''</summary>
    Friend WithEvents Rect_LVcheck As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''lbl_LVtrial control.
    '''</summary>
    Friend WithEvents lbl_LVtrial As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lbl_LVtrialNum control.
    '''</summary>
    Friend WithEvents lbl_LVtrialNum As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lbl_LVcorrectnum control.
    '''</summary>
    Friend WithEvents lbl_LVcorrectnum As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lbl_LVtrial1 control.
    '''</summary>
    Friend WithEvents lbl_LVtrial1 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lbl_LVperform control.
    '''</summary>
    Friend WithEvents lbl_LVperform As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''R1 control.
    '''</summary>
    Friend WithEvents R1 As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''R2 control.
    '''</summary>
    Friend WithEvents R2 As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''R3 control.
    '''</summary>
    Friend WithEvents R3 As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''R4 control.
    '''</summary>
    Friend WithEvents R4 As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''R5 control.
    '''</summary>
    Friend WithEvents R5 As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''R6 control.
    '''</summary>
    Friend WithEvents R6 As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''Rect_LVSample control.
    '''</summary>
    Friend WithEvents Rect_LVSample As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''Rect_LVMatch control.
    '''</summary>
    Friend WithEvents Rect_LVMatch As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''Rect_LVDistractor control.
    '''</summary>
    Friend WithEvents Rect_LVDistractor As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''Rect_LVMatchChoice control.
    '''</summary>
    Friend WithEvents Rect_LVMatchChoice As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''Rect_LVDistractorChoice control.
    '''</summary>
    Friend WithEvents Rect_LVDistractorChoice As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''ring1 control.
    '''</summary>
    Friend WithEvents ring1 As Global.Microsoft.Expression.Shapes.Arc
    
    '''<summary>
    '''ring2 control.
    '''</summary>
    Friend WithEvents ring2 As Global.Microsoft.Expression.Shapes.Arc
    
    '''<summary>
    '''ring3 control.
    '''</summary>
    Friend WithEvents ring3 As Global.Microsoft.Expression.Shapes.Arc
    
    '''<summary>
    '''Combinatorics control.
    '''</summary>
    Friend WithEvents Combinatorics As Global.System.Windows.Controls.TabItem
    
    '''<summary>
    '''CombPanel control.
    '''</summary>
    Friend WithEvents CombPanel As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''CombScreen control.
    '''</summary>
    Friend WithEvents CombScreen As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''lblFR4 control.
    '''</summary>
    Friend WithEvents lblFR4 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblFR3 control.
    '''</summary>
    Friend WithEvents lblFR3 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblFR2 control.
    '''</summary>
    Friend WithEvents lblFR2 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblFR1 control.
    '''</summary>
    Friend WithEvents lblFR1 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblMatloc control.
    '''</summary>
    Friend WithEvents lblMatloc As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblDisLoc control.
    '''</summary>
    Friend WithEvents lblDisLoc As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblFR4vis control.
    '''</summary>
    Friend WithEvents lblFR4vis As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblFR3vis control.
    '''</summary>
    Friend WithEvents lblFR3vis As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblFR2vis control.
    '''</summary>
    Friend WithEvents lblFR2vis As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblFR1vis control.
    '''</summary>
    Friend WithEvents lblFR1vis As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblMatlocvis control.
    '''</summary>
    Friend WithEvents lblMatlocvis As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblDisLocvis control.
    '''</summary>
    Friend WithEvents lblDisLocvis As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblFR4x control.
    '''</summary>
    Friend WithEvents lblFR4x As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblFR3x control.
    '''</summary>
    Friend WithEvents lblFR3x As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblFR2x control.
    '''</summary>
    Friend WithEvents lblFR2x As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblFR1x control.
    '''</summary>
    Friend WithEvents lblFR1x As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblMatlocx control.
    '''</summary>
    Friend WithEvents lblMatlocx As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblDisLocx control.
    '''</summary>
    Friend WithEvents lblDisLocx As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblFR4path control.
    '''</summary>
    Friend WithEvents lblFR4path As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblFR3path control.
    '''</summary>
    Friend WithEvents lblFR3path As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblFR2path control.
    '''</summary>
    Friend WithEvents lblFR2path As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblFR1path control.
    '''</summary>
    Friend WithEvents lblFR1path As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblMatlocpath control.
    '''</summary>
    Friend WithEvents lblMatlocpath As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblDisLocpath control.
    '''</summary>
    Friend WithEvents lblDisLocpath As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''tbLoc1 control.
    '''</summary>
    Friend WithEvents tbLoc1 As Global.System.Windows.Controls.TextBox
    
    '''<summary>
    '''tbLoc1lr control.
    '''</summary>
    Friend WithEvents tbLoc1lr As Global.System.Windows.Controls.TextBox
    
    '''<summary>
    '''tbLoc2 control.
    '''</summary>
    Friend WithEvents tbLoc2 As Global.System.Windows.Controls.TextBox
    
    '''<summary>
    '''tbLoc3 control.
    '''</summary>
    Friend WithEvents tbLoc3 As Global.System.Windows.Controls.TextBox
    
    '''<summary>
    '''Parameters control.
    '''</summary>
    Friend WithEvents Parameters As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''TrialParameters control.
    '''</summary>
    Friend WithEvents TrialParameters As Global.System.Windows.Controls.Canvas
    
    '''<summary>
    '''BackGrid control.
    '''</summary>
    Friend WithEvents BackGrid As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''lblSubject control.
    '''</summary>
    Friend WithEvents lblSubject As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblTask control.
    '''</summary>
    Friend WithEvents lblTask As Global.System.Windows.Controls.Label
    
End Class
