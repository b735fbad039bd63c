Partial Public Class PrefTest4
    Inherits System.Windows.Controls.Page

End Class
