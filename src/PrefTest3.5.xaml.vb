Imports System.Windows.Controls
Imports System.Windows.Shapes
Imports Phidget22
Imports System.Windows.Threading

Partial Public Class PrefTest3
    Inherits System.Windows.Controls.Page

#Region "properties"

#End Region

End Class
