Imports MahApps.Metro.Controls
Imports MahApps.Metro.Controls.Dialogs
Imports System.Windows.Threading
Imports System.ComponentModel
Imports Phidget22
Imports Phidget22.Events
Imports System.Data.OleDb

Partial Public Class PrefTest4
    Inherits System.Windows.Controls.Page
    Implements System.Windows.Markup.IComponentConnector

#Region "Component designer support"

#End Region

End Class
