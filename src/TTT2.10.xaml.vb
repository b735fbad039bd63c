Imports System.IO.Ports
Imports System.Windows.Threading
Imports Phidget22
Imports Phidget22.Events

Partial Public Class TTT2
    Inherits System.Windows.Controls.Page

End Class
