Imports System.Windows.Threading
Imports System.Windows.Controls
Partial Public Class MTS1
    Inherits Page

End Class
