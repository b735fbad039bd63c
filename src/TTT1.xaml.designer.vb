Partial Public Class TTT1
    Inherits System.Windows.Controls.Page
    Implements System.Windows.Markup.IComponentConnector
    
    Friend WithEvents RectCH As System.Windows.Shapes.Rectangle
    
    Friend WithEvents miniview_border As System.Windows.Controls.Border
    
    Friend WithEvents miniview As System.Windows.Shapes.Rectangle
    
    Friend WithEvents miniview1 As System.Windows.Controls.Grid
    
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
    
    Friend WithEvents ReturnHomeControl As System.Windows.Controls.Grid
    
    Friend WithEvents HomeKey As System.Windows.Controls.Button
    
    Friend WithEvents HKBack As System.Windows.Shapes.Rectangle
    
    Friend WithEvents HomeKeyBrush As System.Windows.Media.VisualBrush
    
    Friend WithEvents homekeyback As System.Windows.Shapes.Rectangle
    
    Friend WithEvents HomeKeyBrush2 As System.Windows.Media.VisualBrush
    
    Friend WithEvents ReturnHomeControl_Copy As System.Windows.Controls.Grid
    
    Friend WithEvents HomeKey1 As System.Windows.Controls.Button
    
    Friend WithEvents HKBack1 As System.Windows.Shapes.Rectangle
    
    Friend WithEvents HomeKeyBrush1 As System.Windows.Media.VisualBrush
    
    Friend WithEvents homekeyback1 As System.Windows.Shapes.Rectangle
    
    Friend WithEvents HomeKeyBrush3 As System.Windows.Media.VisualBrush
    
    Friend WithEvents bottomcontrols As System.Windows.Controls.Grid
    
    Friend WithEvents Parameters As System.Windows.Controls.Grid
    
    Friend WithEvents TrialParameters As System.Windows.Controls.Canvas
    
    Friend WithEvents BackGrid1 As System.Windows.Controls.Grid
    
    Friend WithEvents lblSubject As System.Windows.Controls.Label
    
    Friend WithEvents lblTask As System.Windows.Controls.Label
    
    Friend WithEvents lblDateTimeString As System.Windows.Controls.Label
    
    Friend WithEvents lblcompid As System.Windows.Controls.Label
    
    Friend WithEvents lbltrialnum As System.Windows.Controls.Label
    
    Friend WithEvents lbltrialsetting As System.Windows.Controls.Label
    
    Friend WithEvents lblITIcounter As System.Windows.Controls.Label
    
    Friend WithEvents lblITI As System.Windows.Controls.Label
    
    Friend WithEvents lblHitCount As System.Windows.Controls.Label
    
    Friend WithEvents lblRespLat As System.Windows.Controls.Label
    
    Friend WithEvents lblHit1 As System.Windows.Controls.Label
    
    Friend WithEvents lblHit2 As System.Windows.Controls.Label
    
    Friend WithEvents lblHit3 As System.Windows.Controls.Label
    
    Friend WithEvents lblHit4 As System.Windows.Controls.Label
    
    Friend WithEvents lblHit5 As System.Windows.Controls.Label
    
    Friend WithEvents lblHit6 As System.Windows.Controls.Label
    
    Friend WithEvents lblHit7 As System.Windows.Controls.Label
    
    Friend WithEvents lblHit8 As System.Windows.Controls.Label
    
    Friend WithEvents lblHit9 As System.Windows.Controls.Label
    
    Friend WithEvents lblWinSet As System.Windows.Controls.Label
    
    Friend WithEvents lblOutcome As System.Windows.Controls.Label
    
    Friend WithEvents subject As System.Windows.Controls.ComboBox
    
    Friend WithEvents controls As System.Windows.Controls.Grid
    
    Friend WithEvents TabControl As System.Windows.Controls.TabControl
    
    Friend WithEvents LiveView As System.Windows.Controls.TabItem
    
    Friend WithEvents MBPanel As System.Windows.Shapes.Rectangle
    
    Friend WithEvents lbltrials1 As System.Windows.Controls.Label
    
    Friend WithEvents NUDITI As MahApps.Metro.Controls.NumericUpDown
    
    Friend WithEvents DataBoxCanvas As System.Windows.Controls.Grid
    
    Friend WithEvents UpperBar As System.Windows.Controls.Grid
    
    Friend WithEvents lbldbsubject As System.Windows.Controls.Label
    
    Friend WithEvents lbldbtimestring As System.Windows.Controls.Label
    
    Friend WithEvents LowerBar As System.Windows.Controls.Grid
    
    Friend WithEvents outerrim As System.Windows.Controls.Border
    
    Friend WithEvents buttongrid As System.Windows.Controls.Grid
    
    Friend WithEvents TTTDataBox As System.Windows.Controls.TextBox
    
    Friend WithEvents OrangScreen As System.Windows.Controls.Grid
    
    Friend WithEvents g2 As System.Windows.Controls.Grid
    
    Friend WithEvents blackrect2 As System.Windows.Shapes.Rectangle
    
    Friend WithEvents BackRect1 As System.Windows.Shapes.Rectangle
    
    Friend WithEvents NoTouchRect As System.Windows.Shapes.Rectangle
    
    Friend WithEvents Canvasser As System.Windows.Controls.Canvas
    
    Friend WithEvents lblturn As System.Windows.Controls.Label
    
    '''<summary>
    '''InitializeComponent
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")>  _
    Public Sub InitializeComponent() Implements System.Windows.Markup.IComponentConnector.InitializeComponent
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = true
        Dim resourceLocater As System.Uri = New System.Uri("/ApeTouch;component/ttt1.xaml", System.UriKind.Relative)
        System.Windows.Application.LoadComponent(Me, resourceLocater)
    End Sub
    
End Class
