Imports System.Windows.Controls
Imports System.Windows.Shapes

Partial Class b
    Inherits System.Windows.Controls.Page

End Class
