' Runs a borderless WPF session display. A 100 ms timer repaints a board of up to six queue slots,
' showing each slot's header, trial count and elapsed time, highlighting the current slot and
' adding totals. When its toggle is on, it also shows an end-screen image for the selected
' participant. The board reads shared state (My.Settings, CurrentQuePosition, SessionMode,
' ClearBB, and the gflag and T1flag..T6flag entries in Application.Current.Properties), writes the
' Que1Trials..Que6Trials counts back, and starts, stops or resets its stopwatches to match the
' flags. A separate 50 ms poll answers reward and buzz requests by playing sounds. Every
' System.Timers.Timer here raises Elapsed on a pool thread, so each handler hands its work to the
' Dispatcher before any control is touched.
Imports System.Windows
Imports System.Windows.Interop
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Windows.Threading
Imports Microsoft.Win32
Imports System.Timers
Imports System.Runtime.CompilerServices
Imports System.Runtime.ExceptionServices
Imports System.Data.SqlClient
Public Class MainWindow
    Inherits Window

    Private tick1 As Integer
    ''' <summary>
    ''' Master refresh timer: window_loading gives it a 100 ms interval and starts it, and each
    ''' Elapsed queues one grandtimerstuff pass on the UI thread.
    ''' </summary>
    Friend WithEvents grandtimer As New System.Timers.Timer
    Private grandtick As Integer
    ''' <summary>
    ''' Counts refresh passes; while it is below 40 the feeder label reads "Loading...", which is
    ''' roughly the first four seconds at 100 ms a pass.
    ''' </summary>
    Private tick As Integer
    ''' <summary>
    ''' Total-time stopwatch: it runs while gflag is True and a slot is current, and it is reset
    ''' each time the queue position returns to 0.
    ''' </summary>
    Private TotalTime As New Stopwatch
    ''' <summary>
    ''' Stopwatches for slots 1 to 6. Each is started or stopped from its T1flag..T6flag entry only
    ''' during passes where its slot is current, and all six are reset together at position 0.
    ''' </summary>
    Private T1Time As New Stopwatch
    Private T2Time As New Stopwatch
    Private T3Time As New Stopwatch
    Private T4Time As New Stopwatch
    Private T5Time As New Stopwatch
    Private T6Time As New Stopwatch
    ''' <summary>
    ''' Request poll timer, given a 50 ms interval in window_loading; each Elapsed runs pelletpoll
    ''' on the UI thread.
    ''' </summary>
    Friend WithEvents pellettimer As New System.Timers.Timer
    Private pellettick As Integer
    Private pelletwatch As New Stopwatch
    Private activeflag As Boolean = False
    ''' <summary>
    ''' Started by buzz with a 1 ms interval; buzzgo counts its ticks in buzztick and stops it once
    ''' the count reaches 30.
    ''' </summary>
    Friend WithEvents buzztimer As New System.Timers.Timer
    Private buzztick As Integer
    ''' <summary>
    ''' Started by BlueON; Bluego counts its ticks in bluetick and stops it after more than 10
    ''' ticks, but only while the BlueLight setting is not True.
    ''' </summary>
    Friend WithEvents bluetimer As New System.Timers.Timer
    Private bluetick As Integer
    Private dpTimer As DispatcherTimer
    ''' <summary>
    ''' Runs on the Initialized event, which fires before the window is shown. Here the request
    ''' flags are cleared, the window is placed and sized, both timers are started, and the
    ''' thumbnail is bound to the end screen. Both timers start only here, so no board refresh or
    ''' request poll happens before initialization.
    ''' </summary>
    Public Sub window_loading() Handles Me.Initialized
        ' Both request flags are cleared before pellettimer starts. Otherwise a True value kept in
        ' the settings would make the first poll play a reward or buzz at startup.
        My.Settings.Pelletgo = False
        My.Settings.buzzgo = False
        buzztick = 0
        ' The key is opened writable (the True argument). If it exists, its default value is set
        ' to an empty string, which leaves Explorer's Navigating event with no sound file for the
        ' current scheme. If the key is absent, OpenSubKey returns Nothing and nothing is written.
        Dim key As RegistryKey =
                Registry.CurrentUser.OpenSubKey(
                    "AppEvents\Schemes\Apps\Explorer\Navigating\.Current", True)
        If key IsNot Nothing Then
            key.SetValue(Nothing, "", RegistryValueKind.ExpandString)
        End If
        ' The window covers an area twice the primary screen's width and one screen high, starting
        ' at the top-left corner, so it reaches past the right edge of the primary screen.
        win1.Width = SystemParameters.PrimaryScreenWidth * 2
        win1.Height = SystemParameters.PrimaryScreenHeight
        win1.Left = 0.0
        win1.Top = 0.0
        ' With no border and NoResize, the user cannot move or resize the window away from the
        ' placement set above.
        win1.WindowStyle = WindowStyle.None
        win1.ResizeMode = ResizeMode.NoResize

        ' Ten refreshes a second. The 40-pass loading threshold in grandtimerstuff is counted in
        ' passes, so changing this interval changes how long "Loading..." stays up.
        grandtimer.Interval = 100
        grandtimer.Start()
        ' Tasks ask for a reward or a buzz by setting Pelletgo or buzzgo; this poll answers them.
        pellettimer.Interval = 50
        pellettimer.Start()
        ' A VisualBrush paints a live copy of EndScreenRect. The thumbnail therefore follows every
        ' Fill and Visibility change grandtimerstuff makes to the end screen, with no code of its
        ' own.
        EndScreenThumb.Fill = New VisualBrush(EndScreenRect)
    End Sub
    ''' <summary>
    ''' Raised on a thread-pool thread, where WPF controls may not be touched. BeginInvoke queues
    ''' the pass to the UI thread without waiting, so if the UI thread is busy, several passes can
    ''' pile up and then run back to back.
    ''' </summary>
    Private Sub timer1_tick(sender As Object, e As System.EventArgs) Handles grandtimer.Elapsed
        Dispatcher.BeginInvoke(New Action(AddressOf grandtimerstuff))
    End Sub

    ''' <summary>
    ''' One full repaint of the board from shared state. Its steps run in a set order, and later
    ''' steps overwrite earlier ones. Headers come first, then the ClearBB wipe, then the highlight
    ''' and trial for the current slot, then totals read back from the labels, then the Open-mode
    ''' wipe, then the times, then the end screen. Because of this order, whatever a later block
    ''' clears stays cleared for this pass, even if an earlier block filled it.
    ''' </summary>
    Private Sub grandtimerstuff()
        tick += 1
        ' Only writes the label while the count is below 40; after that, this pass leaves the
        ' label untouched.
        If tick < 40 Then
            lblFeederConnection.Content = "Loading..."
        End If
        ' The participant list is reassigned as the combo box's DataContext on every pass, so the
        ' box picks up whatever list participantlist refers to at that moment.
        cbsubj.DataContext = participantlist
        lbl22.Content = My.Settings.MTS1_Timeout
        ' Fills a header for each of the first N slots, where N is GQueCount; for example, N = 3
        ' writes "1. ", "2. " and "3. " followed by QueName1..3. Slots above N keep their previous
        ' header text. A count of 0 blanks all six, and any count outside 0 to 6 leaves every
        ' header as it was.
        Select Case My.Settings.GQueCount
            Case 1
                lblBBT1Header.Content = "1. " & My.Settings.QueName1
            Case 2
                lblBBT1Header.Content = "1. " & My.Settings.QueName1
                lblBBT2Header.Content = "2. " & My.Settings.QueName2
            Case 3
                lblBBT1Header.Content = "1. " & My.Settings.QueName1
                lblBBT2Header.Content = "2. " & My.Settings.QueName2
                lblBBT3Header.Content = "3. " & My.Settings.QueName3
            Case 4
                lblBBT1Header.Content = "1. " & My.Settings.QueName1
                lblBBT2Header.Content = "2. " & My.Settings.QueName2
                lblBBT3Header.Content = "3. " & My.Settings.QueName3
                lblBBT4Header.Content = "4. " & My.Settings.QueName4
            Case 5
                lblBBT1Header.Content = "1. " & My.Settings.QueName1
                lblBBT2Header.Content = "2. " & My.Settings.QueName2
                lblBBT3Header.Content = "3. " & My.Settings.QueName3
                lblBBT4Header.Content = "4. " & My.Settings.QueName4
                lblBBT5Header.Content = "5. " & My.Settings.QueName5
            Case 6
                lblBBT1Header.Content = "1. " & My.Settings.QueName1
                lblBBT2Header.Content = "2. " & My.Settings.QueName2
                lblBBT3Header.Content = "3. " & My.Settings.QueName3
                lblBBT4Header.Content = "4. " & My.Settings.QueName4
                lblBBT5Header.Content = "5. " & My.Settings.QueName5
                lblBBT6Header.Content = "6. " & My.Settings.QueName6
            Case 0
                lblBBT1Header.Content = ""
                lblBBT2Header.Content = ""
                lblBBT3Header.Content = ""
                lblBBT4Header.Content = ""
                lblBBT5Header.Content = ""
                lblBBT6Header.Content = ""
        End Select
        lblQueueCount.Content = My.Settings.GQueCount
        lblG7.Content = My.Settings.GQueCount
        lblCQP.Content = CurrentQuePosition
        lblCQT.Content = CurrentQueTask
        lblCQTC.Content = CurrentQueTrialNum
        lblBBSessionMode.Content = SessionMode
        lblBBSubject.Content = selectedparticipant
        ' Azure with alpha set to 90 out of 255, so the highlight border on the current slot is
        ' translucent.
        Dim pinkish As System.Windows.Media.Color
        pinkish = System.Windows.Media.Colors.Azure
        pinkish.A = 90
        ' When ClearBB is True, all borders, times, headers and trials are wiped. Blocks further
        ' down can refill some of them in the same pass, for example the current slot's trial
        ' count and border.
        If ClearBB = True Then
            B1.BorderBrush = System.Windows.Media.Brushes.Transparent
            B2.BorderBrush = System.Windows.Media.Brushes.Transparent
            B3.BorderBrush = System.Windows.Media.Brushes.Transparent
            B4.BorderBrush = System.Windows.Media.Brushes.Transparent
            B5.BorderBrush = System.Windows.Media.Brushes.Transparent
            B6.BorderBrush = System.Windows.Media.Brushes.Transparent
            lblBBT1Time.Content = ""
            lblBBT2Time.Content = ""
            lblBBT3Time.Content = ""
            lblBBT4Time.Content = ""
            lblBBT5Time.Content = ""
            lblBBT6Time.Content = ""
            lblBBTTTime.Content = ""
            lblBBT1Header.Content = ""
            lblBBT2Header.Content = ""
            lblBBT3Header.Content = ""
            lblBBT4Header.Content = ""
            lblBBT5Header.Content = ""
            lblBBT6Header.Content = ""
            lblBBT1Trial.Content = ""
            lblBBT2Trial.Content = ""
            lblBBT3Trial.Content = ""
            lblBBT4Trial.Content = ""
            lblBBT5Trial.Content = ""
            lblBBT6Trial.Content = ""
            lblBBTTTrial.Content = ""
        End If

        ' Highlights only the current slot's border and writes QueCurrentTrial into that slot's
        ' trial label. Labels of other slots keep their previous trial text. Positions 0 and 8
        ' clear the borders (8 also clears the trials), and any other value, such as 7, leaves the
        ' borders as they were.
        Select Case CurrentQuePosition
            Case 0
                B1.BorderBrush = System.Windows.Media.Brushes.Transparent
                B2.BorderBrush = System.Windows.Media.Brushes.Transparent
                B3.BorderBrush = System.Windows.Media.Brushes.Transparent
                B4.BorderBrush = System.Windows.Media.Brushes.Transparent
                B5.BorderBrush = System.Windows.Media.Brushes.Transparent
                B6.BorderBrush = System.Windows.Media.Brushes.Transparent
            Case 1
                lblBBT1Trial.Content = QueCurrentTrial
                B1.BorderBrush = New SolidColorBrush(pinkish)
                B2.BorderBrush = System.Windows.Media.Brushes.Transparent
                B3.BorderBrush = System.Windows.Media.Brushes.Transparent
                B4.BorderBrush = System.Windows.Media.Brushes.Transparent
                B5.BorderBrush = System.Windows.Media.Brushes.Transparent
                B6.BorderBrush = System.Windows.Media.Brushes.Transparent
            Case 2
                lblBBT2Trial.Content = QueCurrentTrial
                B2.BorderBrush = New SolidColorBrush(pinkish)
                B1.BorderBrush = System.Windows.Media.Brushes.Transparent
                B3.BorderBrush = System.Windows.Media.Brushes.Transparent
                B4.BorderBrush = System.Windows.Media.Brushes.Transparent
                B5.BorderBrush = System.Windows.Media.Brushes.Transparent
                B6.BorderBrush = System.Windows.Media.Brushes.Transparent
            Case 3
                lblBBT3Trial.Content = QueCurrentTrial
                B3.BorderBrush = New SolidColorBrush(pinkish)
                B1.BorderBrush = System.Windows.Media.Brushes.Transparent
                B2.BorderBrush = System.Windows.Media.Brushes.Transparent
                B4.BorderBrush = System.Windows.Media.Brushes.Transparent
                B5.BorderBrush = System.Windows.Media.Brushes.Transparent
                B6.BorderBrush = System.Windows.Media.Brushes.Transparent
            Case 4
                lblBBT4Trial.Content = QueCurrentTrial
                B4.BorderBrush = New SolidColorBrush(pinkish)
                B1.BorderBrush = System.Windows.Media.Brushes.Transparent
                B2.BorderBrush = System.Windows.Media.Brushes.Transparent
                B3.BorderBrush = System.Windows.Media.Brushes.Transparent
                B5.BorderBrush = System.Windows.Media.Brushes.Transparent
                B6.BorderBrush = System.Windows.Media.Brushes.Transparent
            Case 5
                lblBBT5Trial.Content = QueCurrentTrial
                B5.BorderBrush = New SolidColorBrush(pinkish)
                B1.BorderBrush = System.Windows.Media.Brushes.Transparent
                B2.BorderBrush = System.Windows.Media.Brushes.Transparent
                B3.BorderBrush = System.Windows.Media.Brushes.Transparent
                B4.BorderBrush = System.Windows.Media.Brushes.Transparent
                B6.BorderBrush = System.Windows.Media.Brushes.Transparent
            Case 6
                lblBBT6Trial.Content = QueCurrentTrial
                B6.BorderBrush = New SolidColorBrush(pinkish)
                B1.BorderBrush = System.Windows.Media.Brushes.Transparent
                B2.BorderBrush = System.Windows.Media.Brushes.Transparent
                B3.BorderBrush = System.Windows.Media.Brushes.Transparent
                B4.BorderBrush = System.Windows.Media.Brushes.Transparent
                B5.BorderBrush = System.Windows.Media.Brushes.Transparent
            Case 8
                lblBBT1Trial.Content = ""
                lblBBT2Trial.Content = ""
                lblBBT3Trial.Content = ""
                lblBBT4Trial.Content = ""
                lblBBT5Trial.Content = ""
                lblBBT6Trial.Content = ""
                B1.BorderBrush = System.Windows.Media.Brushes.Transparent
                B2.BorderBrush = System.Windows.Media.Brushes.Transparent
                B3.BorderBrush = System.Windows.Media.Brushes.Transparent
                B4.BorderBrush = System.Windows.Media.Brushes.Transparent
                B5.BorderBrush = System.Windows.Media.Brushes.Transparent
                B6.BorderBrush = System.Windows.Media.Brushes.Transparent
        End Select


        ' Each slot's trial count is read back from its label; Int truncates any fraction, and an
        ' empty label counts as 0. The labels are read at this point in the pass, before the
        ' Open-mode wipe below, so they hold what the header and position blocks above left in
        ' them.
        If lblBBT1Trial.Content <> "" Then
            Que1Trials = Int(lblBBT1Trial.Content)
        Else
            Que1Trials = 0
        End If
        If lblBBT2Trial.Content <> "" Then
            Que2Trials = Int(lblBBT2Trial.Content)
        Else
            Que2Trials = 0
        End If
        If lblBBT3Trial.Content <> "" Then
            Que3Trials = Int(lblBBT3Trial.Content)
        Else
            Que3Trials = 0
        End If
        If lblBBT4Trial.Content <> "" Then
            Que4Trials = Int(lblBBT4Trial.Content)
        Else
            Que4Trials = 0
        End If
        If lblBBT5Trial.Content <> "" Then
            Que5Trials = Int(lblBBT5Trial.Content)
        Else
            Que5Trials = 0
        End If
        If lblBBT6Trial.Content <> "" Then
            Que6Trials = Int(lblBBT6Trial.Content)
        Else
            Que6Trials = 0
        End If
        ' Sums the six slot counts. For example, labels showing 12, 5 and four empty slots give Qt
        ' = 17, so the totals cell shows 17 and the header reads "Totals". When Qt is 0, only the
        ' header is blanked and the totals cell keeps its last text.
        Dim Qt As Integer = Que1Trials + Que2Trials + Que3Trials + Que4Trials + Que5Trials + Que6Trials
        If Qt <> 0 Then lblBBTTTrial.Content = Qt
        If Qt <> 0 Then lblBBTTHeader.Content = "Totals"
        If Qt = 0 Then
            lblBBTTHeader.Content = ""
        End If

        ' Open mode blanks every border, time, header and trial label after the blocks above have
        ' run, so in this mode the board appears empty apart from the totals header.
        If SessionMode = "Open" Then
            B1.BorderBrush = System.Windows.Media.Brushes.Transparent
            B2.BorderBrush = System.Windows.Media.Brushes.Transparent
            B3.BorderBrush = System.Windows.Media.Brushes.Transparent
            B4.BorderBrush = System.Windows.Media.Brushes.Transparent
            B5.BorderBrush = System.Windows.Media.Brushes.Transparent
            B6.BorderBrush = System.Windows.Media.Brushes.Transparent

            lblBBT1Time.Content = ""
            lblBBT2Time.Content = ""
            lblBBT3Time.Content = ""
            lblBBT4Time.Content = ""
            lblBBT5Time.Content = ""
            lblBBT6Time.Content = ""
            lblBBTTTime.Content = ""

            lblBBT1Header.Content = ""
            lblBBT2Header.Content = ""
            lblBBT3Header.Content = ""
            lblBBT4Header.Content = ""
            lblBBT5Header.Content = ""
            lblBBT6Header.Content = ""

            lblBBT1Trial.Content = ""
            lblBBT2Trial.Content = ""
            lblBBT3Trial.Content = ""
            lblBBT4Trial.Content = ""
            lblBBT5Trial.Content = ""
            lblBBT6Trial.Content = ""
            lblBBTTTrial.Content = ""
        End If
        ' The total time is shown as "mm : ss" from the Minutes and Seconds parts of the TimeSpan,
        ' so hours are dropped: 75 s shows "01 : 15", and 1 h 2 min 5 s shows "02 : 05". The value
        ' shown is read before the start or stop below, so a change of flag appears on the next
        ' pass.
        If CurrentQuePosition > 0 Then
            Dim totaltimeElapsed As TimeSpan
            totaltimeElapsed = TotalTime.Elapsed
            Dim elapsedtime As String = String.Format("{0:00} : {1:00}", totaltimeElapsed.Minutes, totaltimeElapsed.Seconds)
            lblBBTTTime.Content = elapsedtime
            ' Calling Start on a running Stopwatch, or Stop on a stopped one, does nothing.
            ' Re-applying the flag on every pass is therefore harmless, and the watch simply
            ' follows the flag's latest value.
            If Application.Current.Properties("gflag") = True Then
                TotalTime.Start()
            ElseIf Application.Current.Properties("gflag") = False Then
                TotalTime.Stop()
            End If
        End If

        ' Only the current slot's stopwatch is read and driven. A watch left running when the
        ' position moves on keeps counting, although its label is no longer refreshed.
        Select Case CurrentQuePosition
            ' At position 0, every time and trial label is blanked and all seven stopwatches are
            ' reset to zero, so the next run starts from 00 : 00.
            Case 0
                lblBBT1Time.Content = ""
                lblBBT2Time.Content = ""
                lblBBT3Time.Content = ""
                lblBBT4Time.Content = ""
                lblBBT5Time.Content = ""
                lblBBT6Time.Content = ""
                lblBBTTTime.Content = ""
                lblBBT1Trial.Content = ""
                lblBBT2Trial.Content = ""
                lblBBT3Trial.Content = ""
                lblBBT4Trial.Content = ""
                lblBBT5Trial.Content = ""
                lblBBT6Trial.Content = ""
                lblBBTTTrial.Content = ""
                T1Time.Reset()
                T2Time.Reset()
                T3Time.Reset()
                T4Time.Reset()
                T5Time.Reset()
                T6Time.Reset()
                TotalTime.Reset()
            Case 1
                ' Only position 1 blanks the other slots' time labels. At positions 2 to 6,
                ' earlier slots keep the last time they showed.
                lblBBT2Time.Content = ""
                lblBBT3Time.Content = ""
                lblBBT4Time.Content = ""
                lblBBT5Time.Content = ""
                lblBBT6Time.Content = ""
                Dim T1timeElapsed As TimeSpan
                T1timeElapsed = T1Time.Elapsed
                Dim elapsedtime1 As String = String.Format("{0:00} : {1:00}", T1timeElapsed.Minutes, T1timeElapsed.Seconds)
                lblBBT1Time.Content = elapsedtime1
                If Application.Current.Properties("T1flag") = True Then
                    T1Time.Start()
                ElseIf Application.Current.Properties("T1flag") = False Then
                    T1Time.Stop()
                End If
            Case 2
                Dim T2timeElapsed As TimeSpan
                T2timeElapsed = T2Time.Elapsed
                Dim elapsedtime2 As String = String.Format("{0:00} : {1:00}", T2timeElapsed.Minutes, T2timeElapsed.Seconds)
                lblBBT2Time.Content = elapsedtime2
                If Application.Current.Properties("T2flag") = True Then
                    T2Time.Start()
                ElseIf Application.Current.Properties("T2flag") = False Then
                    T2Time.Stop()
                End If
            Case 3
                Dim T3timeElapsed As TimeSpan
                T3timeElapsed = T3Time.Elapsed
                Dim elapsedtime3 As String = String.Format("{0:00} : {1:00}", T3timeElapsed.Minutes, T3timeElapsed.Seconds)
                lblBBT3Time.Content = elapsedtime3
                If Application.Current.Properties("T3flag") = True Then
                    T3Time.Start()
                ElseIf Application.Current.Properties("T3flag") = False Then
                    T3Time.Stop()
                End If
            Case 4
                Dim T4timeElapsed As TimeSpan
                T4timeElapsed = T4Time.Elapsed
                Dim elapsedtime4 As String = String.Format("{0:00} : {1:00}", T4timeElapsed.Minutes, T4timeElapsed.Seconds)
                lblBBT4Time.Content = elapsedtime4
                If Application.Current.Properties("T4flag") = True Then
                    T4Time.Start()
                ElseIf Application.Current.Properties("T4flag") = False Then
                    T4Time.Stop()
                End If
            Case 5
                Dim T5timeElapsed As TimeSpan
                T5timeElapsed = T5Time.Elapsed
                Dim elapsedtime5 As String = String.Format("{0:00} : {1:00}", T5timeElapsed.Minutes, T5timeElapsed.Seconds)
                lblBBT5Time.Content = elapsedtime5
                If Application.Current.Properties("T5flag") = True Then
                    T5Time.Start()
                ElseIf Application.Current.Properties("T5flag") = False Then
                    T5Time.Stop()
                End If
            Case 6
                Dim T6timeElapsed As TimeSpan
                T6timeElapsed = T6Time.Elapsed
                Dim elapsedtime6 As String = String.Format("{0:00} : {1:00}", T6timeElapsed.Minutes, T6timeElapsed.Seconds)
                lblBBT6Time.Content = elapsedtime6
                If Application.Current.Properties("T6flag") = True Then
                    T6Time.Start()
                ElseIf Application.Current.Properties("T6flag") = False Then
                    T6Time.Stop()
                End If
        End Select
        ' IsChecked is a nullable Boolean, so if it is null (the indeterminate state), neither
        ' branch runs and the end screen keeps its current state.
        If EndScreenToggle.IsChecked = True Then
            EndScreenRect.Visibility = Visibility.Visible
            ' The participant's index picks the path: index 0 maps to ES1Path, and so on up to
            ' index 19, which maps to ES20Path. If nothing is selected (-1) or the index is 20 or
            ' more, no case matches and the previous image stays.
            Select Case cbsubj.SelectedIndex
                Case 0
                    ' An empty path or a missing file skips the load, leaving the last image in
                    ' place. When the file does exist, a new ImageBrush and BitmapImage are built
                    ' from it on every pass while the toggle stays checked.
                    If String.IsNullOrEmpty(My.Settings.ES1Path) = False Then
                        If My.Computer.FileSystem.FileExists(My.Settings.ES1Path) = True Then
                            Dim imgBrush As New ImageBrush()
                            imgBrush.ImageSource = New BitmapImage(New Uri(My.Settings.ES1Path, UriKind.Absolute))
                            EndScreenRect.Fill = imgBrush
                        End If
                    End If
                Case 1
                    If String.IsNullOrEmpty(My.Settings.ES2Path) = False Then
                        If My.Computer.FileSystem.FileExists(My.Settings.ES2Path) = True Then
                            Dim imgBrush As New ImageBrush()
                            imgBrush.ImageSource = New BitmapImage(New Uri(My.Settings.ES2Path, UriKind.Absolute))
                            EndScreenRect.Fill = imgBrush
                        End If
                    End If
                Case 2
                    If String.IsNullOrEmpty(My.Settings.ES3Path) = False Then
                        If My.Computer.FileSystem.FileExists(My.Settings.ES3Path) = True Then
                            Dim imgBrush As New ImageBrush()
                            imgBrush.ImageSource = New BitmapImage(New Uri(My.Settings.ES3Path, UriKind.Absolute))
                            EndScreenRect.Fill = imgBrush
                        End If
                    End If

                Case 3
                    If String.IsNullOrEmpty(My.Settings.ES4Path) = False Then
                        If My.Computer.FileSystem.FileExists(My.Settings.ES4Path) = True Then
                            Dim imgBrush As New ImageBrush()
                            imgBrush.ImageSource = New BitmapImage(New Uri(My.Settings.ES4Path, UriKind.Absolute))
                            EndScreenRect.Fill = imgBrush
                        End If
                    End If
                Case 4
                    If String.IsNullOrEmpty(My.Settings.ES5Path) = False Then
                        If My.Computer.FileSystem.FileExists(My.Settings.ES5Path) = True Then
                            Dim imgBrush As New ImageBrush()
                            imgBrush.ImageSource = New BitmapImage(New Uri(My.Settings.ES5Path, UriKind.Absolute))
                            EndScreenRect.Fill = imgBrush
                        End If
                    End If
                Case 5
                    If String.IsNullOrEmpty(My.Settings.ES6Path) = False Then
                        If My.Computer.FileSystem.FileExists(My.Settings.ES6Path) = True Then
                            Dim imgBrush As New ImageBrush()

                            imgBrush.ImageSource = New BitmapImage(New Uri(My.Settings.ES6Path, UriKind.Absolute))

                            EndScreenRect.Fill = imgBrush
                        End If
                    End If
                Case 6
                    If String.IsNullOrEmpty(My.Settings.ES7Path) = False Then
                        If My.Computer.FileSystem.FileExists(My.Settings.ES7Path) = True Then
                            Dim imgBrush As New ImageBrush()
                            imgBrush.ImageSource = New BitmapImage(New Uri(My.Settings.ES7Path, UriKind.Absolute))
                            EndScreenRect.Fill = imgBrush
                        End If
                    End If
                Case 7
                    If String.IsNullOrEmpty(My.Settings.ES8Path) = False Then
                        If My.Computer.FileSystem.FileExists(My.Settings.ES8Path) = True Then
                            Dim imgBrush As New ImageBrush()
                            imgBrush.ImageSource = New BitmapImage(New Uri(My.Settings.ES8Path, UriKind.Absolute))
                            EndScreenRect.Fill = imgBrush
                        End If
                    End If

                Case 8
                    If String.IsNullOrEmpty(My.Settings.ES9Path) = False Then
                        If My.Computer.FileSystem.FileExists(My.Settings.ES9Path) = True Then
                            Dim imgBrush As New ImageBrush()
                            imgBrush.ImageSource = New BitmapImage(New Uri(My.Settings.ES9Path, UriKind.Absolute))
                            EndScreenRect.Fill = imgBrush
                        End If
                    End If
                Case 9
                    If String.IsNullOrEmpty(My.Settings.ES10Path) = False Then
                        If My.Computer.FileSystem.FileExists(My.Settings.ES10Path) = True Then
                            Dim imgBrush As New ImageBrush()
                            imgBrush.ImageSource = New BitmapImage(New Uri(My.Settings.ES10Path, UriKind.Absolute))
                            EndScreenRect.Fill = imgBrush
                        End If
                    End If
                Case 10
                    If String.IsNullOrEmpty(My.Settings.ES11Path) = False Then
                        If My.Computer.FileSystem.FileExists(My.Settings.ES11Path) = True Then
                            Dim imgBrush As New ImageBrush()
                            imgBrush.ImageSource = New BitmapImage(New Uri(My.Settings.ES11Path, UriKind.Absolute))
                            EndScreenRect.Fill = imgBrush
                        End If
                    End If
                Case 11
                    If String.IsNullOrEmpty(My.Settings.ES12Path) = False Then
                        If My.Computer.FileSystem.FileExists(My.Settings.ES12Path) = True Then
                            Dim imgBrush As New ImageBrush()
                            imgBrush.ImageSource = New BitmapImage(New Uri(My.Settings.ES12Path, UriKind.Absolute))
                            EndScreenRect.Fill = imgBrush
                        End If
                    End If
                Case 12
                    If String.IsNullOrEmpty(My.Settings.ES13Path) = False Then
                        If My.Computer.FileSystem.FileExists(My.Settings.ES13Path) = True Then
                            Dim imgBrush As New ImageBrush()
                            imgBrush.ImageSource = New BitmapImage(New Uri(My.Settings.ES13Path, UriKind.Absolute))
                            EndScreenRect.Fill = imgBrush
                        End If
                    End If
                Case 13
                    If String.IsNullOrEmpty(My.Settings.ES14Path) = False Then
                        If My.Computer.FileSystem.FileExists(My.Settings.ES14Path) = True Then
                            Dim imgBrush As New ImageBrush()
                            imgBrush.ImageSource = New BitmapImage(New Uri(My.Settings.ES14Path, UriKind.Absolute))
                            EndScreenRect.Fill = imgBrush
                        End If
                    End If
                Case 14
                    If String.IsNullOrEmpty(My.Settings.ES15Path) = False Then
                        If My.Computer.FileSystem.FileExists(My.Settings.ES15Path) = True Then
                            Dim imgBrush As New ImageBrush()
                            imgBrush.ImageSource = New BitmapImage(New Uri(My.Settings.ES15Path, UriKind.Absolute))
                            EndScreenRect.Fill = imgBrush
                        End If
                    End If
                Case 15
                    If String.IsNullOrEmpty(My.Settings.ES16Path) = False Then
                        If My.Computer.FileSystem.FileExists(My.Settings.ES16Path) = True Then
                            Dim imgBrush As New ImageBrush()
                            imgBrush.ImageSource = New BitmapImage(New Uri(My.Settings.ES16Path, UriKind.Absolute))
                            EndScreenRect.Fill = imgBrush
                        End If
                    End If
                Case 16
                    If String.IsNullOrEmpty(My.Settings.ES17Path) = False Then
                        If My.Computer.FileSystem.FileExists(My.Settings.ES17Path) = True Then
                            Dim imgBrush As New ImageBrush()
                            imgBrush.ImageSource = New BitmapImage(New Uri(My.Settings.ES17Path, UriKind.Absolute))
                            EndScreenRect.Fill = imgBrush
                        End If
                    End If
                Case 17
                    If String.IsNullOrEmpty(My.Settings.ES18Path) = False Then
                        If My.Computer.FileSystem.FileExists(My.Settings.ES18Path) = True Then
                            Dim imgBrush As New ImageBrush()
                            imgBrush.ImageSource = New BitmapImage(New Uri(My.Settings.ES18Path, UriKind.Absolute))
                            EndScreenRect.Fill = imgBrush
                        End If
                    End If
                Case 18
                    If String.IsNullOrEmpty(My.Settings.ES19Path) = False Then
                        If My.Computer.FileSystem.FileExists(My.Settings.ES19Path) = True Then
                            Dim imgBrush As New ImageBrush()
                            imgBrush.ImageSource = New BitmapImage(New Uri(My.Settings.ES19Path, UriKind.Absolute))
                            EndScreenRect.Fill = imgBrush
                        End If
                    End If
                Case 19
                    If String.IsNullOrEmpty(My.Settings.ES20Path) = False Then
                        If My.Computer.FileSystem.FileExists(My.Settings.ES20Path) = True Then
                            Dim imgBrush As New ImageBrush()
                            imgBrush.ImageSource = New BitmapImage(New Uri(My.Settings.ES20Path, UriKind.Absolute))
                            EndScreenRect.Fill = imgBrush
                        End If
                    End If
            End Select
        ElseIf EndScreenToggle.IsChecked = False Then
            ' Hiding the end screen also sets its fill to Transparent, so the mirrored thumbnail
            ' goes blank as well.
            EndScreenRect.Visibility = Visibility.Hidden
            EndScreenRect.Fill = Brushes.Transparent
        End If
    End Sub
    ''' <summary>
    ''' My.Computer.Audio.Play returns without waiting for the sound to finish. The relative
    ''' "Stimuli/buzzer05.Wav" path is resolved against the process's current directory.
    ''' </summary>
    Sub buzz()
        My.Computer.Audio.Play("Stimuli/buzzer05.Wav")
        ' The counter is reset before the timer restarts, so a call made mid-run begins a fresh
        ' count of 30 ticks.
        buzztick = 0
        buzztimer.Start()
        buzztimer.Interval = 1
    End Sub
    Private Sub buzztimer_tick(sender As Object, e As ElapsedEventArgs) Handles buzztimer.Elapsed
        Application.Current.Dispatcher.BeginInvoke(New Action(AddressOf buzzgo))
    End Sub

    ''' <summary>
    ''' Runs on the UI thread for each buzztimer tick. At 30 it stops the timer and resets the
    ''' count, so the next buzz starts from zero.
    ''' </summary>
    Private Sub buzzgo()
        buzztick += 1
        If buzztick = 30 Then
            buzztimer.Stop()
            buzztick = 0
        End If

    End Sub
    ''' <summary>
    ''' Starts bluetimer from a zero count; Bluego decides when it stops.
    ''' </summary>
    Sub BlueON()
        bluetick = 0
        bluetimer.Start()
        bluetimer.Interval = 1
    End Sub

    Private Sub bluetimer_tick(sender As Object, e As ElapsedEventArgs) Handles bluetimer.Elapsed
        Application.Current.Dispatcher.BeginInvoke(New Action(AddressOf Bluego))
    End Sub
    Sub Bluego()
        bluetick += 1
        ' Both conditions are needed to stop the timer. While BlueLight is True, it keeps running
        ' and bluetick keeps growing. Once BlueLight is not True, the first tick with a count
        ' above 10 stops it, for example at the 11th tick or later.
        If bluetick > 10 And Not My.Settings.BlueLight = True Then
            bluetimer.Stop()
            bluetick = 0
        End If
    End Sub
    ''' <summary>
    ''' Raised every 50 ms on a pool thread; the check runs on the UI thread, where the flags and
    ''' the sound calls are read and made in turn.
    ''' </summary>
    Private Sub pellettimer_tick(sender As Object, e As ElapsedEventArgs) Handles pellettimer.Elapsed
        Application.Current.Dispatcher.BeginInvoke(New Action(AddressOf pelletpoll))
    End Sub
    ''' <summary>
    ''' Checks both request flags on each poll, so a reward and a buzz requested in the same 50 ms
    ''' window are both answered in one pass. Each handler clears its own flag, so each request is
    ''' answered once.
    ''' </summary>
    Private Sub pelletpoll()
        If My.Settings.Pelletgo = True Then feed10()
        If My.Settings.buzzgo = True Then buzz10()
    End Sub
    ''' <summary>
    ''' Manual test button; it plays the reward sound directly, without going through the Pelletgo
    ''' flag.
    ''' </summary>
    Private Sub pellettest_Click(sender As Object, e As RoutedEventArgs) Handles pellettest.Click
        feed10()
    End Sub

    ''' <summary>
    ''' Completes after 400 ms without blocking the calling thread.
    ''' </summary>
    Private Async Function PutTaskDelay() As Task
        Await Task.Delay(400)
    End Function

    ''' <summary>
    ''' Async Sub, so callers such as pelletpoll get control back at the first Await and do not wait
    ''' the 800 ms.
    ''' </summary>
    Public Async Sub feed10()
        ' The flag is cleared before the sound plays, so polls arriving in the next 50 ms see
        ' False and do not start a second reward.
        My.Settings.Pelletgo = False
        ' Any exception from playing SoundPath0, such as an empty path or a missing file, is
        ' swallowed. The request is still counted as handled, because its flag is already False.
        Try
            My.Computer.Audio.Play(My.Settings.SoundPath0)
        Catch ex As Exception
        End Try
        ' Two 400 ms waits give 800 ms in total. Nothing follows them in the method, so the delay
        ' holds back no later step here.
        Await PutTaskDelay()
        Await PutTaskDelay()
    End Sub

    ''' <summary>
    ''' Same pattern as feed10 for the buzz request: it clears buzzgo first, plays the buzzer file
    ''' with errors swallowed, then waits 800 ms without blocking its caller.
    ''' </summary>
    Public Async Sub buzz10()
        My.Settings.buzzgo = False
        Try
            My.Computer.Audio.Play("Stimuli/buzzer05.Wav")
        Catch ex As Exception
        End Try
        Await PutTaskDelay()
        Await PutTaskDelay()
    End Sub

End Class
