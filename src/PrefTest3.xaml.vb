' Holds the fields of a WPF page: three timers declared WithEvents so Handles clauses can bind
' their events, three stopwatches, date and time values with string forms, touch flags, and five
' matching sets of two string arrays, a count and a string.
Imports System.IO.Ports
Imports System.Timers
Imports System.Diagnostics
Imports System.Threading
Imports System.Math


Partial Public Class PrefTest3
    Inherits System.Windows.Controls.Page

    Dim xy As Integer
    Dim turn As Integer
    Dim blackout As Integer
    Dim trial As Integer
    Dim bezel As Integer
    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread unless SynchronizingObject is
    ''' set, so handlers that touch page elements must go through the Dispatcher.
    ''' </summary>
    Friend WithEvents controlscreengo As System.Timers.Timer
    Dim controlopacity As Integer
    Friend WithEvents timer1 As System.Timers.Timer
    Dim tick As Integer
    Friend WithEvents feedingtimer As System.Timers.Timer
    Dim feedticks As Integer
    ''' <summary>
    ''' These are declared without New, so they stay Nothing until assigned.
    ''' </summary>
    Dim ResponseWatch As Stopwatch
    Dim ResponseWatch2 As Stopwatch
    Dim Pausewatch As Stopwatch
    Dim RT As Double
    Dim mydate As Date
    Dim datestring As String
    Dim mytime As DateTime
    Dim mytimestring As String
    Dim dot1touch As Boolean
    Dim dot2touch As Boolean
    Dim forcecorrectflag As Boolean
    Dim AB1shuffle As String()
    Dim arrayshuffle1 As String()
    Dim count1 As Integer
    Dim rtn1 As String
    Dim AB2shuffle As String()
    Dim arrayshuffle2 As String()
    Dim count2 As Integer
    Dim rtn2 As String
    Dim AB3shuffle As String()
    Dim arrayshuffle3 As String()
    Dim count3 As Integer
    Dim rtn3 As String
    Dim AB4shuffle As String()
    Dim arrayshuffle4 As String()
    Dim count4 As Integer
    Dim rtn4 As String
    Dim AB5shuffle As String()
    Dim arrayshuffle5 As String()
    Dim count5 As Integer
    Dim rtn5 As String
    Dim stateindex As String
    Dim repeatcount As Integer
    Dim ITI As Integer


End Class
