Imports MahApps.Metro
Imports System.Windows.Threading
Imports System.Windows.Media.Animation

Partial Public Class PrefTest5
    Inherits System.Windows.Controls.Page

End Class
