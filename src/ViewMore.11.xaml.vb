Imports System.Windows
Imports System.Windows.Markup
Imports MahApps.Metro
Imports MahApps.Metro.Controls
Imports MahApps.Metro.Controls.Dialogs

Imports System.Windows.Threading
Imports Phidget22
Imports Phidget22.Events
Imports System.Threading.Thread
Imports System.Media


Partial Public Class ViewMore
    Inherits System.Windows.Controls.Page
    Implements System.Windows.Markup.IComponentConnector

End Class
