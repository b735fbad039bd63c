Imports MahApps.Metro
Imports System.Windows.Threading
Imports System.Data.OleDb
Imports System
Imports System.Numerics

Partial Public Class DotProbe
    Inherits System.Windows.Controls.Page

End Class
