Imports MahApps.Metro.Controls

Imports Phidget22
Imports System.Windows.Controls
Imports System.Windows.Threading

Partial Public Class TTT2
    Inherits Page

End Class
