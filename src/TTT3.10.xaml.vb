Partial Public Class TTT3
    Inherits System.Windows.Controls.Page
End Class
