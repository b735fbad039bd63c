' Loads this page's compiled markup into the current instance the first time InitializeComponent
' runs, and turns handler names into delegates bound to this page.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Data.OleDb
Imports Phidget22
Imports System.Windows
Imports System.Windows.Threading
Imports System.Windows.Media.Animation
Imports System.Net.Mail
Imports System.Threading.Thread

Partial Public Class Mem1

    Inherits System.Windows.Controls.Page
    Implements System.Windows.Markup.IComponentConnector

    '''<summary>
    '''InitializeComponent
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")> _
    Public Sub InitializeComponent() Implements Global.System.Windows.Markup.IComponentConnector.InitializeComponent

        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        Dim resourceLocater As System.Uri = New System.Uri("/ApeTouch;component/mem1.xaml", System.UriKind.Relative)

#ExternalSource("..\..\..\Mem\mem1.xaml", 1)
        System.Windows.Application.LoadComponent(Me, resourceLocater)

#End ExternalSource
    End Sub

    ''' <summary>
    ''' Turns a handler given by name into a delegate of the requested type.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")> _
    Friend Function _CreateDelegate(ByVal delegateType As System.Type, ByVal handler As String) As System.Delegate
        ' Throws if this page has no compatible method with that name.
        Return System.Delegate.CreateDelegate(delegateType, Me, handler)
    End Function
End Class
