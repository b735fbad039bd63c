Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Threading
Imports System.Windows.Shapes
Imports System.Windows.Media.Animation
Imports MahApps.Metro
Imports System.Drawing.Printing
Imports Phidget22
Imports Phidget22.Events
Imports System.Math

Partial Public Class PrefTest3
    Inherits System.Windows.Controls.Page

End Class
