Partial Public Class MenuScreen
    Inherits System.Windows.Controls.Page

End Class
