' This page sets up and runs an eight-card memory task across two screens. On load it raises
' shared application flags for the session and the current queue slot, restores saved settings
' into the controls and builds a faint background grid. It also fills nine image pickers from the
' stimulus folder and starts a timer whose ticks are sent to the UI thread to run maintimer.
' pauseplaygo switches between a paused state behind the blackout cover and a running state, and
' the response watch runs only while running. Unloading saves settings, stops the timer and clears
' the flags that loading raised.
Imports System.Net
Imports System.Timers
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Shapes
Imports Phidget22


Partial Public Class Mem1
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' Named sounds are registered here on load so they can be played later by key.
    ''' </summary>
    Private Snds As MultiSounds = New MultiSounds
    ''' <summary>
    ''' Eight entries, the same count as the eight flippers and the eight stimulus pickers.
    ''' </summary>
    Dim Contentarrayshuffle() As String = {"AA", "BB", "CC", "DD", "EE", "FF", "GG", "HH"}
    Dim Locationarrayshuffle() As String = {"1", "2", "3", "4", "5", "6", "7", "8"}

    Dim trial As Integer = 1 'trial number
    Friend WithEvents timer1 As New System.Timers.Timer 'declare the timer
    Dim ITIWatch As New Stopwatch 'Interval
    Dim ResponseWatch As New Stopwatch 'RT
    Dim Pausewatch As New Stopwatch 'Time Eclipsed
    Dim mydate As Date = Now

    Dim TimeString As String = System.DateTime.Now.ToShortTimeString
    Dim mytime As Date = Now
    ''' <summary>
    ''' Its parity picks paused or running in pauseplaygo, and load sets it to 0 or 1 before the
    ''' first call.
    ''' </summary>
    Dim blackout As Integer = 1

    Dim forcecorrectflag As Boolean = False
    Dim correctflag As Boolean = False

    Dim AB1shuffle() As String = {"A1B1."}

    Dim image1 As New ImageBrush
    Dim image2 As New ImageBrush
    Dim Image3 As New ImageBrush
    Dim image4 As New ImageBrush
    Dim cardimage As New ImageBrush ' Cards and BackCardflag image

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Every flag that Window_Loaded can raise is cleared here, including all six T flags whichever
    ''' one was set.
    ''' </summary>
    Private Sub window_unloading() Handles Me.Unloaded
        My.Settings.Save()
        timer1.Stop()
        Application.Current.Properties("gflag") = False
        Application.Current.Properties("T1flag") = False
        Application.Current.Properties("T2flag") = False
        Application.Current.Properties("T3flag") = False
        Application.Current.Properties("T4flag") = False
        Application.Current.Properties("T5flag") = False
        Application.Current.Properties("T6flag") = False
        Application.Current.Properties("memoryflag") = False
        Mouse.OverrideCursor = Cursors.Arrow
    End Sub

    Private Sub Window_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Application.Current.Properties("gflag") = True
        Application.Current.Properties("memoryflag") = True
        ' Only queue positions 1 to 6 raise a slot flag; any other value raises none.
        Select Case ModulePublics.CurrentQuePosition
            Case 1
                Application.Current.Properties("T1flag") = True
            Case 2
                Application.Current.Properties("T2flag") = True
            Case 3
                Application.Current.Properties("T3flag") = True
            Case 4
                Application.Current.Properties("T4flag") = True
            Case 5
                Application.Current.Properties("T5flag") = True
            Case 6
                Application.Current.Properties("T6flag") = True
        End Select
        ModulePublics.opencount = ModulePublics.opencount + 1 'this counts the number of times this page is loaded


        Snds.AddSound("CardFlip", "Stimuli\cardflip.wav") 'flip card sound
        Snds.AddSound("Chime", "Stimuli\DingDing.wav")

        NUDITI.Value = My.Settings.m1_ITI
        cb_CardNum.SelectedIndex = My.Settings.m1_CardNum
        ' Interval is in milliseconds, so 1.0 asks for a tick every millisecond; setting it while
        ' the timer runs restarts the count.
        timer1.Start()
        timer1.Interval = 1.0

        ' The date is month/day/year, and the time is the 24-hour hour and minute joined by a
        ' dash, such as 14-05.
        datestring = Format(mydate, "MM/dd/yyyy")
        mytimestring = Format(mytime, "HH-mm")
        lblcompid.Content = Dns.GetHostName()

        'Create Background Grid
        For i As Integer = 0 To 1
            ' This makes 2 columns by 16 rows, 32 rectangles in all; odd rows get opacity 0.2 and
            ' even rows 0.1, so rows alternate in shade with the same fill.
            For u As Integer = 0 To 15
                Dim r As New Rectangle()
                r.Stroke = Brushes.Transparent 'Grid edges
                r.StrokeThickness = 2.0
                If (u Mod 2) <> 0 Then
                    r.Fill = Brushes.Beige
                    r.Opacity = 0.2
                Else
                    r.Fill = Brushes.Beige
                    r.Opacity = 0.1
                End If
                BackGrid.Children.Add(r)
                Grid.SetColumn(r, i)
                Grid.SetRow(r, u)
            Next
        Next

        ' All eight flippers share the same spin time.
        flipper1.SpinTime = 0.18
        flipper2.SpinTime = 0.18
        flipper3.SpinTime = 0.18
        flipper4.SpinTime = 0.18
        flipper5.SpinTime = 0.18
        flipper6.SpinTime = 0.18
        flipper7.SpinTime = 0.18
        flipper8.SpinTime = 0.18

        'Load Participant ID List
        subject.DataContext = ModulePublics.participantlist
        subject.Text = ModulePublics.selectedparticipant
        ' A VisualBrush repaints live, so each miniview mirrors its source as it changes; the
        ' second source is looked up by name on the main window.
        miniview1.Fill = New VisualBrush(g) 'miniview of the stimGrid
        miniview2.Fill = New VisualBrush(Application.Current.MainWindow.FindName("EndScreenRect"))
        lblstimfolderpath.Content = My.Settings.m1

        'Loads or Reloads Cards in the Stim Folder
        Try
            ' GetFiles is not recursive; a missing or invalid folder throws, the error is
            ' shown, and all nine boxes stay empty.
            For Each Item In IO.Directory.GetFiles(lblstimfolderpath.Content)
                ' The match ignores case and looks only at the file's extension.
                If IsPictureFile(Item) Then
                    ' The text after the last backslash is the file name: for C:\Stim\a.png the
                    ' index is 7 and the length 13, so 13-7-1 = 5 characters give a.png.
                    cb_StimA.Items.Add(Item.Substring(Item.LastIndexOf("\") + 1, Item.Length - Item.LastIndexOf("\") - 1))
                    cb_StimB.Items.Add(Item.Substring(Item.LastIndexOf("\") + 1, Item.Length - Item.LastIndexOf("\") - 1))
                    cb_StimC.Items.Add(Item.Substring(Item.LastIndexOf("\") + 1, Item.Length - Item.LastIndexOf("\") - 1))
                    cb_StimD.Items.Add(Item.Substring(Item.LastIndexOf("\") + 1, Item.Length - Item.LastIndexOf("\") - 1))
                    cb_StimE.Items.Add(Item.Substring(Item.LastIndexOf("\") + 1, Item.Length - Item.LastIndexOf("\") - 1))
                    cb_StimF.Items.Add(Item.Substring(Item.LastIndexOf("\") + 1, Item.Length - Item.LastIndexOf("\") - 1))
                    cb_StimG.Items.Add(Item.Substring(Item.LastIndexOf("\") + 1, Item.Length - Item.LastIndexOf("\") - 1))
                    cb_StimH.Items.Add(Item.Substring(Item.LastIndexOf("\") + 1, Item.Length - Item.LastIndexOf("\") - 1))
                    cb_CardBack.Items.Add(Item.Substring(Item.LastIndexOf("\") + 1, Item.Length - Item.LastIndexOf("\") - 1))
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        ' A saved name that is not in a picker's list leaves that picker with nothing selected.
        cb_StimA.SelectedItem = My.Settings.m1_StimAPath
        cb_StimB.SelectedItem = My.Settings.m1_StimBPath
        cb_StimC.SelectedItem = My.Settings.m1_StimCPath
        cb_StimD.SelectedItem = My.Settings.m1_StimDPath
        cb_StimE.SelectedItem = My.Settings.m1_StimEPath
        cb_StimF.SelectedItem = My.Settings.m1_StimFPath
        cb_StimG.SelectedItem = My.Settings.m1_StimGPath
        cb_StimH.SelectedItem = My.Settings.m1_StimHPath
        cb_CardBack.SelectedItem = My.Settings.m1_StimCardpath

        blackoutrectangle.Visibility = Visibility.Visible
        blackout = 0 'if 1 there will be blackout trials
        ' In Set mode blackout starts at 1, so the pauseplaygo call below makes it 2 and resumes
        ' at once with SetGrid. In any other mode it starts at 0 and becomes 1, so the page opens
        ' paused until the first click.
        If ModulePublics.SessionMode = "Set" Then
            blackout = 1
            NUDTRIAL.Value = My.Settings.m1_TrialNum

        Else
            blackout = 0
            lbltrialsetting.Content = "NA"
        End If
        pauseplaygo()
    End Sub

    'Handles the Timer Interval Event
    Private Sub timer1_tick(sender As Object, e As EventArgs) Handles timer1.Elapsed
        ' Elapsed fires on a pool thread, so maintimer is queued on the page's dispatcher, where
        ' it can touch controls.
        Me.Dispatcher.BeginInvoke(New [Action](AddressOf maintimer), {}) 'makes the maintimer handle the timer1 tick non-blocking
    End Sub

    Private Sub pauseplay_Click(sender As Object, e As RoutedEventArgs) Handles pauseplay.Click
        pauseplaygo()
    End Sub

    ''' <summary>
    ''' An odd count pauses behind the blackout cover, an even one resumes; the first resume lays
    ''' out the cards and starts the response time.
    ''' </summary>
    Private Sub pauseplaygo()
        blackout = blackout + 1
        If blackout Mod 2 <> 0 Then
            blackoutrectangle.Visibility = Visibility.Visible
            goback.Visibility = Visibility.Visible
            go.Margin = New Thickness(10, 0, 0, 0)
            go.OpacityMask = playbrush
            pausebrush2.Visibility = Visibility.Hidden
            pausebrush3.Visibility = Visibility.Hidden
            pausebrush4.Visibility = Visibility.Hidden
            pausebrush5.Visibility = Visibility.Hidden
            ' ResponseWatch is stopped but not reset, so the response time adds up across pauses
            ' and leaves out the paused time.
            ResponseWatch.Stop()
            Pausewatch.Start()
        Else
            If SessionMode = "Open" Then
                My.Computer.Audio.Play("Stimuli/TransitionBeep.Wav", AudioPlayMode.Background) 'Start beep
            End If
            blackoutrectangle.Visibility = Visibility.Hidden
            goback.Visibility = Visibility.Hidden
            go.OpacityMask = Me.FindResource("pausebrush1")
            go.Margin = New Thickness(0, 0, 0, 0)
            pausebrush2.Visibility = Visibility.Visible
            pausebrush3.Visibility = Visibility.Visible
            pausebrush4.Visibility = Visibility.Visible
            pausebrush5.Visibility = Visibility.Visible
            ' Pausewatch is reset on every resume, so it only measures the current pause.
            Pausewatch.Stop()
            Pausewatch.Reset()
            ' Only the resume that brings the count to exactly 2 lays out the grid; later resumes
            ' at 4, 6 and so on do not.
            If blackout = 2 Then
                SetGrid()
            End If
            ResponseWatch.Start()
        End If
    End Sub

    Private Sub subject_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles subject.SelectionChanged
        ' A new subject starts again from the first trial.
        trial = 1
    End Sub

    Private Sub HomeKey_Click(sender As Object, e As RoutedEventArgs) Handles HomeKey.Click
        gohome()
    End Sub

    Private Sub gohome()
        ' Stopping first keeps queued ticks from running maintimer once the page has been left.
        timer1.Stop()
        Me.NavigationService.Navigate(New Uri("MenuScreen.xaml", UriKind.Relative))
    End Sub

    Private Sub pongMain_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        'Capture the cursor position coordinate
        Dim position As System.Windows.Point = Mouse.GetPosition(WholeGrid)
        'Move the cursor postion readout in the miniview, only when the cursor is on the subject screen.
        If position.X > 1920 Then
            ' The subject screen is offset by 1960 in x and 50 in y and scaled by 0.46; x 2460 and
            ' y 550 both map to 230, and CInt rounds to whole units.
            Canvas.SetLeft(GridCH, CDbl(CInt(0.46 * (position.X - 1960))))
            Canvas.SetTop(GridCH, CDbl(CInt(0.46 * (position.Y - 50))))
        End If
        If position.X < 1920 Then
            ' Left of 1920 the marker is parked off the visible miniview.
            Canvas.SetLeft(GridCH, -128)
            Canvas.SetTop(GridCH, -8)
        End If
        'Show or hide the cursor on the subject screen depending on the CursorViz setting
        If position.X >= 1920 And My.Settings.CursorViz = False Then
            Mouse.OverrideCursor = Cursors.None
        Else
            Mouse.OverrideCursor = Cursors.Arrow
        End If
    End Sub

End Class
