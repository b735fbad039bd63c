Imports System.Windows.Media.Animation
Imports System.Windows.Threading
Imports Phidget22
Partial Public Class TTT3
    Inherits System.Windows.Controls.Page

End Class
