Partial Public Class PrefTest3
    Inherits System.Windows.Controls.Page
End Class
