Imports System.Data.OleDb
Imports System.IO.Directory
Imports Phidget22
Imports Phidget22.Events
Imports System.Windows.Threading

Partial Public Class MenuScreen
    Inherits System.Windows.Controls.Page

End Class
