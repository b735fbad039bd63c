Imports System.Timers
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports MahApps.Metro
Imports MahApps.Metro.Controls
Imports MahApps.Metro.Controls.Dialogs
Imports System.Threading.Thread
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Shapes
Imports System.Windows.Media

Partial Public Class PrefTest5
    Inherits Page

End Class
