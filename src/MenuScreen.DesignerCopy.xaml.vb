' Loads the page's XAML markup from the assembly resource into this instance, guarded so that
' repeated InitializeComponent calls do nothing.
Option Strict Off
Option Explicit On
Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Windows.Threading
Imports System.IO.Ports
Imports Phidget22
Imports System.Math
Imports Phidget22.Events


Partial Public Class MenuScreen
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' Set true before loading and never reset.
    ''' </summary>
    Private _contentLoaded As Boolean

    '''<summary>
    '''InitializeComponent
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        Dim resourceLocater As System.Uri = New System.Uri("/ApeTouch;component/menuscreen.xaml", System.UriKind.Relative)
        System.Windows.Application.LoadComponent(Me, resourceLocater)
    End Sub
End Class
