Partial Public Class DotProbe
    Inherits Global.System.Windows.Controls.Page

End Class
