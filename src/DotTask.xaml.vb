''' <summary>
''' The seven Dot tasks. Dot1.xaml ... Dot7.xaml each hold one of these and give only what differs:
''' the task name the queue knows, the middle of its setting names and the dots it draws. Each trial
''' draws the dots at random places on the subject half; a touch on one rewards and ends the trial,
''' a Timeout (where the task has one and it is above 0) ends it unrewarded, and the ITI is the pause
''' before the next. After TrialNum trials in Set mode the session goes on to TransitionPage; in
''' Open mode the task runs until Home.
''' </summary>
Partial Public Class DotTask

    ''' <summary>The task name as the queue knows it ("One Dot", "Two Number Dot", ...).</summary>
    Public Property TaskName As String
    ''' <summary>The middle of the task's setting names: Set_(Prefix)_TrialNum, _ITI, _Size, _Timeout.</summary>
    Public Property Prefix As String
    ''' <summary>
    ''' What each dot is, comma separated: a colour name, or a number drawn on a black dot. Left
    ''' empty, the task's Color setting gives its one dot.
    ''' </summary>
    Public Property Dots As String = ""

    Friend WithEvents timer1 As New System.Timers.Timer
    Dim ResponseWatch As New Stopwatch
    Dim trial As Integer = 1
    Dim trialnum As Integer
    Dim ITI As Integer
    Dim Timeout As Integer
    Dim size As Double
    Dim quepos As Integer
    ''' <summary>Counts the times dots were drawn, so a late timeout cannot end a later showing.</summary>
    Dim shown As Integer
    Dim running As Boolean
    Dim waiting As Boolean
    Dim initi As Boolean
    Dim gone As Boolean

    ''' <summary>The task's own setting of that name; 0 where the task has no such setting.</summary>
    Private Function Setting(name As String) As Object
        Dim key As String = "Set_" & Prefix & "_" & name
        If My.Settings.Properties(key) Is Nothing Then Return 0
        Return My.Settings.Item(key)
    End Function

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        quepos = CurrentQuePosition
        Application.Current.Properties("gflag") = True
        Application.Current.Properties("T" & quepos & "flag") = True

        trialnum = Val(Setting("TrialNum"))
        ITI = Val(Setting("ITI"))
        Timeout = Val(Setting("Timeout"))
        size = Val(Setting("Size"))
        If Dots = "" Then Dots = Setting("Color")

        lblTask.Content = TaskName
        lblSubject.Content = selectedparticipant
        lblcompid.Content = Net.Dns.GetHostName()
        lbldbtimestring.Content = Format(Now, "MM-dd-yyyy@HH-mm-ss")
        lbltrials1.Content = trialnum
        lblDotSize.Content = size
        lblITI.Content = ITI
        lblTimeout.Content = Timeout
        ' Live copy of the subject half for the operator.
        miniview.Fill = New VisualBrush(ApeScreen)

        timer1.Interval = 100
        timer1.Start()
        ' A queued session starts at once; in Open mode the operator presses play.
        If SessionMode = "Set" Then pauseplaygo()
    End Sub

    Private Sub Window_Unloaded() Handles Me.Unloaded
        gone = True
        timer1.Stop()
        Application.Current.Properties("gflag") = False
        Application.Current.Properties("T" & quepos & "flag") = False
    End Sub

    Private Sub timer1_tick(sender As Object, e As EventArgs) Handles timer1.Elapsed
        ' Elapsed runs on a thread-pool thread, so the label update goes through the Dispatcher.
        Dispatcher.BeginInvoke(New Action(AddressOf maintimer))
    End Sub

    Private Sub maintimer()
        If ResponseWatch.IsRunning Then lblRT.Content = ResponseWatch.ElapsedMilliseconds
    End Sub

    Private Sub pauseplay_Click(sender As Object, e As RoutedEventArgs) Handles pauseplay.Click
        pauseplaygo()
    End Sub

    ''' <summary>
    ''' Play starts the trial (unless one shows or the ITI runs); pause takes the dots away, and
    ''' the same trial is drawn again on play.
    ''' </summary>
    Private Sub pauseplaygo()
        running = Not running
        If running Then
            go.OpacityMask = FindResource("pausebrush1")
            If Not waiting AndAlso Not initi Then StartTrial()
        Else
            go.OpacityMask = playbrush
            waiting = False
            ResponseWatch.Reset()
            ApeScreen.Children.Clear()
        End If
    End Sub

    Private Sub StartTrial()
        ApeScreen.Children.Clear()
        Dim order As New List(Of String)(Dots.Split(","c))
        Dim count As Integer = order.Count
        ' Each dot gets its own strip of the subject half, in random order, at a random place in it.
        Dim w As Integer = ApeScreen.ActualWidth / count
        For i = 0 To count - 1
            Dim pick As Integer = GetRandom(0, order.Count)
            Dim dot As New Grid With {.Width = size, .Height = size, .Tag = order(pick).Trim()}
            order.RemoveAt(pick)
            dot.Children.Add(New Ellipse With {.Fill = If(IsNumeric(dot.Tag), Brushes.Black, New BrushConverter().ConvertFromString(dot.Tag))})
            If IsNumeric(dot.Tag) Then
                dot.Children.Add(New TextBlock With {.Text = dot.Tag, .Foreground = Brushes.White, .FontSize = size / 2,
                                 .HorizontalAlignment = HorizontalAlignment.Center, .VerticalAlignment = VerticalAlignment.Center})
            End If
            Canvas.SetLeft(dot, i * w + GetRandom(0, Math.Max(1, w - size)))
            Canvas.SetTop(dot, GetRandom(0, Math.Max(1, ApeScreen.ActualHeight - size)))
            AddHandler dot.MouseDown, AddressOf Dot_MouseDown
            ApeScreen.Children.Add(dot)
        Next

        lbltrialnum.Content = trial
        lbltouched.Content = ""
        lblDateTimeString.Content = Format(Now, "MM-dd-yyyy@HH-mm-ss")
        shown += 1
        waiting = True
        ResponseWatch.Restart()
        If Timeout > 0 Then RunTimeout(shown)
    End Sub

    Private Sub Dot_MouseDown(sender As Object, e As MouseButtonEventArgs)
        If Not waiting Then Return
        ResponseWatch.Stop()
        lblRT.Content = ResponseWatch.ElapsedMilliseconds
        ' What was touched, and where its corner stood on the subject half.
        lbltouched.Content = sender.Tag & "@" & CInt(Canvas.GetLeft(sender)) & "/" & CInt(Canvas.GetTop(sender))
        My.Settings.Pelletgo = True
        TrialFinish()
    End Sub

    Private Async Sub RunTimeout(which As Integer)
        Await Task.Delay(Timeout)
        If waiting AndAlso which = shown AndAlso Not gone Then
            ResponseWatch.Stop()
            lblRT.Content = ""
            lbltouched.Content = "None"
            TrialFinish()
        End If
    End Sub

    Private Sub TrialFinish()
        waiting = False
        ApeScreen.Children.Clear()
        RecordData()
        RunITI()
    End Sub

    Private Async Sub RunITI()
        initi = True
        Await Task.Delay(ITI)
        initi = False
        If gone Then Return
        If trial >= trialnum AndAlso SessionMode = "Set" Then
            NavigationService.GetNavigationService(Me).Navigate(New Uri("TransitionPage.xaml", UriKind.Relative))
            Return
        End If
        trial += 1
        If running Then StartTrial()
    End Sub

    ''' <summary>
    ''' One row a trial: timestamp, computer, task, subject, trial, dot size, ITI, what was touched,
    ''' response time, then the session context as the other tasks record it. It goes into the
    ''' queue slot's table (none in Open mode) and the DataBox.
    ''' </summary>
    Private Sub RecordData()
        QueCurrentTrial = trial
        Dim row() As String = {lblDateTimeString.Content, lblcompid.Content, lblTask.Content, lblSubject.Content,
            trial, size, ITI, lbltouched.Content, lblRT.Content, PIV_Experimenter, PIV_Location, PIV_Crowdsize,
            PIV_CrowdActivity, PIV_Weather, PIV_Temperature, My.Settings.Sound0Name}
        StoreQueueRow(quepos, trial, row, lbldbtimestring.Content)
        DataBox.AppendText(String.Join(",", row) & vbNewLine)
        DataBox.ScrollToEnd()
    End Sub

    Private Sub HomeKey_Click(sender As Object, e As RoutedEventArgs) Handles HomeKey.Click
        timer1.Stop()
        NavigationService.GetNavigationService(Me).Navigate(New Uri("MenuScreen.xaml", UriKind.Relative))
    End Sub

End Class
