Imports Phidget22
Imports Phidget22.Events

Partial Public Class MenuScreen

    Inherits System.Windows.Controls.Page

End Class
