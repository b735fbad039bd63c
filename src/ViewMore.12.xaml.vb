Imports Phidget22
Imports MahApps.Metro
Partial Public Class ViewMore
    Inherits System.Windows.Controls.Page

End Class
