'''<summary>
'''TTT2 class.
'''</summary>
'''<remarks></remarks>
Partial Public Class TTT2
    Inherits System.Windows.Controls.Page
    Implements System.Windows.Markup.IComponentConnector
    
    '''<summary>
    '''FFFF9 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents FFFF9 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''FFF1 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents FFF1 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''FFF2 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents FFF2 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''FFF3 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents FFF3 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''FFF4 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents FFF4 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''FFF5 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents FFF5 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''FFF6 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents FFF6 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''FFF7 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents FFF7 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''FFF8 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents FFF8 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''FFF9 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents FFF9 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''Board7 As Windows.Controls.Canvas
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents Board7 As Global.System.Windows.Controls.Canvas
    
    '''<summary>
    '''GGG1 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents GGG1 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''GGG2 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents GGG2 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''GGG3 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents GGG3 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''GGG4 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents GGG4 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''GGG5 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents GGG5 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''GGG6 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents GGG6 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''GGG7 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents GGG7 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''GGG8 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents GGG8 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''GGG9 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents GGG9 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''Board8 As Windows.Controls.Canvas
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents Board8 As Global.System.Windows.Controls.Canvas
    
    '''<summary>
    '''HHH1 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents HHH1 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''HHH2 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents HHH2 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''HHH3 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents HHH3 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''HHH4 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents HHH4 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''HHH5 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents HHH5 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''HHH6 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents HHH6 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''HHH7 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents HHH7 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''HHH8 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents HHH8 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''HHH9 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents HHH9 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''Board9 As Windows.Controls.Canvas
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents Board9 As Global.System.Windows.Controls.Canvas
    
    '''<summary>
    '''III1 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents III1 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''III2 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents III2 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''III3 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents III3 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''III4 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents III4 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''III5 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents III5 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''III6 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents III6 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''III7 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents III7 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''III8 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents III8 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''III9 As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents III9 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''ControlScreeenBackground As Windows.Controls.Canvas
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents ControlScreeenBackground As Global.System.Windows.Controls.Canvas
    
    '''<summary>
    '''ControlScreen As Windows.Controls.Canvas
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents ControlScreen As Global.System.Windows.Controls.Canvas
    
    '''<summary>
    '''Elements As Windows.Controls.Grid
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents Elements As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''MiniViewer As Windows.Controls.Grid
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents MiniViewer As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''CHCanvas As Windows.Controls.Canvas
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents CHCanvas As Global.System.Windows.Controls.Canvas
    
    '''<summary>
    '''GridCH As Windows.Controls.Grid
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents GridCH As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''RectCH As Windows.Shapes.Rectangle
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents RectCH As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''miniview_border As Windows.Controls.Border
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents miniview_border As Global.System.Windows.Controls.Border
    
    '''<summary>
    '''miniview As Windows.Shapes.Rectangle
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents miniview As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''miniview1 As Windows.Controls.Grid
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents miniview1 As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''TopBar As Windows.Controls.Grid
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents TopBar As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''PausPlayControl As Windows.Controls.Grid
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents PausPlayControl As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''pauseplay As Windows.Controls.Button
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents pauseplay As Global.System.Windows.Controls.Button
    
    '''<summary>
    '''go As Windows.Shapes.Rectangle
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents go As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''playbrush As Windows.Media.VisualBrush
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents playbrush As Global.System.Windows.Media.VisualBrush
    
    '''<summary>
    '''goback As Windows.Shapes.Rectangle
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents goback As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''playbrush2 As Windows.Media.VisualBrush
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents playbrush2 As Global.System.Windows.Media.VisualBrush
    
    '''<summary>
    '''pausebrush2 As Windows.Shapes.Rectangle
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents pausebrush2 As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''pausebrush3 As Windows.Shapes.Rectangle
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents pausebrush3 As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''pausebrush4 As Windows.Shapes.Rectangle
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents pausebrush4 As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''pausebrush5 As Windows.Shapes.Rectangle
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents pausebrush5 As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''ReturnHomeControl As Windows.Controls.Grid
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents ReturnHomeControl As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''HomeKey As Windows.Controls.Button
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents HomeKey As Global.System.Windows.Controls.Button
    
    '''<summary>
    '''HKBack As Windows.Shapes.Rectangle
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents HKBack As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''HomeKeyBrush As Windows.Media.VisualBrush
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents HomeKeyBrush As Global.System.Windows.Media.VisualBrush
    
    '''<summary>
    '''homekeyback As Windows.Shapes.Rectangle
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents homekeyback As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''HomeKeyBrush2 As Windows.Media.VisualBrush
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents HomeKeyBrush2 As Global.System.Windows.Media.VisualBrush
    
    '''<summary>
    '''ReturnHomeControl_Copy As Windows.Controls.Grid
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents ReturnHomeControl_Copy As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''HomeKey1 As Windows.Controls.Button
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents HomeKey1 As Global.System.Windows.Controls.Button
    
    '''<summary>
    '''HKBack1 As Windows.Shapes.Rectangle
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents HKBack1 As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''HomeKeyBrush1 As Windows.Media.VisualBrush
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents HomeKeyBrush1 As Global.System.Windows.Media.VisualBrush
    
    '''<summary>
    '''homekeyback1 As Windows.Shapes.Rectangle
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents homekeyback1 As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''HomeKeyBrush3 As Windows.Media.VisualBrush
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents HomeKeyBrush3 As Global.System.Windows.Media.VisualBrush
    
    '''<summary>
    '''bottomcontrols As Windows.Controls.Grid
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents bottomcontrols As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''Parameters As Windows.Controls.Grid
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents Parameters As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''TrialParameters As Windows.Controls.Canvas
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents TrialParameters As Global.System.Windows.Controls.Canvas
    
    '''<summary>
    '''BackGrid1 As Windows.Controls.Grid
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents BackGrid1 As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''lblSubject As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents lblSubject As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblTask As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents lblTask As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblDateTimeString As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents lblDateTimeString As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''lblcompid As Windows.Controls.Label
    '''</summary>
    '''<remarks></remarks>
    Friend WithEvents lblcompid As Global.System.Windows.Controls.Label
    
End Class
