Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Drawing
Imports System.Linq
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Media
Imports System.Windows.Shapes
Imports System.Windows.Threading
Imports System.Windows.Documents.FixedDocument
Imports System.Windows.Annotations
Imports System.Windows.Markup
Imports System.Threading
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports Phidget22
Imports Phidget22.Events
Imports System.Diagnostics
Imports System.Xml.Serialization
Imports Microsoft.Expression.Controls
Imports System.Text.RegularExpressions
Imports System.Windows.Media.Animation
Imports Microsoft.Expression.Shapes
Imports Microsoft.VisualBasic
Imports System.Random

Partial Public Class MTS2
    Inherits System.Windows.Controls.Page

    'Unique Variables for MTS
    Dim AorM As String
    Dim Mtrials As Integer

    ''' <summary>
    ''' The four sample places (RectFR1-4) and the two sides, shuffled for every trial.
    ''' </summary>
    Dim POSshuffle() As String = {"1", "2", "3", "4"}
    Dim POSshuffle1() As String = {"0", "1"}
    Dim LRRandom As Integer
    Dim RectState As Integer 'checking the incorrect correct
    Dim correctnum As Integer 'keeping track of trials (both correct and incorrect)
    ''' <summary>
    ''' No type is given, so this field is an Object; arithmetic and comparisons on it are resolved
    ''' at run time rather than checked when compiled.
    ''' </summary>
    Dim FR1counter 'keeping track of trials (stimulus presentations)
    Dim SetLV As Boolean
    Dim seqactive As Boolean
    Dim xy As Integer
    Dim turn As Integer
    Dim blackout As Integer
    Dim trial As Integer
    Dim bezel As Integer

    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread, not the WPF UI thread, so any
    ''' handler that touches the controls declared below has to go through the Dispatcher. Because
    ''' the field is WithEvents, assigning a new Timer moves Handles-bound handlers to it and
    ''' unhooks the old one, but it does not stop or dispose the previous timer.
    ''' </summary>
    Dim WithEvents timer1 As New Timers.Timer
    Dim tick As Integer
    ''' <summary>
    ''' Each ...ticks counter sits beside the timer of the same name. Fields start at 0 and keep
    ''' their value between runs on the same page instance unless cleared.
    ''' </summary>
    Dim WithEvents feedingtimer As Timers.Timer
    Dim feedticks As Integer
    Dim WithEvents timeouttimer As Timers.Timer
    Dim timeoutticks As Integer
    Dim WithEvents ITItimer As Timers.Timer
    Dim ITIticks As Integer
    Dim WithEvents delaytimer As Timers.Timer
    Dim delayticks As Integer
    Dim WithEvents buzztimer As Timers.Timer
    Dim buzzticks As Integer

    ''' <summary>
    ''' Stopwatch fields are made with the page.
    ''' </summary>
    Dim TimeoutWatch As New Stopwatch
    Dim CRtimeoutticks As Integer
    Dim DelayWatch As Stopwatch
    Dim CRdelayticks As Integer
    Dim ITIWatch As New Stopwatch
    Dim CRITIticks As Integer
    Dim ResponseWatch As New Stopwatch
    Dim Pausewatch As New Stopwatch
    Dim RT As Double

    Dim mydate As DateTime 'Setting up date variables to use as output
    Dim datestring As String
    Dim TimeString As String
    Dim mytime As DateTime
    Dim mytimestring As String

    Dim forcecorrectflag As Boolean
    Dim correctflag As Boolean
    Dim checksave As Boolean
    ''' <summary>
    ''' If any of these is used as a Timer.Interval in milliseconds, a value of 0 or less makes the
    ''' Interval setter throw ArgumentException.
    ''' </summary>
    Dim ITI As Integer
    Dim Timeout As Integer
    Dim delay As Integer

    Dim stimcount As Integer
    Dim stimcount1 As Integer
    Dim stimarray(600) As Object 'Array keeping wave data from dialog
    Dim stimarray1() As Object 'Array keeping match stimulus
    Dim StimTagArray() As Object 'Array keeping tags
    ''' <summary>
    ''' Made with the page; Loaded adds its columns.
    ''' </summary>
    Dim dtable As New DataTable

    Dim seqtable As New DataTable 'Datatable of sequence
    Dim data_array As String() 'trial sequence

    ''' <summary>
    ''' Nothing until created with New; Add or Count on it before then throws.
    ''' </summary>
    Dim buffer As List(Of String) 'Variable buffer
    Dim AB1shuffle As String()

    Dim arrayshuffle1 As String()

    'Dashboard parameters
    Dim rtn As String
    Dim rtn1 As String
    Dim rtn2 As String

    ''' <summary>
    ''' Two-dimensional array, one row a trial and columns 0 to 26; ReDim Preserve can only change
    ''' the last dimension, so the first bound must be right when it is first sized.
    ''' </summary>
    Dim tdata(600, 26) As Object

End Class
