Imports System.IO.Ports
Imports Phidget22
Imports System.Threading
Imports System.Windows.Threading
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Shapes
Partial Public Class TTT3
    Inherits Page
    ''' <summary>
    ''' Date is a value type, so mydate and mytime start at Date.MinValue rather than Nothing, while
    ''' the String fields declared beside them start as Nothing.
    ''' </summary>
    Dim datestring As String
    Dim mytimestring As String
    ''' <summary>
    ''' Both names are String arrays, because the trailing As String applies to every name in the
    ''' list. Neither array is allocated here, so indexing one before it is assigned throws
    ''' NullReferenceException.
    ''' </summary>
    Dim PBSetarrayshuffle(), PDSetarrayshuffle() As String
    Dim remainders As String
    Dim remainders1() As String
    Dim remaindersF As String
    Dim remaindersG As String
    ''' <summary>
    ''' All three counters are Integer, since the single As clause covers the whole list. The same
    ''' holds for the three Strings on the next line.
    ''' </summary>
    Dim count, count2, count3 As Integer
    Dim rtn, rtn2, rtn3 As String
    ''' <summary>
    ''' These counters start at 0 on each new page instance, so a fresh TTT3 counts trials and turns
    ''' from zero.
    ''' </summary>
    Dim counter As Integer
    ''' <summary>
    ''' ImageBrush is Freezable, so one brush can fill many rectangles at once. Changing its
    ''' ImageSource repaints every shape that uses it, and if the brush has been frozen, the change
    ''' throws instead.
    ''' </summary>
    Dim Row2 As ImageBrush
    Dim Row3 As ImageBrush
    Dim Column1 As ImageBrush
    Dim Column2 As ImageBrush
    Dim Column3 As ImageBrush
    Dim Diagonal1 As ImageBrush
    Dim Diagonal2 As ImageBrush
    ''' <summary>
    ''' ITI is an Integer, so any fractional interval taken from the settings control is rounded on
    ''' assignment.
    ''' </summary>
    Dim ITI As Integer
    ''' <summary>
    ''' Integer tops out at 2,147,483,647. Assigning a larger Long, such as a Stopwatch tick count,
    ''' throws OverflowException rather than wrapping around.
    ''' </summary>
    Dim CRITIticks As Integer
    Dim varwin As String
    Dim datestring1 As String
    Dim mytimestring1 As String

    ''' <summary>
    ''' For every WithEvents field below, handlers declared with a Handles clause attach when the
    ''' field is assigned and detach when it is replaced or set to Nothing.
    ''' </summary>
    Friend WithEvents Page2 As ApeTouch.TTT3
    Friend WithEvents WholeGrid As System.Windows.Controls.Grid
    Friend WithEvents MoveBoard As System.Windows.Controls.Grid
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
    Friend WithEvents G4 As System.Windows.Controls.Label
    Friend WithEvents G5 As System.Windows.Controls.Label
    Friend WithEvents G6 As System.Windows.Controls.Label
    Friend WithEvents G7 As System.Windows.Controls.Label
    Friend WithEvents G8 As System.Windows.Controls.Label
    Friend WithEvents G9 As System.Windows.Controls.Label
    Friend WithEvents lblHitG As System.Windows.Controls.Label
    Friend WithEvents BackGrid As System.Windows.Controls.Grid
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
    Friend WithEvents FFFF9 As System.Windows.Controls.Label
    Friend WithEvents FFF1 As System.Windows.Controls.Label
    Friend WithEvents FFF2 As System.Windows.Controls.Label
    Friend WithEvents FFF3 As System.Windows.Controls.Label
    Friend WithEvents FFF4 As System.Windows.Controls.Label
    Friend WithEvents FFF5 As System.Windows.Controls.Label
    Friend WithEvents FFF6 As System.Windows.Controls.Label
    Friend WithEvents FFF7 As System.Windows.Controls.Label
    Friend WithEvents FFF8 As System.Windows.Controls.Label
    Friend WithEvents FFF9 As System.Windows.Controls.Label
    Friend WithEvents Board7 As System.Windows.Controls.Canvas
    Friend WithEvents GGG1 As System.Windows.Controls.Label
    Friend WithEvents GGG2 As System.Windows.Controls.Label
    Friend WithEvents GGG3 As System.Windows.Controls.Label
    Friend WithEvents GGG4 As System.Windows.Controls.Label
    Friend WithEvents GGG5 As System.Windows.Controls.Label
    Friend WithEvents GGG6 As System.Windows.Controls.Label
    Friend WithEvents GGG7 As System.Windows.Controls.Label
    Friend WithEvents GGG8 As System.Windows.Controls.Label
    Friend WithEvents GGG9 As System.Windows.Controls.Label
    Friend WithEvents Board8 As System.Windows.Controls.Canvas
    Friend WithEvents HHHH1 As System.Windows.Controls.Label
    Friend WithEvents HHHH2 As System.Windows.Controls.Label
    Friend WithEvents HHHH3 As System.Windows.Controls.Label
    Friend WithEvents HHHH4 As System.Windows.Controls.Label
    Friend WithEvents HHHH5 As System.Windows.Controls.Label
    Friend WithEvents HHHH6 As System.Windows.Controls.Label
    Friend WithEvents HHHH7 As System.Windows.Controls.Label
    Friend WithEvents HHHH8 As System.Windows.Controls.Label
    Friend WithEvents HHHH9 As System.Windows.Controls.Label
    Friend WithEvents HHH1 As System.Windows.Controls.Label
    Friend WithEvents HHH2 As System.Windows.Controls.Label
    Friend WithEvents HHH3 As System.Windows.Controls.Label
    Friend WithEvents HHH4 As System.Windows.Controls.Label
    Friend WithEvents HHH5 As System.Windows.Controls.Label
    Friend WithEvents HHH6 As System.Windows.Controls.Label
    Friend WithEvents HHH7 As System.Windows.Controls.Label
    Friend WithEvents HHH8 As System.Windows.Controls.Label
    Friend WithEvents HHH9 As System.Windows.Controls.Label
    Friend WithEvents Board9 As System.Windows.Controls.Canvas
    Friend WithEvents III1 As System.Windows.Controls.Label
    Friend WithEvents III2 As System.Windows.Controls.Label
    Friend WithEvents III3 As System.Windows.Controls.Label
    Friend WithEvents III4 As System.Windows.Controls.Label
    Friend WithEvents III5 As System.Windows.Controls.Label
    Friend WithEvents III6 As System.Windows.Controls.Label
    Friend WithEvents III7 As System.Windows.Controls.Label
    Friend WithEvents III8 As System.Windows.Controls.Label
    Friend WithEvents III9 As System.Windows.Controls.Label
    Friend WithEvents ControlScreeenBackground As System.Windows.Controls.Canvas
    Friend WithEvents ControlScreen As System.Windows.Controls.Canvas
    Friend WithEvents Elements As System.Windows.Controls.Grid
    Friend WithEvents MiniViewer As System.Windows.Controls.Grid
    Friend WithEvents CHCanvas As System.Windows.Controls.Canvas
    Friend WithEvents GridCH As System.Windows.Controls.Grid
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
    Friend WithEvents lblvarwin As System.Windows.Controls.Label
    Friend WithEvents subject As System.Windows.Controls.ComboBox
    Friend WithEvents controls As System.Windows.Controls.Grid
    Friend WithEvents TabControl As System.Windows.Controls.TabControl
    Friend WithEvents Settings As System.Windows.Controls.TabItem
    Friend WithEvents MBPanel As System.Windows.Shapes.Rectangle
    Friend WithEvents lbltrials1 As System.Windows.Controls.Label
    ''' <summary>
    ''' NumericUpDown.Value is a Nullable(Of Double) and is Nothing while the box is cleared.
    ''' Converting that to an Integer such as ITI throws InvalidOperationException. CInt rounds a
    ''' fractional value half to even, so 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Friend WithEvents NUDITI As MahApps.Metro.Controls.NumericUpDown
    Friend WithEvents DataBoxCanvas As System.Windows.Controls.Grid
    Friend WithEvents UpperBar As System.Windows.Controls.Grid
    Friend WithEvents lbldbsubject As System.Windows.Controls.Label
    Friend WithEvents lbldbtimestring As System.Windows.Controls.Label
    Friend WithEvents LowerBar As System.Windows.Controls.Grid
    Friend WithEvents outerrim As System.Windows.Controls.Border
    Friend WithEvents buttongrid As System.Windows.Controls.Grid
    Friend WithEvents TTTDataBox As System.Windows.Controls.TextBox
    Friend WithEvents RandomVariables As System.Windows.Controls.Grid
    Friend WithEvents lblblock As System.Windows.Controls.Label
    Friend WithEvents lblblockerspreF As System.Windows.Controls.Label
    Friend WithEvents lblpossiblesF As System.Windows.Controls.Label
    Friend WithEvents lblblockpreF As System.Windows.Controls.Label
    Friend WithEvents lblblockerspreH As System.Windows.Controls.Label
    Friend WithEvents lblpossiblesH As System.Windows.Controls.Label
    Friend WithEvents lblblockpreH As System.Windows.Controls.Label
    Friend WithEvents OrangScreen As System.Windows.Controls.Grid
    Friend WithEvents Rectangle1 As System.Windows.Shapes.Rectangle
    Friend WithEvents grid2 As System.Windows.Controls.Grid
    Friend WithEvents NoTouchRect As System.Windows.Shapes.Rectangle
    Friend WithEvents blackrect2 As System.Windows.Shapes.Rectangle
    Friend WithEvents BackRect1 As System.Windows.Shapes.Rectangle
    Friend WithEvents Canvasser As System.Windows.Controls.Canvas
    Friend WithEvents lblturn As System.Windows.Controls.Label
End Class
