Imports System.Windows.Threading
Imports System.Windows.Media
Imports System.Windows.Markup
Imports Phidget22
Imports System.Windows.Media.Brush
Imports System.Windows.Media.VisualBrush
Imports System.Threading
Imports System.Windows.Shapes


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class TTT2
    Inherits System.Windows.Controls.Page
    Implements System.Windows.Markup.IComponentConnector

    ''' <summary>
    ''' Arrays start as Nothing, not as empty arrays. Reading Length or running For Each over one
    ''' before it is assigned throws NullReferenceException. The same holds for PDSetarrayshuffle
    ''' and remainders1.
    ''' </summary>
    Private PBSetarrayshuffle() As String
    Private PDSetarrayshuffle() As String
    Private remainders As String
    Private remainders1() As String
    Private remaindersF As String
    ''' <summary>
    ''' Integer fields start at 0 and Boolean fields at False when the page is created. The same
    ''' instance keeps whatever values the last run left in count, trial, turn, turncounter,
    ''' orangturn and sonictime unless they are reset.
    ''' </summary>
    Private count As Integer
    Private rtn As String
    Private count2 As Integer
    Private rtn2 As String
    Private counter As Integer
    Private Row2 As ImageBrush
    Private Row3 As ImageBrush
    Private Column1 As ImageBrush
    Private Column2 As ImageBrush
    Private Column3 As ImageBrush
    Private Diagonal1 As ImageBrush
    Private Diagonal2 As ImageBrush
    Private ITI As Integer
    ''' <summary>
    ''' An Integer holds at most 2,147,483,647. Stopwatch.ElapsedTicks is a Long, so putting a tick
    ''' count here needs a conversion. Under VB's default overflow checking, that conversion throws
    ''' OverflowException once the count is too large. At a Stopwatch.Frequency of 10,000,000 ticks
    ''' per second, the limit is reached after about 214.7 seconds.
    ''' </summary>
    Private CRITIticks As Integer
    Private varwin As String
    Private datestring1 As String
    Private mytimestring1 As String

    ''' <summary>
    ''' This field is typed as the page's own class. In WPF, naming the root element produces a
    ''' field like this, and Connect sets it to this same instance rather than to a second page.
    ''' </summary>
    Friend WithEvents Page2 As ApeTouch.TTT2
    Friend WithEvents lblPosX As System.Windows.Controls.Label
    Friend WithEvents lblPosY As System.Windows.Controls.Label
    Friend WithEvents lblPosXSc As System.Windows.Controls.Label
    Friend WithEvents lblPosYSc As System.Windows.Controls.Label
    Friend WithEvents lblPosXF As System.Windows.Controls.Label
    Friend WithEvents lblPosYF As System.Windows.Controls.Label
    Friend WithEvents Hits As System.Windows.Controls.Canvas
    Friend WithEvents BackGrid4 As System.Windows.Controls.Grid
    Friend WithEvents mlblHit1 As System.Windows.Controls.Label
    Friend WithEvents mlblHit2 As System.Windows.Controls.Label
    Friend WithEvents mlblHit3 As System.Windows.Controls.Label
    Friend WithEvents mlblHit4 As System.Windows.Controls.Label
    Friend WithEvents mlblHit5 As System.Windows.Controls.Label
    Friend WithEvents mlblHit6 As System.Windows.Controls.Label
    Friend WithEvents mlblHit7 As System.Windows.Controls.Label
    Friend WithEvents mlblHit8 As System.Windows.Controls.Label
    Friend WithEvents mlblHit9 As System.Windows.Controls.Label
    Friend WithEvents A1 As System.Windows.Controls.Label
    Friend WithEvents A2 As System.Windows.Controls.Label
    Friend WithEvents A3 As System.Windows.Controls.Label
    Friend WithEvents A4 As System.Windows.Controls.Label
    Friend WithEvents A5 As System.Windows.Controls.Label
    Friend WithEvents A6 As System.Windows.Controls.Label
    Friend WithEvents A7 As System.Windows.Controls.Label
    Friend WithEvents A8 As System.Windows.Controls.Label
    Friend WithEvents A9 As System.Windows.Controls.Label
    Friend WithEvents lblHitA As System.Windows.Controls.Label
    Friend WithEvents PB1 As System.Windows.Controls.Label
    Friend WithEvents PB2 As System.Windows.Controls.Label
    Friend WithEvents PB3 As System.Windows.Controls.Label
    Friend WithEvents PB4 As System.Windows.Controls.Label
    Friend WithEvents PB5 As System.Windows.Controls.Label
    Friend WithEvents PB6 As System.Windows.Controls.Label
    Friend WithEvents PB7 As System.Windows.Controls.Label
    Friend WithEvents PB8 As System.Windows.Controls.Label
    Friend WithEvents PB9 As System.Windows.Controls.Label
    Friend WithEvents lblPreB As System.Windows.Controls.Label
    Friend WithEvents B1 As System.Windows.Controls.Label
    Friend WithEvents B2 As System.Windows.Controls.Label
    Friend WithEvents B3 As System.Windows.Controls.Label
    Friend WithEvents B4 As System.Windows.Controls.Label
    Friend WithEvents B5 As System.Windows.Controls.Label
    Friend WithEvents B6 As System.Windows.Controls.Label
    Friend WithEvents B7 As System.Windows.Controls.Label
    Friend WithEvents B8 As System.Windows.Controls.Label
    Friend WithEvents B9 As System.Windows.Controls.Label
    Friend WithEvents LblHitB As System.Windows.Controls.Label
    Friend WithEvents C1 As System.Windows.Controls.Label
    Friend WithEvents C2 As System.Windows.Controls.Label
    Friend WithEvents C3 As System.Windows.Controls.Label
    Friend WithEvents C4 As System.Windows.Controls.Label
    Friend WithEvents C5 As System.Windows.Controls.Label
    Friend WithEvents C6 As System.Windows.Controls.Label
    Friend WithEvents C7 As System.Windows.Controls.Label
    Friend WithEvents C8 As System.Windows.Controls.Label
    Friend WithEvents C9 As System.Windows.Controls.Label
    Friend WithEvents lblHitC As System.Windows.Controls.Label
    Friend WithEvents PD1 As System.Windows.Controls.Label
    Friend WithEvents PD2 As System.Windows.Controls.Label
    Friend WithEvents PD3 As System.Windows.Controls.Label
    Friend WithEvents PD4 As System.Windows.Controls.Label
    Friend WithEvents PD5 As System.Windows.Controls.Label
    Friend WithEvents PD6 As System.Windows.Controls.Label
    Friend WithEvents PD7 As System.Windows.Controls.Label
    Friend WithEvents PD8 As System.Windows.Controls.Label
    Friend WithEvents PD9 As System.Windows.Controls.Label
    Friend WithEvents LblPreD As System.Windows.Controls.Label
    Friend WithEvents lblblock3 As System.Windows.Controls.Label
    Friend WithEvents D1 As System.Windows.Controls.Label
    Friend WithEvents D2 As System.Windows.Controls.Label
    Friend WithEvents D3 As System.Windows.Controls.Label
    Friend WithEvents D4 As System.Windows.Controls.Label
    Friend WithEvents D5 As System.Windows.Controls.Label
    Friend WithEvents D6 As System.Windows.Controls.Label
    Friend WithEvents D7 As System.Windows.Controls.Label
    Friend WithEvents D8 As System.Windows.Controls.Label
    Friend WithEvents D9 As System.Windows.Controls.Label
    Friend WithEvents lblHitD As System.Windows.Controls.Label
    Friend WithEvents E1 As System.Windows.Controls.Label
    Friend WithEvents E2 As System.Windows.Controls.Label
    Friend WithEvents E3 As System.Windows.Controls.Label
    Friend WithEvents E4 As System.Windows.Controls.Label
    Friend WithEvents E5 As System.Windows.Controls.Label
    Friend WithEvents E6 As System.Windows.Controls.Label
    Friend WithEvents E7 As System.Windows.Controls.Label
    Friend WithEvents E8 As System.Windows.Controls.Label
    Friend WithEvents E9 As System.Windows.Controls.Label
    Friend WithEvents lblHitE As System.Windows.Controls.Label
    Friend WithEvents PF1 As System.Windows.Controls.Label
    Friend WithEvents PF2 As System.Windows.Controls.Label
    Friend WithEvents PF3 As System.Windows.Controls.Label
    Friend WithEvents PF4 As System.Windows.Controls.Label
    Friend WithEvents PF5 As System.Windows.Controls.Label
    Friend WithEvents PF6 As System.Windows.Controls.Label
    Friend WithEvents PF7 As System.Windows.Controls.Label
    Friend WithEvents PF8 As System.Windows.Controls.Label
    Friend WithEvents PF9 As System.Windows.Controls.Label
    Friend WithEvents lblpreF As System.Windows.Controls.Label
    Friend WithEvents TPH1 As System.Windows.Controls.Label
    Friend WithEvents TPH2 As System.Windows.Controls.Label
    Friend WithEvents TPH3 As System.Windows.Controls.Label
    Friend WithEvents TPH4 As System.Windows.Controls.Label
    Friend WithEvents TPH5 As System.Windows.Controls.Label
    Friend WithEvents TPH6 As System.Windows.Controls.Label
    Friend WithEvents TPH7 As System.Windows.Controls.Label
    Friend WithEvents TPH8 As System.Windows.Controls.Label
    Friend WithEvents TPH9 As System.Windows.Controls.Label
    Friend WithEvents LblAlgo3 As System.Windows.Controls.Label
    Friend WithEvents lblblock1 As System.Windows.Controls.Label
    Friend WithEvents T2PH1 As System.Windows.Controls.Label
    Friend WithEvents T2PH2 As System.Windows.Controls.Label
    Friend WithEvents T2PH3 As System.Windows.Controls.Label
    Friend WithEvents T2PH4 As System.Windows.Controls.Label
    Friend WithEvents T2PH5 As System.Windows.Controls.Label
    Friend WithEvents T2PH6 As System.Windows.Controls.Label
    Friend WithEvents T2PH7 As System.Windows.Controls.Label
    Friend WithEvents T2PH8 As System.Windows.Controls.Label
    Friend WithEvents T2PH9 As System.Windows.Controls.Label
    Friend WithEvents AlgoResp3 As System.Windows.Controls.Label
    Friend WithEvents F1 As System.Windows.Controls.Label
    Friend WithEvents F2 As System.Windows.Controls.Label
    Friend WithEvents F3 As System.Windows.Controls.Label
    Friend WithEvents F4 As System.Windows.Controls.Label
    Friend WithEvents F5 As System.Windows.Controls.Label
    Friend WithEvents F6 As System.Windows.Controls.Label
    Friend WithEvents F7 As System.Windows.Controls.Label
    Friend WithEvents F8 As System.Windows.Controls.Label
    Friend WithEvents F9 As System.Windows.Controls.Label
    Friend WithEvents lblHitF As System.Windows.Controls.Label
    Friend WithEvents FPH1 As System.Windows.Controls.Label
    Friend WithEvents FPH2 As System.Windows.Controls.Label
    Friend WithEvents FPH3 As System.Windows.Controls.Label
    Friend WithEvents FPH4 As System.Windows.Controls.Label
    Friend WithEvents FPH5 As System.Windows.Controls.Label
    Friend WithEvents FPH6 As System.Windows.Controls.Label
    Friend WithEvents FPH7 As System.Windows.Controls.Label
    Friend WithEvents FPH8 As System.Windows.Controls.Label
    Friend WithEvents FPH9 As System.Windows.Controls.Label
    Friend WithEvents LblAlgo4 As System.Windows.Controls.Label
    Friend WithEvents lblblock2 As System.Windows.Controls.Label
    Friend WithEvents H1 As System.Windows.Controls.Label
    Friend WithEvents H2 As System.Windows.Controls.Label
    Friend WithEvents H3 As System.Windows.Controls.Label
    Friend WithEvents H4 As System.Windows.Controls.Label
    Friend WithEvents H5 As System.Windows.Controls.Label
    Friend WithEvents H6 As System.Windows.Controls.Label
    Friend WithEvents H7 As System.Windows.Controls.Label
    Friend WithEvents H8 As System.Windows.Controls.Label
    Friend WithEvents H9 As System.Windows.Controls.Label
    Friend WithEvents lblHitH As System.Windows.Controls.Label
    Friend WithEvents I1 As System.Windows.Controls.Label
    Friend WithEvents I2 As System.Windows.Controls.Label
    Friend WithEvents I3 As System.Windows.Controls.Label
    Friend WithEvents I4 As System.Windows.Controls.Label
    Friend WithEvents I5 As System.Windows.Controls.Label
    Friend WithEvents I6 As System.Windows.Controls.Label
    Friend WithEvents I7 As System.Windows.Controls.Label
    Friend WithEvents I8 As System.Windows.Controls.Label
    Friend WithEvents I9 As System.Windows.Controls.Label
    Friend WithEvents lblHitI As System.Windows.Controls.Label
    Friend WithEvents STH1 As System.Windows.Controls.Label
    Friend WithEvents STH2 As System.Windows.Controls.Label
    Friend WithEvents STH3 As System.Windows.Controls.Label
    Friend WithEvents STH4 As System.Windows.Controls.Label
    Friend WithEvents STH5 As System.Windows.Controls.Label
    Friend WithEvents STH6 As System.Windows.Controls.Label
    Friend WithEvents STH7 As System.Windows.Controls.Label
    Friend WithEvents STH8 As System.Windows.Controls.Label
    Friend WithEvents STH9 As System.Windows.Controls.Label
    Friend WithEvents lblSixthHit As System.Windows.Controls.Label
    Friend WithEvents G1 As System.Windows.Controls.Label
    Friend WithEvents G2 As System.Windows.Controls.Label
    Friend WithEvents G3 As System.Windows.Controls.Label
    Friend WithEvents G4 As System.Windows.Controls.Label
    Friend WithEvents G5 As System.Windows.Controls.Label
    Friend WithEvents G6 As System.Windows.Controls.Label
    Friend WithEvents G7 As System.Windows.Controls.Label
    Friend WithEvents G8 As System.Windows.Controls.Label
    Friend WithEvents G9 As System.Windows.Controls.Label
    Friend WithEvents lblHitG As System.Windows.Controls.Label
    Friend WithEvents Board1 As System.Windows.Controls.Canvas
    Friend WithEvents AAA1 As System.Windows.Controls.Label
    Friend WithEvents AAA2 As System.Windows.Controls.Label
    Friend WithEvents AAA3 As System.Windows.Controls.Label
    Friend WithEvents AAA4 As System.Windows.Controls.Label
    Friend WithEvents AAA5 As System.Windows.Controls.Label
    Friend WithEvents AAA6 As System.Windows.Controls.Label
    Friend WithEvents AAA7 As System.Windows.Controls.Label
    Friend WithEvents AAA8 As System.Windows.Controls.Label
    Friend WithEvents AAA9 As System.Windows.Controls.Label
    Friend WithEvents Board2 As System.Windows.Controls.Canvas
    Friend WithEvents BBBB1 As System.Windows.Controls.Label
    Friend WithEvents BBBB2 As System.Windows.Controls.Label
    Friend WithEvents BBBB3 As System.Windows.Controls.Label
    Friend WithEvents BBBB4 As System.Windows.Controls.Label
    Friend WithEvents BBBB5 As System.Windows.Controls.Label
    Friend WithEvents BBBB6 As System.Windows.Controls.Label
    Friend WithEvents BBBB7 As System.Windows.Controls.Label
    Friend WithEvents BBBB8 As System.Windows.Controls.Label
    Friend WithEvents BBBB9 As System.Windows.Controls.Label
    Friend WithEvents BBB1 As System.Windows.Controls.Label
    Friend WithEvents BBB2 As System.Windows.Controls.Label
    Friend WithEvents BBB3 As System.Windows.Controls.Label
    Friend WithEvents BBB4 As System.Windows.Controls.Label
    Friend WithEvents BBB5 As System.Windows.Controls.Label
    Friend WithEvents BBB6 As System.Windows.Controls.Label
    Friend WithEvents BBB7 As System.Windows.Controls.Label
    Friend WithEvents BBB8 As System.Windows.Controls.Label
    Friend WithEvents BBB9 As System.Windows.Controls.Label
    Friend WithEvents Board3 As System.Windows.Controls.Canvas
    Friend WithEvents CCC1 As System.Windows.Controls.Label
    Friend WithEvents CCC2 As System.Windows.Controls.Label
    Friend WithEvents CCC3 As System.Windows.Controls.Label
    Friend WithEvents CCC4 As System.Windows.Controls.Label
    Friend WithEvents CCC5 As System.Windows.Controls.Label
    Friend WithEvents CCC6 As System.Windows.Controls.Label
    Friend WithEvents CCC7 As System.Windows.Controls.Label
    Friend WithEvents CCC8 As System.Windows.Controls.Label
    Friend WithEvents CCC9 As System.Windows.Controls.Label
    Friend WithEvents Board4 As System.Windows.Controls.Canvas
    Friend WithEvents DDDD1 As System.Windows.Controls.Label
    Friend WithEvents DDDD2 As System.Windows.Controls.Label
    Friend WithEvents DDDD3 As System.Windows.Controls.Label
    Friend WithEvents DDDD4 As System.Windows.Controls.Label
    Friend WithEvents DDDD5 As System.Windows.Controls.Label
    Friend WithEvents DDDD6 As System.Windows.Controls.Label
    Friend WithEvents DDDD7 As System.Windows.Controls.Label
    Friend WithEvents DDDD8 As System.Windows.Controls.Label
    Friend WithEvents DDDD9 As System.Windows.Controls.Label
    Friend WithEvents DDD1 As System.Windows.Controls.Label
    Friend WithEvents DDD2 As System.Windows.Controls.Label
    Friend WithEvents DDD3 As System.Windows.Controls.Label
    Friend WithEvents DDD4 As System.Windows.Controls.Label
    Friend WithEvents DDD5 As System.Windows.Controls.Label
    Friend WithEvents DDD6 As System.Windows.Controls.Label
    Friend WithEvents DDD7 As System.Windows.Controls.Label
    Friend WithEvents DDD8 As System.Windows.Controls.Label
    Friend WithEvents DDD9 As System.Windows.Controls.Label
    Friend WithEvents Board5 As System.Windows.Controls.Canvas
    Friend WithEvents EEE1 As System.Windows.Controls.Label
    Friend WithEvents EEE2 As System.Windows.Controls.Label
    Friend WithEvents EEE3 As System.Windows.Controls.Label
    Friend WithEvents EEE4 As System.Windows.Controls.Label
    Friend WithEvents EEE5 As System.Windows.Controls.Label
    Friend WithEvents EEE6 As System.Windows.Controls.Label
    Friend WithEvents EEE7 As System.Windows.Controls.Label
    Friend WithEvents EEE8 As System.Windows.Controls.Label
    Friend WithEvents EEE9 As System.Windows.Controls.Label
    Friend WithEvents Board6 As System.Windows.Controls.Canvas
    Friend WithEvents FFFF1 As System.Windows.Controls.Label
    Friend WithEvents FFFF2 As System.Windows.Controls.Label
    Friend WithEvents FFFF3 As System.Windows.Controls.Label
    Friend WithEvents FFFF4 As System.Windows.Controls.Label
    Friend WithEvents FFFF5 As System.Windows.Controls.Label
    Friend WithEvents FFFF6 As System.Windows.Controls.Label
    Friend WithEvents FFFF7 As System.Windows.Controls.Label
    Friend WithEvents FFFF8 As System.Windows.Controls.Label
    Friend WithEvents lbltrialnum As System.Windows.Controls.Label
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
    Friend WithEvents lblvarwin As System.Windows.Controls.Label
    Friend WithEvents controls As System.Windows.Controls.Grid
    Friend WithEvents TabControl As System.Windows.Controls.TabControl
    Friend WithEvents LiveView As System.Windows.Controls.TabItem
    ''' <summary>
    ''' MahApps NumericUpDown.Value is a nullable Double and is Nothing when the box is cleared, so
    ''' it has to be checked before it is read. CInt rounds halves to the nearest even number, so
    ''' 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Friend WithEvents NUDITI As MahApps.Metro.Controls.NumericUpDown
    Friend WithEvents DataBoxCanvas As System.Windows.Controls.Grid
    Friend WithEvents UpperBar As System.Windows.Controls.Grid
    Friend WithEvents lbldbsubject As System.Windows.Controls.Label
    Friend WithEvents lbldbtimestring As System.Windows.Controls.Label
    Friend WithEvents LowerBar As System.Windows.Controls.Grid
    Friend WithEvents outerrim As System.Windows.Controls.Border
    Friend WithEvents buttongrid As System.Windows.Controls.Grid
    Friend WithEvents RandomVariables As System.Windows.Controls.Grid
    Friend WithEvents lblblock As System.Windows.Controls.Label
    Friend WithEvents lblblockerspreF As System.Windows.Controls.Label
    Friend WithEvents lblpossiblesF As System.Windows.Controls.Label
    Friend WithEvents lblblockpreF As System.Windows.Controls.Label
    Friend WithEvents Rectangle1 As System.Windows.Shapes.Rectangle
    Friend WithEvents grid2 As System.Windows.Controls.Grid
    Friend WithEvents NoTouchRect As System.Windows.Shapes.Rectangle
    Friend WithEvents blackrect2 As System.Windows.Shapes.Rectangle
    Friend WithEvents BackRect1 As System.Windows.Shapes.Rectangle
    Friend WithEvents Canvasser As System.Windows.Controls.Canvas
    Friend WithEvents lblturn As System.Windows.Controls.Label
    ''' <summary>
    ''' In the generated WPF pattern, InitializeComponent checks this flag, returns at once if it is
    ''' True, and otherwise sets it before loading the XAML. This keeps the element tree from being
    ''' built twice if the loader is called again.
    ''' </summary>
    Private _contentLoaded As Boolean
End Class
