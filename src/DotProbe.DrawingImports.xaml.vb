Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports System.Windows.Shapes
Imports MahApps.Metro
Imports MahApps.Metro.Controls
Imports System.Timers
Imports ApeTouch.ConditionalFormattingExtension
Imports System.Windows.Threading
Imports Microsoft.Expression.Drawing


Partial Public Class DotProbe
    Inherits Page

End Class
