Imports Phidget22
Imports Phidget22.Events


Partial Public Class PrefTest2
    Inherits System.Windows.Controls.Page

#Region "PrefTest2.xaml Declaration"

#End Region


End Class
