Imports System.Windows.Controls

Partial Public Class TTT1
    Inherits Page

    ''' <summary>
    ''' GameLoop hides Board4 and Board5 at turn 0, then reveals Board4 at turn 2 and Board5 at turn
    ''' 3.
    ''' </summary>
    Friend WithEvents Board4 As Canvas
    Friend WithEvents Board5 As Canvas
    Friend WithEvents FFF1 As Label
    Friend WithEvents FFF2 As Label
    Friend WithEvents FFF3 As Label
    Friend WithEvents FFF4 As Label
    Friend WithEvents FFF5 As Label
    Friend WithEvents FFF6 As Label
    Friend WithEvents FFF7 As Label
    Friend WithEvents FFF8 As Label
    Friend WithEvents FFF9 As Label
    ''' <summary>
    ''' Board6 to Board9 are revealed one per turn, at turns 4, 5, 6 and 7, and hidden again at turn
    ''' 0.
    ''' </summary>
    Friend WithEvents Board6 As Canvas
    Friend WithEvents Board7 As Canvas
    Friend WithEvents Board8 As Canvas
    Friend WithEvents Board9 As Canvas
    Friend WithEvents ControlScreeenBackground As Canvas
    Friend WithEvents ControlScreen As Canvas
    Friend WithEvents Elements As Grid
    Friend WithEvents MiniViewer As Grid
    Friend WithEvents CHCanvas As Canvas
End Class
