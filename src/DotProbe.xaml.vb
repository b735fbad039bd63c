Imports System.Data
Imports Microsoft.VisualBasic.FileIO
Imports System.Windows.Input

Partial Public Class DotProbe
    Inherits System.Windows.Controls.Page

    Dim AorM As String
    Dim Mtrials As Integer
    Dim POSshuffle() As String = {"L", "R"}
    Dim POSshuffle1() As String = {"L", "R"}
    Dim LRRandom As Integer
    Dim RectState As Integer ' rectangle controls the Dolphin's touch
    Dim correctnum As Integer
    ''' <summary>
    ''' Typed As Object, so any member or arithmetic use of this field is late-bound and type
    ''' mismatches appear only at run time.
    ''' </summary>
    Dim FR1counter As Object
    Dim SetLV As Boolean
    Dim seqactive As Boolean
    Dim xy As Integer
    Dim turn As Integer 'keeps track of touch responses within a trial
    ''' <summary>
    ''' Starts at 0, the Integer default, so the flag=0 case applies from the moment the page is
    ''' created until code sets it.
    ''' </summary>
    Dim blackout As Integer 'variable that keeps screen from accepting touches while flag =0
    Dim trial As Integer 'keeps track of if the current Pos reset or not
    ''' <summary>
    ''' Starts at 0, the Integer default, so the off state holds until code sets it.
    ''' </summary>
    Dim bezel As Integer 'keeps track if LR backlight is on or off (1 is on, 0 is off)
    ''' <summary>
    ''' Elapsed fires on a thread-pool thread, because WPF elements offer no SynchronizingObject.
    ''' Any handler that touches controls on this page must go through the Dispatcher, or WPF throws
    ''' InvalidOperationException.
    ''' </summary>
    Friend WithEvents timer1 As New Timers.Timer
    ''' <summary>
    ''' Integer counter: going past 2,147,483,647 raises OverflowException under VB's default
    ''' overflow checking.
    ''' </summary>
    Dim tick As Integer
    Dim durationWatch As New Stopwatch ' keeps track of stimulus emission duration; records duration reached before touch
    Dim TimeoutWatch As New Stopwatch
    Dim CRtimeoutticks As Integer
    Dim DelayWatch As New Stopwatch
    Dim CRdelayticks As Integer
    Dim ITIWatch As New Stopwatch
    Dim CRITIticks As Integer
    Dim ResponseWatch As New Stopwatch
    Dim Pausewatch As New Stopwatch
    Dim RT As Double
    ''' <summary>
    ''' Date is a value type, so these default to the minimum Date and are never Nothing. An unset
    ''' value cannot be found with a Nothing check.
    ''' </summary>
    Dim mydate As Date
    Dim datestring As String
    Dim mytime As Date
    Dim mytimestring As String
    ''' <summary>
    ''' Boolean fields start False until code sets them.
    ''' </summary>
    Dim forcecorrectflag As Boolean
    Dim correctflag As Boolean
    Dim checksave As Boolean
    Dim ITI As Integer
    Dim Timeout As Integer
    Dim delay As Integer
    Dim stimcount As Integer
    Dim stimcount1 As Integer
    Dim stimarray() As Object = New Object(600) {}
    Dim stimarray1() As Object
    Dim dtable As New DataTable
    Dim dtable1 As New DataTable
    Dim seqtable As New DataTable
    Dim data_array As String()
    Dim buffer As New List(Of String)
    Dim AB1shuffle() As String
    Dim arrayshuffle1() As String
    Dim rtn As String
    Dim rtn1 As String
    Dim rtn2 As String
    Dim tdata(600, 21) As Object
End Class
