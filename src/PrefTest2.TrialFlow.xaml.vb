' Runs one paired-picture touch trial after another on a page. setupimages lists the picture files
' into eight combo boxes and restores the saved choices. Shuffle3 fills tbPairings with shuffled
' pairing codes. setdot reads the current trial's code, paints and places the two dots, and starts
' the clocks. circledown and circledown2 handle each dot's touch, and the second touch calls
' TrialFinish, which logs through RecordData, waits out the ITI and moves trial on. The methods
' share dot1touch, dot2touch, trial, blackout and the stopwatches, and tbPairings must be filled
' before setdot runs.
Imports System.Threading.Thread
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Imaging

Partial Public Class PrefTest2
    Inherits Page

#Region " App Settings Stuff "
    ''' <summary>
    ''' Fills the eight picture combo boxes from the folder in the settings, then restores every
    ''' saved selection, index and layout check from My.Settings.
    ''' </summary>
    Private Sub setupimages()
        lblpt2folderpath.Content = My.Settings.pt2_foldername
        Try

            ' If listing the folder throws, the Catch below leaves the combo boxes unfilled and
            ' the settings are still restored.
            Dim files As String() = System.IO.Directory.GetFiles(lblpt2folderpath.Content)
            For Each pic As String In files
                ' The test ignores case and looks only at the file's extension.
                If IsPictureFile(pic) Then
                    ' Keeps only the text after the last backslash. For "C:\pics\cat.png" the
                    ' index is 7 and the length is 15, so Substring(8, 7) gives "cat.png". Every
                    ' box gets the same names, so any picture can serve as an A or a B.
                    cb_pt2_A1.Items.Add(pic.Substring(pic.LastIndexOf("\") + 1, pic.Length - pic.LastIndexOf("\") - 1))
                    cb_pt2_A2.Items.Add(pic.Substring(pic.LastIndexOf("\") + 1, pic.Length - pic.LastIndexOf("\") - 1))
                    cb_pt2_A3.Items.Add(pic.Substring(pic.LastIndexOf("\") + 1, pic.Length - pic.LastIndexOf("\") - 1))
                    cb_pt2_A4.Items.Add(pic.Substring(pic.LastIndexOf("\") + 1, pic.Length - pic.LastIndexOf("\") - 1))
                    cb_pt2_B1.Items.Add(pic.Substring(pic.LastIndexOf("\") + 1, pic.Length - pic.LastIndexOf("\") - 1))
                    cb_pt2_B2.Items.Add(pic.Substring(pic.LastIndexOf("\") + 1, pic.Length - pic.LastIndexOf("\") - 1))
                    cb_pt2_B3.Items.Add(pic.Substring(pic.LastIndexOf("\") + 1, pic.Length - pic.LastIndexOf("\") - 1))
                    cb_pt2_B4.Items.Add(pic.Substring(pic.LastIndexOf("\") + 1, pic.Length - pic.LastIndexOf("\") - 1))
                End If
            Next
        Catch ex As Exception
        End Try

        ' Names are matched against the bare file names added above, so a saved name only selects
        ' if that file was found in the folder.
        cb_pt2_A1.SelectedItem = My.Settings.pt2_A1
        cb_pt2_A2.SelectedItem = My.Settings.pt2_A2
        cb_pt2_A3.SelectedItem = My.Settings.pt2_A3
        cb_pt2_A4.SelectedItem = My.Settings.pt2_A4
        cb_pt2_B1.SelectedItem = My.Settings.pt2_B1
        cb_pt2_B2.SelectedItem = My.Settings.pt2_B2
        cb_pt2_B3.SelectedItem = My.Settings.pt2_B3
        cb_pt2_B4.SelectedItem = My.Settings.pt2_B4
        cb_PT2_Arr.SelectedIndex = My.Settings.pt2_arrangement
        cb_PT2_Back.SelectedIndex = My.Settings.pt2_Backcolor
        cb_pt2_ITI.SelectedIndex = My.Settings.pt2_ITI
        cb_MTL.SelectedIndex = My.Settings.pt2_MTL
        ' The saved repetition is a list index, so index 0 runs the pairing list once.
        repeatcount = My.Settings.pt2_loopcount + 1

        ' The letter picks one of the radio buttons RB_PT2_1 to RB_PT2_4 plus a mix of divider
        ' checks. A uses button 1, B and C use button 2, D to G use button 3 and H to O use button
        ' 4. Cases only set checks to True and never clear one, and any other letter changes
        ' nothing.
        Select Case My.Settings.pt2_stateindex
            Case "A"
                RB_PT2_1.IsChecked = True
            Case "B"
                RB_PT2_2.IsChecked = True
            Case "C"
                RB_PT2_2.IsChecked = True
                CB12_Divider.IsChecked = True
            Case "D"
                RB_PT2_3.IsChecked = True
            Case "E"
                RB_PT2_3.IsChecked = True
                CB12_Divider.IsChecked = True
            Case "F"
                RB_PT2_3.IsChecked = True
                CB23_Divider.IsChecked = True
            Case "G"
                RB_PT2_3.IsChecked = True
                CB12_Divider.IsChecked = True
                CB23_Divider.IsChecked = True
            Case "H"
                RB_PT2_4.IsChecked = True
            Case "I"
                RB_PT2_4.IsChecked = True
                CB12_Divider.IsChecked = True
            Case "J"
                RB_PT2_4.IsChecked = True
                CB23_Divider.IsChecked = True
            Case "K"
                RB_PT2_4.IsChecked = True
                CB34_Divider.IsChecked = True
            Case "L"
                RB_PT2_4.IsChecked = True
                CB12_Divider.IsChecked = True
                CB23_Divider.IsChecked = True
            Case "M"
                RB_PT2_4.IsChecked = True
                CB12_Divider.IsChecked = True
                CB34_Divider.IsChecked = True
            Case "N"
                RB_PT2_4.IsChecked = True
                CB23_Divider.IsChecked = True
                CB34_Divider.IsChecked = True
            Case "O"
                RB_PT2_4.IsChecked = True
                CB12_Divider.IsChecked = True
                CB23_Divider.IsChecked = True
                CB34_Divider.IsChecked = True
        End Select
    End Sub
#End Region

    Private Sub docombinatorics()

    End Sub

    ''' <summary>
    ''' Prepares one trial. It clears both touch flags, picks positions for the current arrangement,
    ''' resolves the current and next pair codes into picture names and brushes, places both dots
    ''' and restarts the clocks.
    ''' </summary>
    Private Sub setdot()
        dot1touch = False
        dot2touch = False

        ' Nothing for an Integer is 0, so an arrangement index other than 0 or 1 leaves both dots
        ' at the canvas origin.
        Dim newx1 As Integer = Nothing
        Dim newy1 As Integer = Nothing
        Dim newx2 As Integer = Nothing
        Dim newy2 As Integer = Nothing

        If cb_PT2_Arr.SelectedIndex = 0 Then 'scattered
            lblarrangement.Content = "Scattered"
' Draws again until the two 400 by 400 boxes do not meet. For example, x1=100, y1=100, x2=450,
' y2=300 gives gaps of 350 and 200, so the boxes overlap and it redraws. With x2=520 the x gap is
' 420 and the draw is accepted.
inf:        newx1 = GetRandom(50, 1024 - (Dot.Width + 50))
            newy1 = GetRandom(50, 768 - (Dot.Height + 50))
            newx2 = GetRandom(50, 1024 - (Dot.Width + 50))
            newy2 = GetRandom(50, 768 - (Dot.Height + 50))

            Dim dot1Rect As New Rect(newx1, newy1, 400, 400)
            Dim dot2Rect As New Rect(newx2, newy2, 400, 400)

            If dot1Rect.IntersectsWith(dot2Rect) Then
                GoTo inf
            End If

            ' The logged coordinates add bezel, while the canvas below uses the raw values.
            lblX1Coor.Content = newx1 + bezel
            lblY1Coor.Content = newy1 + bezel
            lblX2Coor.Content = newx2 + bezel
            lblY2Coor.Content = newy2 + bezel
        ElseIf cb_PT2_Arr.SelectedIndex = 1 Then 'LeftRight
            lblarrangement.Content = "LeftRight"

            Dim ramp As Integer = Nothing
            ' Of the two values handled, 1 puts dot A at the left and 0 puts it at the right. Any
            ' other value leaves all four coordinates at 0.
            ramp = GetRandom(0, 2)
            lbltest1.Content = ramp

            If ramp = 1 Then
                newx1 = 156
                newy1 = 284
                newx2 = 668
                newy2 = 284
            ElseIf ramp = 0 Then
                newx1 = 668
                newy1 = 284
                newx2 = 156
                newy2 = 284

            End If
            lblX1Coor.Content = newx1 + bezel
            lblY1Coor.Content = newy1 + bezel
            lblX2Coor.Content = newx2 + bezel
            lblY2Coor.Content = newy2 + bezel
        End If '/arrangement


        ' Each code takes a five-character slot and the first four characters are read. For trial
        ' 3 the current code is characters 11 to 14 and the next one starts at character 16. Past
        ' the end of the text, Mid returns an empty string and no case below matches.
        lblcomcurcombo.Content = Mid(tbPairings.Text, ((trial - 1) * 5 + 1), 4)
        lblcomnxtcombo.Content = Mid(tbPairings.Text, ((trial - 1) * 5 + 6), 4)

        ' Characters 1 and 2 pick the A picture. An unmatched code leaves the labels holding the
        ' previous trial's names.
        Select Case Mid(lblcomcurcombo.Content, 1, 2)
            Case "A1"
                lblcomcurrA.Content = cb_pt2_A1.Text
                lblAName.Content = cb_pt2_A1.Text
            Case "A2"
                lblcomcurrA.Content = cb_pt2_A2.Text
                lblAName.Content = cb_pt2_A2.Text
            Case "A3"
                lblcomcurrA.Content = cb_pt2_A3.Text
                lblAName.Content = cb_pt2_A3.Text
            Case "A4"
                lblcomcurrA.Content = cb_pt2_A4.Text
                lblAName.Content = cb_pt2_A4.Text
        End Select

        ' Characters 3 and 4 of the same code pick the B picture.
        Select Case Mid(lblcomcurcombo.Content, 3, 2)
            Case "B1"
                lblcomcurrB.Content = cb_pt2_B1.Text
                lblBName.Content = cb_pt2_B1.Text
            Case "B2"
                lblcomcurrB.Content = cb_pt2_B2.Text
                lblBName.Content = cb_pt2_B2.Text
            Case "B3"
                lblcomcurrB.Content = cb_pt2_B3.Text
                lblBName.Content = cb_pt2_B3.Text
            Case "B4"
                lblcomcurrB.Content = cb_pt2_B4.Text
                lblBName.Content = cb_pt2_B4.Text
        End Select


        ' The next pair is resolved to names only for display, with no brush built for it.
        Select Case Mid(lblcomnxtcombo.Content, 1, 2)
            Case "A1"
                lblcomnxtA.Content = cb_pt2_A1.Text
            Case "A2"
                lblcomnxtA.Content = cb_pt2_A2.Text
            Case "A3"
                lblcomnxtA.Content = cb_pt2_A3.Text
            Case "A4"
                lblcomnxtA.Content = cb_pt2_A4.Text
        End Select

        Select Case Mid(lblcomnxtcombo.Content, 3, 2)
            Case "B1"
                lblcomnxtB.Content = cb_pt2_B1.Text
            Case "B2"
                lblcomnxtB.Content = cb_pt2_B2.Text
            Case "B3"
                lblcomnxtB.Content = cb_pt2_B3.Text
            Case "B4"
                lblcomnxtB.Content = cb_pt2_B4.Text
        End Select

        ' The chosen A file is loaded from the settings folder into one brush, which is shared by
        ' the dot and the ARect preview.
        Select Case Mid(lblcomcurcombo.Content, 1, 2)
            Case "A1"
                If cb_pt2_A1.SelectedItem IsNot Nothing Then
                    Dim path As String = My.Settings.pt2_foldername & "\" & cb_pt2_A1.SelectedItem
                    Dim TempImageBrush As New ImageBrush()
                    TempImageBrush.ImageSource = New BitmapImage(New Uri(path, uriKind:=UriKind.Absolute))
                    Dot.Fill = TempImageBrush
                    ARect.Fill = TempImageBrush
                Else
                    ' With no file selected, a named resource brush of the same slot is used
                    ' instead.
                    Dot.Fill = FindResource("PixelBrushA1")
                    ARect.Fill = FindResource("PixelBrushA1")
                End If
            Case "A2"
                If cb_pt2_A2.SelectedItem IsNot Nothing Then
                    Dim path As String = My.Settings.pt2_foldername & "\" & cb_pt2_A2.SelectedItem
                    Dim TempImageBrush As New ImageBrush()
                    TempImageBrush.ImageSource = New BitmapImage(New Uri(path, uriKind:=UriKind.Absolute))
                    Dot.Fill = TempImageBrush
                    ARect.Fill = TempImageBrush
                Else
                    Dot.Fill = FindResource("PixelBrushA2")
                    ARect.Fill = FindResource("PixelBrushA2")
                End If
            Case "A3"
                If cb_pt2_A3.SelectedItem IsNot Nothing Then
                    Dim path As String = My.Settings.pt2_foldername & "\" & cb_pt2_A3.SelectedItem
                    Dim TempImageBrush As New ImageBrush()
                    TempImageBrush.ImageSource = New BitmapImage(New Uri(path, uriKind:=UriKind.Absolute))
                    Dot.Fill = TempImageBrush
                    ARect.Fill = TempImageBrush
                Else
                    Dot.Fill = FindResource("PixelBrushA3")
                    ARect.Fill = FindResource("PixelBrushA3")
                End If
            Case "A4"
                If cb_pt2_A4.SelectedItem IsNot Nothing Then
                    Dim path As String = My.Settings.pt2_foldername & "\" & cb_pt2_A4.SelectedItem
                    Dim TempImageBrush As New ImageBrush()
                    TempImageBrush.ImageSource = New BitmapImage(New Uri(path, uriKind:=UriKind.Absolute))
                    Dot.Fill = TempImageBrush
                    ARect.Fill = TempImageBrush
                Else
                    Dot.Fill = FindResource("PixelBrushA4")
                    ARect.Fill = FindResource("PixelBrushA4")
                End If
        End Select

        ' The B side follows the same rule, painting Dot2 and BRect.
        Select Case Mid(lblcomcurcombo.Content, 3, 2)
            Case "B1"
                If cb_pt2_B1.SelectedItem IsNot Nothing Then
                    Dim path As String = My.Settings.pt2_foldername & "\" & cb_pt2_B1.SelectedItem
                    Dim TempImageBrush As New ImageBrush()
                    TempImageBrush.ImageSource = New BitmapImage(New Uri(path, uriKind:=UriKind.Absolute))
                    Dot2.Fill = TempImageBrush
                    BRect.Fill = TempImageBrush
                Else
                    Dot2.Fill = FindResource("PixelBrushB1")
                    BRect.Fill = FindResource("PixelBrushB1")
                End If
            Case "B2"
                If cb_pt2_B2.SelectedItem IsNot Nothing Then
                    Dim path As String = My.Settings.pt2_foldername & "\" & cb_pt2_B2.SelectedItem
                    Dim TempImageBrush As New ImageBrush()
                    TempImageBrush.ImageSource = New BitmapImage(New Uri(path, uriKind:=UriKind.Absolute))
                    Dot2.Fill = TempImageBrush
                    BRect.Fill = TempImageBrush
                Else
                    Dot2.Fill = FindResource("PixelBrushB2")
                    BRect.Fill = FindResource("PixelBrushB2")
                End If
            Case "B3"
                If cb_pt2_B3.SelectedItem IsNot Nothing Then
                    Dim path As String = My.Settings.pt2_foldername & "\" & cb_pt2_B3.SelectedItem
                    Dim TempImageBrush As New ImageBrush()
                    TempImageBrush.ImageSource = New BitmapImage(New Uri(path, uriKind:=UriKind.Absolute))
                    Dot2.Fill = TempImageBrush
                    BRect.Fill = TempImageBrush
                Else
                    Dot2.Fill = FindResource("PixelBrushB3")
                    BRect.Fill = FindResource("PixelBrushB3")
                End If
            Case "B4"
                If cb_pt2_B4.SelectedItem IsNot Nothing Then
                    Dim path As String = My.Settings.pt2_foldername & "\" & cb_pt2_B4.SelectedItem
                    Dim TempImageBrush As New ImageBrush()
                    TempImageBrush.ImageSource = New BitmapImage(New Uri(path, uriKind:=UriKind.Absolute))
                    Dot2.Fill = TempImageBrush
                    BRect.Fill = TempImageBrush
                Else
                    Dot2.Fill = FindResource("PixelBrushB4")
                    BRect.Fill = FindResource("PixelBrushB4")
                End If
        End Select


        Canvas.SetLeft(Dot, newx1)
        Canvas.SetTop(Dot, newy1)
        Canvas.SetLeft(Dot2, newx2)
        Canvas.SetTop(Dot2, newy2)


        ' All three clocks restart together, so each reaction time counts from the moment the pair
        ' appears. MTLWatch running is what lets touches count.
        ResponseWatch.Reset()
        ResponseWatch.Start()
        ResponseWatch2.Reset()
        ResponseWatch2.Start()
        MTLWatch.Reset()
        MTLWatch.Start()

        ' The trial's timestamp is captured at onset, not at the touch.
        lbltrialtimestamp.Content = lblDateTimeString.Content


    End Sub

    ''' <summary>
    ''' Handles a touch on dot A. It blanks the dot, logs A's time, gives feedback and finishes the
    ''' trial once both dots are touched.
    ''' </summary>
    Private Sub circledown()
        Me.Dot.Fill = Brushes.Transparent
        ' A's time always goes to lblFirstRT, whichever dot was touched first. A repeated touch
        ' reads the same value because the watch is already stopped.
        ResponseWatch.Stop()
        lblFirstRT.Content = ResponseWatch.ElapsedMilliseconds

        Me.BeginStoryboard(FindResource("CHpush"))
        ' The sound plays only on the first touch of this dot.
        If dot1touch = False Then
            Try
                My.Computer.Audio.Play(My.Settings.SoundPath1, AudioPlayMode.Background)
            Catch ex As Exception
            End Try
        End If
        dot1touch = True
        ' dot1touch was just set, so this only asks whether B is still untouched, meaning A came
        ' first.
        If (dot2touch = False) And (dot1touch = True) Then
            Me.Check1stA.Visibility = Windows.Visibility.Visible
        End If

        ' The second touch of the pair ends the trial.
        If (dot1touch = True) And (dot2touch = True) Then
            Me.Check2ndA.Visibility = Windows.Visibility.Visible
            lblSubject.Content = subject.Text
            lbltrialnum.Content = trial
            TrialFinish()
        End If
    End Sub 'dot1down

    ''' <summary>
    ''' Mirrors circledown for dot B, writing lblSecondRT and the B checks.
    ''' </summary>
    Private Sub circledown2()
        Me.Dot2.Fill = Brushes.Transparent
        ResponseWatch2.Stop()
        lblSecondRT.Content = ResponseWatch2.ElapsedMilliseconds

        Me.BeginStoryboard(FindResource("CHpush"))
        If dot2touch = False Then
            Try
                My.Computer.Audio.Play(My.Settings.SoundPath2, AudioPlayMode.Background)
            Catch ex As Exception
            End Try
        End If
        dot2touch = True

        ' B came first only if A is still untouched.
        If (dot2touch = True) And (dot1touch = False) Then
            Me.Check1stB.Visibility = Windows.Visibility.Visible
        End If

        If (dot1touch = True) And (dot2touch = True) Then
            Me.Check2ndB.Visibility = Windows.Visibility.Visible
            lblSubject.Content = subject.Text
            lbltrialnum.Content = trial
            TrialFinish()
        End If
    End Sub 'dot2down

    Private Sub pauseplay_Click(sender As Object, e As RoutedEventArgs)
        pauseplaygo()
    End Sub

    ''' <summary>
    ''' Odd presses play, even presses pause. Play shows the current trial's pair afresh, unless an
    ''' ITI still runs, whose end shows it. Pause covers the subject's screen and stops the trial
    ''' clocks, so no touch counts until play.
    ''' </summary>
    Private Sub pauseplaygo()
        ' Counts every press, and its parity tells playing from paused. TrialFinish reads the same
        ' parity.
        blackout = blackout + 1 'the count for pausing
        If blackout Mod 2 <> 0 Then
            Rectangle1.Visibility = Visibility.Hidden
            go.OpacityMask = FindResource("pausebrush1")
            ' During an ITI, TrialFinish shows the next pair itself when the delay ends.
            If Not ITIwatch.IsRunning Then setdot()
        Else
            Rectangle1.Visibility = Visibility.Visible
            go.OpacityMask = playbrush
            ' Stopping MTLWatch here is what makes the touch handlers ignore touches while paused.
            ResponseWatch.Stop()
            ResponseWatch2.Stop()
            MTLWatch.Stop()
        End If
    End Sub

    ''' <summary>
    ''' A touch counts only while the trial's time-limit clock runs. The dots stay on the canvas,
    ''' transparent, through the ITI, so a touch there logs no extra trial.
    ''' </summary>
    Private Sub Dot_MouseDown() Handles Dot.MouseDown
        If MTLWatch.IsRunning Then circledown()
    End Sub

    Private Sub Dot2_MouseDown() Handles Dot2.MouseDown
        If MTLWatch.IsRunning Then circledown2()
    End Sub

    ''' <summary>
    ''' Shuffles the pairing list and joins it into tbPairings once per repetition. Every item is a
    ''' five-character code such as "A1B3.", the slot setdot reads.
    ''' </summary>
    Private Sub Shuffle3(ByRef shuffleArray As Object())
        ' The result is rebuilt from empty on every call.
        rtn5 = ""
        For i = 1 To repeatcount
            ' Swaps each position with a random earlier or same position, in place. Each
            ' repetition starts from the previous repetition's order, and the caller's array keeps
            ' the last order. Four codes with repeatcount 2 give eight codes, 40 characters in
            ' all.
            For n = shuffleArray.Length - 1 To 1 Step -1
                Dim k As Integer = GetRandom(0, n + 1)
                Dim tempValue As Object = shuffleArray(n)
                shuffleArray(n) = shuffleArray(k)
                shuffleArray(k) = tempValue
            Next
            ' String.Join turns each Object item into its string form.
            rtn5 = rtn5 + String.Join("", shuffleArray)
        Next
        tbPairings.Text = rtn5
    End Sub

    ''' <summary>
    ''' Ends a trial: records it, rewards a pair touched in full, waits out the ITI, then shows the
    ''' next pair (unless paused) or, after the last trial, returns a Set session to TransitionPage.
    ''' Callers return at the Await.
    ''' </summary>
    Public Async Sub TrialFinish()
        ' The clock stops before anything else, so touches during logging and the ITI are ignored.
        MTLWatch.Stop()
        RecordData()

        ' The flag is only ever set to True here, and is left as it was otherwise.
        If dot1touch And dot2touch Then My.Settings.Pelletgo = True

        ' ITI is in tenths of a second, as lblITI shows it in ms.
        ITIwatch.Start()
        ' For example, an ITI of 15 waits 1500 ms. ITIwatch runs only during this wait.
        Await Task.Delay(ITI * 100)
        ITIwatch.Stop()
        ITIwatch.Reset()

        ' Clears the order marks that RecordData has already read.
        Check1stA.Visibility = Visibility.Hidden
        Check1stB.Visibility = Visibility.Hidden
        Check2ndA.Visibility = Visibility.Hidden
        Check2ndB.Visibility = Visibility.Hidden

        ' After the last trial outside Set mode, nothing further happens, and trial stays at the
        ' last value.
        If trial >= Val(My.Settings.pt2_trialnum) Then
            If SessionMode = "Set" Then
                NavigationService.Navigate(New Uri("TransitionPage.xaml", UriKind.Relative))
            End If
        Else
            trial = trial + 1
            ' When paused, the next play's setdot shows this trial.
            If blackout Mod 2 <> 0 Then setdot()
        End If
    End Sub

    ''' <summary>
    ''' Adds this trial's line to the DataBox and its row to T1Data..T6Data for the queue slot that
    ''' runs it: which picture was touched first, then the RTs of A and B.
    ''' </summary>
    Private Sub RecordData()
        ' Publishes the trial number being stored.
        QueCurrentTrial = trial
        Dim first As String = "NA"
        ' Only one of the two first-marks can be visible, because each is set only while the other
        ' dot is untouched.
        If Check1stA.Visibility = Visibility.Visible Then first = "A"
        If Check1stB.Visibility = Visibility.Visible Then first = "B"
        ' Seventeen fields in a fixed order, which sets the column layout of both the DataBox
        ' lines and the stored rows.
        Dim row() As String = {lbltrialtimestamp.Content, lblSubject.Content, trial, lblcomcurcombo.Content, lblAName.Content, lblBName.Content,
            first, lblFirstRT.Content, lblSecondRT.Content, lblX1Coor.Content, lblY1Coor.Content, lblX2Coor.Content, lblY2Coor.Content,
            lblarrangement.Content, lblback.Content, lblMTL.Content, lblITI.Content}
        DataBox.AppendText(String.Join(",", row) & vbNewLine)
        DataBox.ScrollToEnd()

        ' The row is handed on with the queue position and the current date-time string.
        StoreQueueRow(CurrentQuePosition, trial, row, lblDateTimeString.Content)
    End Sub

    Private Sub subject_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        ' A new subject restarts numbering, so setdot reads from the start of tbPairings again.
        trial = 1
    End Sub

    Private Sub HomeKey_Click(sender As Object, e As RoutedEventArgs)
        gohome()
    End Sub

    ''' <summary>
    ''' Stops timer1 and raises JustFinished before leaving for the menu page.
    ''' </summary>
    Private Sub gohome()
        timer1.Stop()
        JustFinished = True
        Me.NavigationService.Navigate(New Uri("MenuScreen.xaml", UriKind.Relative))
    End Sub

End Class
