' Runs a WPF control page that refreshes itself from a timer. A System.Timers.Timer raises Elapsed
' on a pool thread, and each tick hands controlloop to the UI dispatcher. controlloop re-reads the
' numeric inputs, stopwatches, stimulus labels, count labels, checkboxes and radio buttons and
' copies them into display labels. Window_Loaded prepares the table columns, preview brush and
' striped background and starts the timer, and unloading stops it and saves settings. Counters
' such as slideinterval and checkcount change on every tick.
Imports System.Windows.Threading
Imports System.Windows.Input
Imports System.Windows.Media.Animation
Imports System.Diagnostics
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Shapes



Partial Public Class ViewMore
    Inherits Page

    ''' <summary>
    ''' Elapsed runs off the UI thread, so its handler only queues work on the dispatcher and never
    ''' touches controls itself.
    ''' </summary>
    Friend WithEvents controllooptimer As New Timers.Timer
    Dim sdwatch As New Stopwatch
    Dim itiwatch As New Stopwatch
    ''' <summary>
    ''' Upper bound 200 gives 201 slots, indexes 0 through 200.
    ''' </summary>
    Dim stimarray(200) As Object
    Dim dtable As New DataTable
    ''' <summary>
    ''' Trial numbering starts at 1, and each tick shows the current value in lbltrialnum.
    ''' </summary>
    Dim trial As Integer = 1
    Dim AFlag As Boolean = False, BFlag As Boolean = False, CFlag As Boolean = False, DFlag As Boolean = False, EFlag As Boolean = False, FFlag As Boolean = False, GFlag As Boolean = False, HFlag As Boolean = False, IFlag As Boolean = False, JFlag As Boolean = False, KFlag As Boolean = False, LFlag As Boolean = False, MFlag As Boolean = False, NFlag As Boolean = False, OFlag As Boolean = False, PFlag As Boolean = False, QFlag As Boolean = False, RFlag As Boolean = False, SFlag As Boolean = False, TFlag As Boolean = False
    Dim ready As Boolean = False
    Dim firsttrial As Boolean = True
    Dim slidename As String
    ''' <summary>
    ''' These start as the construction time and are overwritten in Window_Loaded and again on every
    ''' tick.
    ''' </summary>
    Dim mydate As Date = Now
    Dim mytime As Date = Now

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Stopping the timer first keeps new ticks from queuing updates once the page has left the
    ''' tree. The cursor override is reset so the arrow returns app-wide.
    ''' </summary>
    Private Sub window_unloading() Handles Me.Unloaded
        controllooptimer.Stop()
        My.Settings.Save()
        Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow
    End Sub

    Private Sub Window_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded

        ' Loaded runs again each time the page is shown, and the columns exist after the first.
        If dtable.Columns.Count = 0 Then
            dtable.Columns.Add("Tag", GetType(String))
            dtable.Columns.Add("Filename", GetType(String))
        End If
        DolData.MinColumnWidth = 40
        ' Collects the first ("Tag") column of every row in dtable as strings, in row order. With
        ' no rows the array is empty.
        StimTagArray = (From r In dtable Select r.Field(Of String)(0)).ToArray

        controllooptimer.Start()
        ' The timer is already running here, and the new 1 ms period takes effect from this point.
        controllooptimer.Interval = 1

        ' A VisualBrush paints a live copy of HumanScreen, so miniview1 mirrors whatever that
        ' element shows.
        miniview1.Fill = New VisualBrush(HumanScreen)

        lblcompid.Content = Net.Dns.GetHostName
        mydate = Now()
        mytime = Now()
        ' The "/" in the pattern is the culture's date separator, so the Replace below yields
        ' dashes only where that separator is "/". The result has the form MM-dd-yyyy@HH-mm-ss.
        datestring = Format(mydate, "MM/dd/yyyy")
        mytimestring = Format(mytime, "HH-mm-ss")
        datestring = datestring.Replace("/", "-")
        lbldbtimestring.Content = datestring & "@" & mytimestring
        lblDateTimeString.Content = datestring & "@" & mytimestring
        ' The box binds to participantlist for its choices, and its text starts as the current
        ' selectedparticipant.
        subject.DataContext = participantlist
        subject.Text = selectedparticipant

        ' Builds 2 columns by 16 rows, so 32 rectangles fill BackGrid as a striped backdrop.
        For i As Integer = 0 To 1
            For t As Integer = 0 To 15
                Dim td As New Rectangle
                td.Stroke = Brushes.Transparent
                td.StrokeThickness = 2
                ' A nonzero remainder converts to True, so rows 1, 3, 5 and so on get SkyBlue and
                ' even rows get Blue. Both use 0.1 opacity.
                If t Mod 2 Then ' Returns True for odd number
                    td.Fill = Brushes.SkyBlue
                    td.Opacity = 0.1
                Else ' Returns False for even numbers 
                    td.Fill = Brushes.Blue
                    td.Opacity = 0.1
                End If

                BackGrid.Children.Add(td)
                Grid.SetColumn(td, i)
                Grid.SetRow(td, t)
            Next
        Next

    End Sub

    Private Sub controlloop_tick(ByVal sender As Object, ByVal e As EventArgs) Handles controllooptimer.Elapsed
        ' BeginInvoke queues the call without waiting, so the timer thread returns at once and
        ' controlloop runs later on the UI thread.
        Application.Current.Dispatcher.BeginInvoke(New Action(AddressOf controlloop))
    End Sub

    ''' <summary>
    ''' Runs on the UI thread once per timer tick. It rebuilds every readout from the current
    ''' control state, so nothing here depends on the previous tick apart from the counters it
    ''' increments.
    ''' </summary>
    Private Sub controlloop()

        ' Counts ticks, not milliseconds. At a 1 ms interval it grows by one per delivered tick.
        slideinterval += 1
        ' The inputs are in seconds and are stored as milliseconds, so an NUDSD value of 2.5 gives
        ' 2500.
        sdseconds = NUDSD.Value * 1000
        itiseconds = NUDITI.Value * 1000
        lblITIwatch.Content = itiwatch.ElapsedMilliseconds
        lblSDwatch.Content = sdwatch.ElapsedMilliseconds

        lbltrialnum.Content = trial
        lbltrialsetting.Content = NUDTRIAL.Value
        lblITI.Content = NUDITI.Value * 1000
        lblITIcounter.Content = itiwatch.ElapsedMilliseconds
        lblslidedelay.Content = NUDSD.Value * 1000
        lblslidedelaycounter.Content = sdwatch.ElapsedMilliseconds

        ' Mirrors the four stimulus labels so their current content appears in the onset panel.
        lblonsetstimuli1.Content = lblstim1.Content
        lblonsetstimuli2.Content = lblstim2.Content
        lblonsetstimuli3.Content = lblstim3.Content
        lblonsetstimuli4.Content = lblstim4.Content
        mydate = Now()
        mytime = Now()
        datestring = Format(mydate, "MM/dd/yyyy")
        mytimestring = Format(mytime, "HH-mm-ss")
        datestring = datestring.Replace("/", "-")
        lblDateTimeString.Content = datestring & "@" & mytimestring
        lblSubject.Content = subject.Text

        ' Copies each letter's count label into the lblCB label that decides that letter's
        ' checkbox visibility further down.
        lblCBA.Content = lblAcount.Content
        lblCBB.Content = lblBcount.Content
        lblCBC.Content = lblCcount.Content
        lblCBD.Content = lblDcount.Content
        lblCBE.Content = lblEcount.Content
        lblCBF.Content = lblFcount.Content
        lblCBG.Content = lblGcount.Content
        lblCBH.Content = lblHcount.Content
        lblCBI.Content = lblIcount.Content
        lblCBJ.Content = lblJcount.Content
        lblCBK.Content = lblKcount.Content
        lblCBL.Content = lblLcount.Content
        lblCBM.Content = lblMcount.Content
        lblCBN.Content = lblNcount.Content
        lblCBO.Content = lblOcount.Content
        lblCBP.Content = lblPcount.Content
        lblCBQ.Content = lblQcount.Content
        lblCBR.Content = lblRcount.Content
        lblCBS.Content = lblScount.Content
        lblCBT.Content = lblTcount.Content

        ' checkcount is not reset in this method, so it rises by the number of checked boxes on
        ' every tick. With three boxes checked it gains 3 per tick.
        If cbA.IsChecked = True Then
            checkcount += 1
        End If
        If cbB.IsChecked = True Then
            checkcount += 1
        End If
        If cbC.IsChecked = True Then
            checkcount += 1
        End If
        If cbD.IsChecked = True Then
            checkcount += 1
        End If
        If cbE.IsChecked = True Then
            checkcount += 1
        End If
        If cbF.IsChecked = True Then
            checkcount += 1
        End If
        If cbG.IsChecked = True Then
            checkcount += 1
        End If
        If cbH.IsChecked = True Then
            checkcount += 1
        End If
        If cbI.IsChecked = True Then
            checkcount += 1
        End If
        If cbJ.IsChecked = True Then
            checkcount += 1
        End If
        If cbK.IsChecked = True Then
            checkcount += 1
        End If
        If cbL.IsChecked = True Then
            checkcount += 1
        End If
        If cbM.IsChecked = True Then
            checkcount += 1
        End If
        If cbN.IsChecked = True Then
            checkcount += 1
        End If
        If cbO.IsChecked = True Then
            checkcount += 1
        End If
        If cbP.IsChecked = True Then
            checkcount += 1
        End If
        If cbQ.IsChecked = True Then
            checkcount += 1
        End If
        If cbR.IsChecked = True Then
            checkcount += 1
        End If
        If cbS.IsChecked = True Then
            checkcount += 1
        End If
        If cbT.IsChecked = True Then
            checkcount += 1
        End If

        ' Content is an Object, so the comparison is late-bound. A checkbox becomes visible once
        ' its letter's count reaches 2. Hidden keeps the box's layout space, so the other controls
        ' do not shift.
        If lblCBA.Content >= 2 Then
            cbA.Visibility = Windows.Visibility.Visible
        Else
            cbA.Visibility = Windows.Visibility.Hidden
        End If
        If lblCBB.Content >= 2 Then
            cbB.Visibility = Windows.Visibility.Visible
        Else
            cbB.Visibility = Windows.Visibility.Hidden
        End If
        If lblCBC.Content >= 2 Then
            cbC.Visibility = Windows.Visibility.Visible
        Else
            cbC.Visibility = Windows.Visibility.Hidden
        End If
        If lblCBD.Content >= 2 Then
            cbD.Visibility = Windows.Visibility.Visible
        Else
            cbD.Visibility = Windows.Visibility.Hidden
        End If
        If lblCBE.Content >= 2 Then
            cbE.Visibility = Windows.Visibility.Visible
        Else
            cbE.Visibility = Windows.Visibility.Hidden
        End If
        If lblCBF.Content >= 2 Then
            cbF.Visibility = Windows.Visibility.Visible
        Else
            cbF.Visibility = Windows.Visibility.Hidden
        End If
        If lblCBG.Content >= 2 Then
            cbG.Visibility = Windows.Visibility.Visible
        Else
            cbG.Visibility = Windows.Visibility.Hidden
        End If
        If lblCBH.Content >= 2 Then
            cbH.Visibility = Windows.Visibility.Visible
        Else
            cbH.Visibility = Windows.Visibility.Hidden
        End If
        If lblCBI.Content >= 2 Then
            cbI.Visibility = Windows.Visibility.Visible
        Else
            cbI.Visibility = Windows.Visibility.Hidden
        End If
        If lblCBJ.Content >= 2 Then
            cbJ.Visibility = Windows.Visibility.Visible
        Else
            cbJ.Visibility = Windows.Visibility.Hidden
        End If
        If lblCBK.Content >= 2 Then
            cbK.Visibility = Windows.Visibility.Visible
        Else
            cbK.Visibility = Windows.Visibility.Hidden
        End If
        If lblCBL.Content >= 2 Then
            cbL.Visibility = Windows.Visibility.Visible
        Else
            cbL.Visibility = Windows.Visibility.Hidden
        End If
        If lblCBM.Content >= 2 Then
            cbM.Visibility = Windows.Visibility.Visible
        Else
            cbM.Visibility = Windows.Visibility.Hidden
        End If
        If lblCBN.Content >= 2 Then
            cbN.Visibility = Windows.Visibility.Visible
        Else
            cbN.Visibility = Windows.Visibility.Hidden
        End If
        If lblCBO.Content >= 2 Then
            cbO.Visibility = Windows.Visibility.Visible
        Else
            cbO.Visibility = Windows.Visibility.Hidden
        End If
        If lblCBP.Content >= 2 Then
            cbP.Visibility = Windows.Visibility.Visible
        Else
            cbP.Visibility = Windows.Visibility.Hidden
        End If
        If lblCBQ.Content >= 2 Then
            cbQ.Visibility = Windows.Visibility.Visible
        Else
            cbQ.Visibility = Windows.Visibility.Hidden
        End If
        If lblCBR.Content >= 2 Then
            cbR.Visibility = Windows.Visibility.Visible
        Else
            cbR.Visibility = Windows.Visibility.Hidden
        End If
        If lblCBS.Content >= 2 Then
            cbS.Visibility = Windows.Visibility.Visible
        Else
            cbS.Visibility = Windows.Visibility.Hidden
        End If
        ' The same rule applies to every letter A through T, each reading the lblCB label filled
        ' from its count label this tick.
        If lblCBT.Content >= 2 Then
            cbT.Visibility = Windows.Visibility.Visible
        Else
            cbT.Visibility = Windows.Visibility.Hidden
        End If

        ' Each checked button writes its number in turn, so if several were checked the highest
        ' would win. If none is checked, lblslidetotal keeps its previous content.
        If Rb1.IsChecked = True Then
            lblslidetotal.Content = "1"
        End If
        If Rb2.IsChecked = True Then
            lblslidetotal.Content = "2"
        End If
        If Rb3.IsChecked = True Then
            lblslidetotal.Content = "3"
        End If
        If Rb4.IsChecked = True Then
            lblslidetotal.Content = "4"
        End If
        If Rb5.IsChecked = True Then
            lblslidetotal.Content = "5"
        End If
        If Rb6.IsChecked = True Then
            lblslidetotal.Content = "6"
        End If
        If Rb7.IsChecked = True Then
            lblslidetotal.Content = "7"
        End If
        If Rb8.IsChecked = True Then
            lblslidetotal.Content = "8"
        End If



    End Sub

End Class
