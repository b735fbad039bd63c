' Declares state and control references for MenuScreen, a WPF Page whose members are split across
' partial declarations of the same class. Two private fields hold page state. The remaining Friend
' WithEvents fields point at layout grids, borders, a tree view, a MahApps toggle switch, a text
' block and a label. Because these fields are WithEvents, any MenuScreen method whose Handles
' clause names one of them is wired to that control's events when the field is assigned, and
' unwired from the object it held before.
Imports System
Imports System.Net.Mail
Imports System.Net.Mime
Imports System.Security.Cryptography
Imports System.Threading
Imports System.Threading.Thread
Imports System.Timers
Imports System.Windows.Threading
Imports System.Runtime.CompilerServices


Imports MahApps.Metro.Controls
Imports System.Data.OleDb
Imports System.Collections.ObjectModel
Imports Phidget22
Imports Phidget22.Events
Imports System.Windows.Media.Animation
Imports System.Windows.Media.Effects


Imports Microsoft.Win32

Partial Public Class MenuScreen
    Inherits System.Windows.Controls.Page


#Region "Collections"

#End Region


#Region "Variables"
    ''' <summary>
    ''' Holds a button choice as text. As a String field it starts as Nothing, so any code reading
    ''' it must allow for no selection having been made yet.
    ''' </summary>
    Private selectedbutton As String
    ''' <summary>
    ''' Integer counter that starts at zero each time a MenuScreen instance is constructed.
    ''' </summary>
    Private tick As Integer

#End Region

    ''' <summary>
    ''' Friend scope exposes these controls to any code in the same assembly, not only to this page.
    ''' Renaming one of them also breaks every Handles clause that refers to it.
    ''' </summary>
    Friend WithEvents ControlScreen As System.Windows.Controls.Grid
    Friend WithEvents Banner As System.Windows.Controls.Grid
    Friend WithEvents SettingsBoard As System.Windows.Controls.Grid
    Friend WithEvents WholeBoard As System.Windows.Controls.Grid
    Friend WithEvents BoardBackground As System.Windows.Controls.Border
    Friend WithEvents SessionBuilderGrid As System.Windows.Controls.Grid
    Friend WithEvents TaskGrid As System.Windows.Controls.Grid
    Friend WithEvents TV1 As System.Windows.Controls.TreeView
    Friend WithEvents SettingsGrid As System.Windows.Controls.Grid
    Friend WithEvents PIVBoard As System.Windows.Controls.Grid
    Friend WithEvents PIV As System.Windows.Controls.Grid
    Friend WithEvents QueueBoard As System.Windows.Controls.Grid
    ''' <summary>
    ''' From here the fields come in trios that share one suffix: an upper bar Grid, an outer rim
    ''' Border and a button Grid. Keep a trio's suffix consistent when adding or renaming fields so
    ''' that related parts stay paired.
    ''' </summary>
    Friend WithEvents UpperBar1 As System.Windows.Controls.Grid
    Friend WithEvents outerrim1 As System.Windows.Controls.Border
    Friend WithEvents buttongrid1 As System.Windows.Controls.Grid
    Friend WithEvents UpperBar As System.Windows.Controls.Grid
    Friend WithEvents outerrim As System.Windows.Controls.Border
    Friend WithEvents buttongrid As System.Windows.Controls.Grid
    Friend WithEvents UpperBar3 As System.Windows.Controls.Grid
    Friend WithEvents outerrim3 As System.Windows.Controls.Border
    Friend WithEvents buttongrid3 As System.Windows.Controls.Grid
    Friend WithEvents UpperBar4 As System.Windows.Controls.Grid
    Friend WithEvents outerrim4 As System.Windows.Controls.Border
    Friend WithEvents buttongrid4 As System.Windows.Controls.Grid
    Friend WithEvents UpperBar5 As System.Windows.Controls.Grid
    Friend WithEvents outerrim5 As System.Windows.Controls.Border
    Friend WithEvents buttongrid5 As System.Windows.Controls.Grid
    Friend WithEvents UpperBar6 As System.Windows.Controls.Grid
    Friend WithEvents outerrim6 As System.Windows.Controls.Border
    Friend WithEvents buttongrid6 As System.Windows.Controls.Grid
    Friend WithEvents SubjectListMaker As System.Windows.Controls.Grid
    Friend WithEvents ExpListMaker As System.Windows.Controls.Grid
    Friend WithEvents LocListMaker As System.Windows.Controls.Grid
    Friend WithEvents CrowdListMaker As System.Windows.Controls.Grid
    Friend WithEvents WeatherListMaker As System.Windows.Controls.Grid
    Friend WithEvents CrowdActListMaker As System.Windows.Controls.Grid
    Friend WithEvents prefbox As System.Windows.Controls.Grid
    Friend WithEvents togglecontrol As System.Windows.Controls.Grid
    ''' <summary>
    ''' This is the only field typed from MahApps.Metro rather than core WPF, so handlers attached
    ''' to it use the ToggleSwitch's own events and properties.
    ''' </summary>
    Friend WithEvents PhidgetsToggle As MahApps.Metro.Controls.ToggleSwitch
    Friend WithEvents togglecontrol1 As System.Windows.Controls.Grid
    Friend WithEvents soundbox As System.Windows.Controls.Grid
    Friend WithEvents textBlock As System.Windows.Controls.TextBlock
    Friend WithEvents ButtonBoard As System.Windows.Controls.Grid
    ''' <summary>
    ''' Each group from here starts with a ButtonControl grid, followed by a grid of buttons and,
    ''' for most groups, a grid of labels. The naming is not uniform across groups, for example
    ''' ButtonStuff, MTSButtonStuff and SSButtonStuff, so code touching a group must use its exact
    ''' field names.
    ''' </summary>
    Friend WithEvents DotButtonControl As System.Windows.Controls.Grid
    Friend WithEvents ButtonStuff As System.Windows.Controls.Grid
    Friend WithEvents LabelStuff As System.Windows.Controls.Grid
    Friend WithEvents PTButtonControl As System.Windows.Controls.Grid
    Friend WithEvents ButtonStuff2 As System.Windows.Controls.Grid
    Friend WithEvents LabelStuff2 As System.Windows.Controls.Grid
    Friend WithEvents MemButtonControl As System.Windows.Controls.Grid
    Friend WithEvents ButtonStuff4 As System.Windows.Controls.Grid
    Friend WithEvents MTSButtonControl As System.Windows.Controls.Grid
    Friend WithEvents MTSButtonStuff As System.Windows.Controls.Grid
    Friend WithEvents LabelStuff4 As System.Windows.Controls.Grid
    Friend WithEvents TicTacToeButtonControl As System.Windows.Controls.Grid
    Friend WithEvents TTTButtonStuff As System.Windows.Controls.Grid
    Friend WithEvents LabelStuff5 As System.Windows.Controls.Grid
    Friend WithEvents DotProbeButtonControl As System.Windows.Controls.Grid
    Friend WithEvents DotProbeButtonStuff As System.Windows.Controls.Grid
    Friend WithEvents dpLabelStuff As System.Windows.Controls.Grid
    Friend WithEvents SlideshowButtonControl As System.Windows.Controls.Grid
    Friend WithEvents SSButtonStuff As System.Windows.Controls.Grid
    Friend WithEvents LabelStuff6 As System.Windows.Controls.Grid
    ''' <summary>
    ''' Because this label is a WithEvents reference, replacing it at run time moves any
    ''' Handles-based handlers to the new label.
    ''' </summary>
    Friend WithEvents lbl1 As System.Windows.Controls.Label

End Class
