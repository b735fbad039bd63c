Partial Public Class ViewMore
    Inherits System.Windows.Controls.Page
    Implements System.Windows.Markup.IComponentConnector

End Class
