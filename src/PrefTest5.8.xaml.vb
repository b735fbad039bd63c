Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Windows.Threading
Imports System.Media

Partial Public Class PrefTest5


    Inherits System.Windows.Controls.Page
End Class
