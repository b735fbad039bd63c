' Holds the page-level state for a timed slide-stimulus view: integer counters for seconds, slides
' and ticks, lettered string arrays with matching counters, eight slide strings, and WithEvents
' references to the page's visual elements. No methods appear here, so the order in which these
' fields are set and read is decided elsewhere in the partial class.
Imports System.IO.Ports
Imports System.Timers
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports MahApps.Metro.Controls
Imports System.Data.SqlClient

Partial Public Class ViewMore
    Inherits Page

    'Initialize your stopwatches and other unique class variables
    Private sdseconds As Integer
    ''' <summary>
    ''' None of these integer fields has an initializer, so each starts at zero until it is
    ''' assigned.
    ''' </summary>
    Private itiseconds As Integer
    Private stimcount As Integer 'Counts the number of slides in the selected slider series
    ''' <summary>
    ''' A class-level Dim is Private in Visual Basic, and this array stays Nothing until one is
    ''' assigned.
    ''' </summary>
    Dim StimTagArray() As Object
    Private rtn1, rtn As String
    Private slideinterval As Integer 'How long each slide in the series needs to be shown.  If 4 slides x 2 sec, interval is 2
    Private slidecount As Integer
    Private slidetick As Integer
    Private blackout As Integer
    Private checkcount As Integer
    Dim folderpath As String
    ''' <summary>
    ''' There are twenty integer counters lettered A to T, matching the twenty string arrays
    ''' lettered A to T declared below.
    ''' </summary>
    Dim ACount, BCount, CCount, DCount, ECount, FCount, GCount, HCount, ICount As Integer
    Dim JCount, KCount, LCount, MCount, NCount, OCount, PCount, QCount, RCount, SCount, TCount As Integer
    Dim ArrayMaster() As String
    Dim arrayA, arrayB, arrayC, arrayD, arrayE, arrayF, arrayG, arrayH, arrayI As String()
    Dim arrayJ, arrayK, arrayL, arrayM, arrayN, arrayO, arrayP, arrayQ, arrayR As String()
    Dim arrayS, arrayT As String()
    ''' <summary>
    ''' There are eight slide strings, and each is Nothing until set.
    ''' </summary>
    Dim Slide1, Slide2, Slide3, Slide4, Slide5, Slide6, Slide7, Slide8 As String
    Dim datestring As String
    Dim mytimestring As String

    ''' <summary>
    ''' Win1 is typed as this same page class, and WithEvents lets Handles clauses attach to
    ''' whatever object is assigned to it.
    ''' </summary>
    Friend WithEvents Win1 As ApeTouch.ViewMore
    Friend WithEvents ControlScreen As Canvas
    Friend WithEvents Elements As Grid
    Friend WithEvents MiniViewer As Grid
    Friend WithEvents CHCanvas As Canvas
    Friend WithEvents RectCH As Shapes.Rectangle
    Friend WithEvents miniview_border As Border
    Friend WithEvents miniview As Shapes.Rectangle
    Friend WithEvents TopBar As Grid
    Friend WithEvents PausPlayControl As Grid
    Friend WithEvents playbrush2 As System.Windows.Media.VisualBrush
    Friend WithEvents ReturnHomeControl_Copy As Grid
    Friend WithEvents HKBack1 As Shapes.Rectangle
    Friend WithEvents HomeKeyBrush1 As System.Windows.Media.VisualBrush
    Friend WithEvents homekeyback1 As Shapes.Rectangle
    Friend WithEvents HomeKeyBrush3 As System.Windows.Media.VisualBrush
    Friend WithEvents bottomcontrols As Grid
    Friend WithEvents controls As Grid
    Friend WithEvents TabControl As System.Windows.Controls.TabControl
    Friend WithEvents Settings As TabItem
    Friend WithEvents Grid_RadioButtons As Grid
    Friend WithEvents Grid_CheckBoxes As Grid
    Friend WithEvents Mechanics As TabItem
    Friend WithEvents Parameters As Grid
    Friend WithEvents TrialParameters As Canvas
    Friend WithEvents lblTask As Label
    Friend WithEvents DataBoxCanvas As Grid
    Friend WithEvents UpperBar As Grid
    Friend WithEvents lbldbsubject As Label
    Friend WithEvents LowerBar As Grid
    Friend WithEvents outerrim As System.Windows.Controls.Border
    Friend WithEvents buttongrid As System.Windows.Controls.Grid
    Friend WithEvents ExpScreen As Grid
End Class
