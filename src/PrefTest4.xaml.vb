Imports System
Imports System.Data
Imports System.Collections.Generic
Imports System.IO.Ports
Imports System.Threading
Imports System.Threading.Thread
Imports System.Windows.Media.Animation
Imports System.Timers.Timer
Imports System.ComponentModel.BackgroundWorker
Imports Phidget22
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Shapes
Imports System.Windows.Threading
Imports System.Random
Imports System.Media
Imports ApeTouch.Home.HomePage
Imports Microsoft
Imports System.Windows.Resources
Imports System.Diagnostics
Imports System.Math
Imports System.Windows.Controls.Primitives
Imports MahApps.Metro.Controls

Partial Public Class PrefTest4
    Inherits System.Windows.Controls.Page
    Dim AorM As String 'Variable to determine whether user wants to run a manual session or run full session at once
    Dim Mtrials As Integer 'number of trials to run in manual mode before going to next phase
    ''' <summary>
    ''' The grid cell codes each layout of cb_Placement draws from: 11 + row * 5 + column over the
    ''' 3 x 5 grid g. Any cell, square, diamond, rectangle corners, 3 and 2 in a row or column.
    ''' </summary>
    Dim POSshuffle As String() = {"11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25"}
    Dim POSshuffle1 As String() = {"12", "14", "22", "24"}
    Dim POSshuffle2 As String() = {"13", "17", "19", "23"}
    Dim POSshuffle3 As String() = {"11", "15", "21", "25"}
    Dim POSshuffle4 As String() = {"17", "18", "19"}
    Dim POSshuffle5 As String() = {"13", "18", "23"}
    Dim POSshuffle6 As String() = {"17", "19"}
    Dim POSshuffle7 As String() = {"13", "23"}
    Dim rtnlocsquare As String
    Dim rtnlocdiamond As String
    Dim rtnlocrectangle As String
    Dim rtnloc3inrow As String
    Dim rtnloc3incol As String
    Dim rtnloc2inrow As String
    Dim rtnloc2incol As String
    Dim LRRandom As Integer
    Dim RectState As Integer
    Dim correctnum As Integer
    ''' <summary>
    ''' With no As clause this is Object, and it only compiles with Option Strict Off. It starts as
    ''' Nothing, not 0, and arithmetic on it is late-bound.
    ''' </summary>
    Dim FR1counter
    Dim SetLV As Boolean
    Dim seqactive As Boolean
    Dim xy As Integer
    ''' <summary>
    ''' In VB.NET the As Integer applies to every name in the list, so all four are Integer and
    ''' start at 0.
    ''' </summary>
    Dim turn, blackout, trial, bezel As Integer
    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread, not the WPF UI thread, unless
    ''' SynchronizingObject is set. Handlers that touch this page's controls must go through the
    ''' Dispatcher. AutoReset defaults to True, so Elapsed repeats every Interval, and a handler
    ''' that runs longer than Interval can overlap the next call.
    ''' </summary>
    Public WithEvents timer1 As New System.Timers.Timer
    Dim tick As Integer
    Dim ITIFlag As Boolean
    ''' <summary>
    ''' Stopwatch timing does not change when the system clock is adjusted, so it suits inter-trial
    ''' and response timing. The three are created with the page.
    ''' </summary>
    Dim ITIWatch As New Stopwatch
    Dim CRITIticks As Integer
    Dim ResponseWatch As New Stopwatch
    Dim Pausewatch As New Stopwatch
    ''' <summary>
    ''' Double, so fractional values from Stopwatch elapsed time are kept rather than truncated.
    ''' </summary>
    Dim RT As Double
    ''' <summary>
    ''' DateTime is a value type, so these start at DateTime.MinValue rather than Nothing. A string
    ''' formatted from them before assignment shows that minimum value instead of failing.
    ''' </summary>
    Dim mydate As DateTime
    Dim datestring As String
    Dim mytime As DateTime
    Dim mytimestring As String
    ''' <summary>
    ''' Booleans start False, so each flag reads as cleared until something sets it.
    ''' </summary>
    Dim forcecorrectflag As Boolean
    Dim correctflag As Boolean
    Dim checksave As Boolean
    ''' <summary>
    ''' All three are Integer and start at 0, so a zero ITI, timeout or delay is indistinguishable
    ''' from a setting never read.
    ''' </summary>
    Dim ITI, Timeout, delay As Integer
    Dim stimcount, stimcount1 As Integer
    ''' <summary>
    ''' Elements of Object arrays hold boxed values. Reading a number or string back out needs a
    ''' conversion, which is late-bound when Option Strict is Off.
    ''' </summary>
    Dim stimarray(600) As Object
    Dim stimarray1() As Object
    Dim StimTagArray() As Object
    ''' <summary>
    ''' Created with the page; Window_Loaded adds their columns.
    ''' </summary>
    Dim dtable As New DataTable
    Dim seqtable As New DataTable
    Dim data_array As String()
    ''' <summary>
    ''' Nothing until a new List is assigned. Add on the field before that throws.
    ''' </summary>
    Dim buffer As List(Of String)
    Dim AB1shuffle As String()
    Dim arrayshuffle1 As String()
    ''' <summary>
    ''' All eight are String and start as Nothing, not as an empty string.
    ''' </summary>
    Dim rtn, rtn1, rtn2, rtn3, rtn4, rtn5, rtn6, rtn7 As String
    Dim stimtouchcount As Integer


End Class
