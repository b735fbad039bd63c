' Loads the page's XAML resource into this page instance, at most once.
Imports Phidget22
Imports Phidget22.Events
Imports System.ComponentModel
Imports System.Windows.Threading
Imports System
Imports System.Windows
Imports System.Windows.Shapes
Partial Public Class PrefTest5
    Inherits System.Windows.Controls.Page
    Implements System.Windows.Markup.IComponentConnector

    ''' <summary>
    ''' Set before loading, so later InitializeComponent calls return without reloading the markup.
    ''' </summary>
    Private _contentLoaded As Boolean

    <System.Diagnostics.DebuggerNonUserCode()>
    <System.CodeDom.Compiler.GeneratedCode("PresentationBuildTasks", "4.0.0.0")>
    Public Sub InitializeComponent() Implements System.Windows.Markup.IComponentConnector.InitializeComponent
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        Dim resourceLocater As New System.Uri("/ApeTouch;component/preftest5.xaml", System.UriKind.Relative)
        System.Windows.Application.LoadComponent(Me, resourceLocater)
    End Sub

End Class
