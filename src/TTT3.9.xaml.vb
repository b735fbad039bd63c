Partial Public Class TTT3
    Inherits System.Windows.Controls.Page
    Implements System.Windows.Markup.IComponentConnector

End Class
