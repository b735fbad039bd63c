Imports Microsoft.Win32
Imports System.Data.OleDb

Partial Public Class MTS2
	Inherits System.Windows.Controls.Page

End Class
