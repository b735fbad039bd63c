Partial Public Class c
    Inherits System.Windows.Controls.Page

End Class
