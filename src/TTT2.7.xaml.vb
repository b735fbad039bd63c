Imports System.Windows.Controls

Partial Public Class TTT2
    Inherits Page

End Class
