Imports Phidget22
Imports System.Windows.Interop
Imports System.Windows.Controls
Imports System.Data.SqlClient


Partial Public Class TTT2
    Inherits System.Windows.Controls.Page

End Class
