Imports System.Windows.Controls

Partial Public Class TTT3
    Inherits Page

End Class
