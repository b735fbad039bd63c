Imports System.Threading.Thread
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Threading
Imports System.Windows.Media.Animation
Imports Phidget22
Imports MahApps.Metro

Partial Public Class PrefTest4
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' This handler and the per-letter handlers below all handle the same MouseDown events.
    ''' </summary>
    Private Sub stimclick() Handles RectStimA.MouseDown, RectStimB.MouseDown, RectStimC.MouseDown, RectStimD.MouseDown 'Handles the animation after a stimulus click
        Me.BeginStoryboard(Me.FindResource("CHpush"))
        My.Computer.Audio.Play("Stimuli/Click.Wav", AudioPlayMode.Background)
        ' Counts every stimulus touch. The per-letter handlers read this to label the touch order
        ' 1 to 4.
        stimtouchcount = stimtouchcount + 1
        ' The first touch stops the response timer, and later touches in the same trial leave it
        ' stopped.
        ResponseWatch.Stop()
    End Sub

    Private Sub StimA_Click() Handles RectStimA.MouseDown
        RectStimA.Visibility = Visibility.Hidden
        lblStimChoice.Content = lblStimA.Content
        lblstimchoice1.Content = "A"
        ' stimtouchcount is incremented by stimclick on the same MouseDown. A count above 4 leaves
        ' the order label unchanged.
        Select Case stimtouchcount
            Case 1
                lblStimAxx.Content = "1"
            Case 2
                lblStimAxx.Content = "2"
            Case 3
                lblStimAxx.Content = "3"
            Case 4
                lblStimAxx.Content = "4"
        End Select
        ' checktouch hides all four stimuli and calls TrialFinish, so a single touch ends the
        ' trial. The Out rectangle becomes visible only after TrialFinish has run.
        checktouch()
        Rect_StimAOut.Visibility = Visibility.Visible
    End Sub

    Private Sub StimB_Click() Handles RectStimB.MouseDown
        RectStimB.Visibility = Visibility.Hidden
        lblStimChoice.Content = lblStimB.Content
        lblstimchoice1.Content = "B"
        Select Case stimtouchcount
            Case 1
                lblStimBxx.Content = "1"
            Case 2
                lblStimBxx.Content = "2"
            Case 3
                lblStimBxx.Content = "3"
            Case 4
                lblStimBxx.Content = "4"
        End Select
        checktouch()
        Rect_StimBOut.Visibility = Visibility.Visible
    End Sub

    Private Sub StimC_Click() Handles RectStimC.MouseDown
        RectStimC.Visibility = Visibility.Hidden
        lblStimChoice.Content = lblStimC.Content
        lblstimchoice1.Content = "C"
        Select Case stimtouchcount
            Case 1
                lblStimCxx.Content = "1"
            Case 2
                lblStimCxx.Content = "2"
            Case 3
                lblStimCxx.Content = "3"
            Case 4
                lblStimCxx.Content = "4"
        End Select
        checktouch()
        Rect_StimCOut.Visibility = Visibility.Visible
    End Sub

    Private Sub StimD_Click() Handles RectStimD.MouseDown
        RectStimD.Visibility = Visibility.Hidden
        lblStimChoice.Content = lblStimD.Content
        lblstimchoice1.Content = "D"
        Select Case stimtouchcount
            Case 1
                lblStimDxx.Content = "1"
            Case 2
                lblStimDxx.Content = "2"
            Case 3
                lblStimDxx.Content = "3"
            Case 4
                lblStimDxx.Content = "4"
        End Select
        checktouch()
        Rect_StimDOut.Visibility = Visibility.Visible
    End Sub

    Private Sub checktouch()
        RectStimA.Visibility = Visibility.Hidden 'reset stimulus visibility
        RectStimB.Visibility = Visibility.Hidden
        RectStimC.Visibility = Visibility.Hidden
        RectStimD.Visibility = Visibility.Hidden

        Select Case lblstimnumber.Content
            Case "1"

            Case "2"

            Case "3"

            Case "4"

        End Select
        TrialFinish()
    End Sub

    ''' <summary>
    ''' Clears only the Rect_Stim images. The RectStim touch targets keep their visibility.
    ''' </summary>
    Private Sub Finish()
        Rect_StimA.Fill = Brushes.Transparent 'Reset stimulus fill (image)
        Rect_StimB.Fill = Brushes.Transparent
        Rect_StimC.Fill = Brushes.Transparent
        Rect_StimD.Fill = Brushes.Transparent
    End Sub

    Private Sub pauseplay_Click(sender As Object, e As RoutedEventArgs) Handles pauseplay.Click
        ' seqactive is set only after a sequence file loads without error, so the button refuses
        ' to start until then.
        If seqactive = False Then
            MsgBox("Stimuli And Input Needed", MsgBoxStyle.OkOnly) 'Check if we're ready to begin
        ElseIf seqactive = True Then
            pauseplaygo()
        End If
    End Sub

    Private Sub pauseplaygo()
        blackout = blackout + 1 'the count for pausing
        If ITIFlag = True Then 'if we are in ITI (rather than delay)
            ' Parity decides the direction, so press 1 pauses, press 2 resumes and press 3 pauses
            ' again.
            If blackout Mod 2 <> 0 Then 'if it is not reached by pressing pause, or just after giving a reinforcer
                'resume from reinforcement. I can't get the screen to blackout properly, or rather, I haven't been able to restart from a paused reinforcement state
                ITIWatch.Stop()
                Rectangle1.Visibility = Visibility.Visible
                goback.Visibility = Visibility.Visible
                go.Margin = New Thickness(10, 0, 0, 0)
                go.OpacityMask = playbrush
                pausebrush2.Visibility = Visibility.Hidden
                pausebrush3.Visibility = Visibility.Hidden
                pausebrush4.Visibility = Visibility.Hidden
                pausebrush5.Visibility = Visibility.Hidden
                DataBox.Text = DataBox.Text + "      ITI pause"

                ' Restarted so each pause is timed from its own start, including after the
                ' first two resumes, which log no time.
                Pausewatch.Restart()
            End If
            If blackout Mod 2 = 0 Then 'press pause button again to resume
                ' ITIWatch is reset rather than restarted, so resuming does not finish the rest of
                ' the interval. The steps below go straight on to the next trial or end the
                ' session.
                ITIWatch.Reset()
                Rectangle1.Visibility = Visibility.Hidden
                goback.Visibility = Visibility.Hidden
                go.OpacityMask = Me.FindResource("pausebrush1")
                go.Margin = New Thickness(0, 0, 0, 0)
                pausebrush2.Visibility = Visibility.Visible
                pausebrush3.Visibility = Visibility.Visible
                pausebrush4.Visibility = Visibility.Visible
                pausebrush5.Visibility = Visibility.Visible
                ' Pause times are logged only from count 6 on, so the first two pause/resume pairs
                ' write the pause marker with no time. For example, count 6 finishes the line as "
                ' ITI pause , 3250" followed by a line break.
                If blackout > 4 Then 'Pausewatch can be used for trials and sessions
                    ' ElapsedMilliseconds is a Long, so narrowing it to Integer throws once a
                    ' pause passes Integer.MaxValue ms, about 24.8 days.
                    Dim PauseTime As Integer = Pausewatch.ElapsedMilliseconds
                    DataBox.Text = DataBox.Text + " , " + CStr(PauseTime) + vbCrLf
                    Pausewatch.Stop()
                    Pausewatch.Reset()
                End If
                If seqactive = True Then
                    ITIWatch.Stop()
                    ITIWatch.Reset()
                    ITIFlag = False
                    ring3.EndAngle = 0
                    SetLV = True 'Called in go button (pauses only occur after an ITI ring - so while the ring is not moving, move other animations to original state
                    ' lbltrials1 holds the line count of the loaded file, so this matches on the
                    ' last row. In Open mode nothing more happens on that resume.
                    If lbltrialnum.Content = lbltrials1.Content Then
                        If SessionMode = "Set" Then
                            NavigationService.Navigate(New System.Uri("TransitionPage.xaml", UriKind.Relative))

                        End If
                    Else
                        ' Only reached while rows remain. ITIFlag is already False, so the next
                        ' pause press takes the trial branch.
                        trial = trial + 1 'Move to the next trial with a beep and go
                        setstimuli()
                        NewTrialGo()
                        lblRT.Content = ""
                    End If
                End If
            End If
        Else 'If the trial is active - exactly the same as when the session is active
            If blackout Mod 2 <> 0 Then
                Rectangle1.Visibility = Visibility.Visible
                goback.Visibility = Visibility.Visible
                go.Margin = New Thickness(10, 0, 0, 0)
                go.OpacityMask = playbrush
                pausebrush2.Visibility = Visibility.Hidden
                pausebrush3.Visibility = Visibility.Hidden
                pausebrush4.Visibility = Visibility.Hidden
                pausebrush5.Visibility = Visibility.Hidden
                ' Pausing mid-trial resets both timers, so the response time measured before the
                ' pause is lost.
                ResponseWatch.Stop()
                ResponseWatch.Reset()
                ITIWatch.Stop()
                ITIWatch.Reset()
                DataBox.Text = DataBox.Text + "      pause"

                Pausewatch.Restart()

            End If
            If blackout Mod 2 = 0 Then
                ' In Open mode every mid-trial resume plays the start beep. Set mode resumes
                ' silently.
                If SessionMode = "Open" Then
                    My.Computer.Audio.Play("Stimuli/TransitionBeep.Wav", AudioPlayMode.Background) 'Start beep
                End If

                Rectangle1.Visibility = Visibility.Hidden
                goback.Visibility = Visibility.Hidden
                go.OpacityMask = Me.FindResource("pausebrush1")
                go.Margin = New Thickness(0, 0, 0, 0)
                pausebrush2.Visibility = Visibility.Visible
                pausebrush3.Visibility = Visibility.Visible
                pausebrush4.Visibility = Visibility.Visible
                pausebrush5.Visibility = Visibility.Visible
                If blackout > 4 Then
                    Dim PauseTime As Integer = Pausewatch.ElapsedMilliseconds
                    DataBox.Text = DataBox.Text + " , " + CStr(PauseTime) + vbCrLf
                    Pausewatch.Stop()
                    Pausewatch.Reset()
                End If
                ' setstimuli runs on resume only at count 4, which is the second resume of the
                ' session.
                If blackout = 4 Then
                    setstimuli()
                End If
                If seqactive = True Then

                    NewTrialGo()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shuffles the passed array in place. The outer loop on z runs once.
    ''' </summary>
    Sub Shuffle(ByRef shuffleArray As Object()) 'getting random numbers for stimulus location
        Dim strSearch As String = ""
        For z As Integer = 1 To 1 'to repeat the stimuli location randomization a given number of times. I can just make the 1 a 0
            Dim Lc As Integer
            Dim newPos As Integer
            Dim tmpValue As Object
            For Lc = 0 To shuffleArray.Length - 1
                newPos = GetRandom(Lc, shuffleArray.Length)
                tmpValue = shuffleArray(Lc)
                shuffleArray(Lc) = shuffleArray(newPos)
                shuffleArray(newPos) = tmpValue
            Next

            ' Lists POSshuffle, not shuffleArray, so tbLoc1 shows the shuffle only when POSshuffle
            ' itself was passed. If POSshuffle is Nothing this throws.
            For Each strItem As String In POSshuffle 'this is just a test for making the random numbers work properly - the first 8 outcomes of the first list of numbers are set in the setstimuli module.
                Console.WriteLine(strItem) 'FYI this is console.writeline
                strSearch = strSearch & strItem 'You cannot see which numbers go where in the list
            Next
            tbLoc1.Text = strSearch 'this is just for checking. You can fiddle with it to see the numbers better. Normally I would make the tablox invisible and put in in a user control
        Next
    End Sub
    ''' <summary>
    ''' Same steps as Shuffle, but the listing reads POSshuffle1 into tbLoc1square.
    ''' </summary>
    Sub Shuffle1(ByRef shuffleArray As Object())
        Dim strSearch As String = ""
        For z As Integer = 1 To 1 'to repeat the stimuli location randomization a given number of times. I can just make the 1 a 0
            Dim Lc As Integer
            Dim newPos As Integer
            Dim tmpValue As Object
            For Lc = 0 To shuffleArray.Length - 1
                newPos = GetRandom(Lc, shuffleArray.Length)
                tmpValue = shuffleArray(Lc)
                shuffleArray(Lc) = shuffleArray(newPos)
                shuffleArray(newPos) = tmpValue
            Next

            For Each strItem As String In POSshuffle1
                Console.WriteLine(strItem)
                strSearch = strSearch & strItem
            Next
            tbLoc1square.Text = strSearch
        Next
    End Sub
    ''' <summary>
    ''' Same steps as Shuffle, but the listing reads POSshuffle2 into tbLoc1diamond.
    ''' </summary>
    Sub Shuffle2(ByRef shuffleArray As Object())
        Dim strSearch As String = ""
        For z As Integer = 1 To 1 'to repeat the stimuli location randomization a given number of times. I can just make the 1 a 0
            Dim Lc As Integer
            Dim newPos As Integer
            Dim tmpValue As Object
            For Lc = 0 To shuffleArray.Length - 1
                newPos = GetRandom(Lc, shuffleArray.Length)
                tmpValue = shuffleArray(Lc)
                shuffleArray(Lc) = shuffleArray(newPos)
                shuffleArray(newPos) = tmpValue
            Next

            For Each strItem As String In POSshuffle2
                Console.WriteLine(strItem)
                strSearch = strSearch & strItem
            Next
            tbLoc1diamond.Text = strSearch
        Next
    End Sub
    ''' <summary>
    ''' Same steps as Shuffle, but the listing reads POSshuffle3 into tbLocrectangle.
    ''' </summary>
    Sub Shuffle3(ByRef shuffleArray As Object())
        Dim strSearch As String = ""
        For z As Integer = 1 To 1 'to repeat the stimuli location randomization a given number of times. I can just make the 1 a 0
            Dim Lc As Integer
            Dim newPos As Integer
            Dim tmpValue As Object
            For Lc = 0 To shuffleArray.Length - 1
                newPos = GetRandom(Lc, shuffleArray.Length)
                tmpValue = shuffleArray(Lc)
                shuffleArray(Lc) = shuffleArray(newPos)
                shuffleArray(newPos) = tmpValue
            Next

            For Each strItem As String In POSshuffle3
                Console.WriteLine(strItem)
                strSearch = strSearch & strItem
            Next
            tbLocrectangle.Text = strSearch
        Next
    End Sub
    ''' <summary>
    ''' Same steps as Shuffle, but the listing reads POSshuffle4 into tbLocrow3.
    ''' </summary>
    Sub Shuffle4(ByRef shuffleArray As Object())
        Dim strSearch As String = ""
        For z As Integer = 1 To 1 'to repeat the stimuli location randomization a given number of times. I can just make the 1 a 0
            Dim Lc As Integer
            Dim newPos As Integer
            Dim tmpValue As Object
            For Lc = 0 To shuffleArray.Length - 1
                newPos = GetRandom(Lc, shuffleArray.Length)
                tmpValue = shuffleArray(Lc)
                shuffleArray(Lc) = shuffleArray(newPos)
                shuffleArray(newPos) = tmpValue
            Next

            For Each strItem As String In POSshuffle4
                Console.WriteLine(strItem)
                strSearch = strSearch & strItem
            Next
            tbLocrow3.Text = strSearch
        Next
    End Sub
    ''' <summary>
    ''' Same steps as Shuffle, but the listing reads POSshuffle5 into tbLoccol3.
    ''' </summary>
    Sub Shuffle5(ByRef shuffleArray As Object())
        Dim strSearch As String = ""
        For z As Integer = 1 To 1 'to repeat the stimuli location randomization a given number of times. I can just make the 1 a 0
            Dim Lc As Integer
            Dim newPos As Integer
            Dim tmpValue As Object
            For Lc = 0 To shuffleArray.Length - 1
                newPos = GetRandom(Lc, shuffleArray.Length)
                tmpValue = shuffleArray(Lc)
                shuffleArray(Lc) = shuffleArray(newPos)
                shuffleArray(newPos) = tmpValue
            Next

            For Each strItem As String In POSshuffle5
                Console.WriteLine(strItem)
                strSearch = strSearch & strItem
            Next
            tbLoccol3.Text = strSearch
        Next
    End Sub
    ''' <summary>
    ''' Same steps as Shuffle, but the listing reads POSshuffle6 into tbLocrow2.
    ''' </summary>
    Sub Shuffle6(ByRef shuffleArray As Object())
        Dim strSearch As String = ""
        For z As Integer = 1 To 1 'to repeat the stimuli location randomization a given number of times. I can just make the 1 a 0
            Dim Lc As Integer
            Dim newPos As Integer
            Dim tmpValue As Object
            For Lc = 0 To shuffleArray.Length - 1
                newPos = GetRandom(Lc, shuffleArray.Length)
                tmpValue = shuffleArray(Lc)
                shuffleArray(Lc) = shuffleArray(newPos)
                shuffleArray(newPos) = tmpValue
            Next

            For Each strItem As String In POSshuffle6
                Console.WriteLine(strItem)
                strSearch = strSearch & strItem
            Next
            tbLocrow2.Text = strSearch
        Next
    End Sub
    ''' <summary>
    ''' Same steps as Shuffle, but the listing reads POSshuffle7 into tbLoccol2.
    ''' </summary>
    Sub Shuffle7(ByRef shuffleArray As Object())
        Dim strSearch As String = ""
        For z As Integer = 1 To 1 'to repeat the stimuli location randomization a given number of times. I can just make the 1 a 0
            Dim Lc As Integer
            Dim newPos As Integer
            Dim tmpValue As Object
            For Lc = 0 To shuffleArray.Length - 1
                newPos = GetRandom(Lc, shuffleArray.Length)
                tmpValue = shuffleArray(Lc)
                shuffleArray(Lc) = shuffleArray(newPos)
                shuffleArray(newPos) = tmpValue
            Next

            For Each strItem As String In POSshuffle7
                Console.WriteLine(strItem)
                strSearch = strSearch & strItem
            Next
            tbLoccol2.Text = strSearch
        Next
    End Sub

    Private Sub But_ManualGo_Click(sender As Object, e As RoutedEventArgs) Handles But_ManualGo.Click
        Try
            AorM = "M" 'we are running a manual sequence
            Dim str_filename As String 'we need to read the input file (csv) into an array
            str_filename = SeqPath.Text + "\" & cb_MUI.SelectedItem 'string for the file name
            ' The file is read twice, once for the line count and once for the split rows. Every
            ' line needs at least five comma-separated fields, because a shorter line throws and
            ' ends in the "Select an Input File" message.
            Dim line_count As Integer = IO.File.ReadAllLines(str_filename).Length 'to get the number of lines (and therefore the number of arrays)
            Dim sequence = IO.File.ReadLines(str_filename).[Select](Function(x) x.Split(","c)).ToArray() 'The array conversion
            ' The table is cleared before rows are added, so a load that fails partway leaves it
            ' partly filled while seqactive keeps its earlier value.
            seqtable.Clear() 'if we had a sequence already in file (test), we clear it the table
            For i As Integer = 0 To line_count - 1
                Dim newRow As DataRow = seqtable.NewRow()
                ' Two leading spaces are prepended to the first column only.
                newRow(0) = "  " + sequence(i)(0) 'then fill the table with the sequence information
                newRow(1) = sequence(i)(1)
                newRow(2) = sequence(i)(2)
                newRow(3) = sequence(i)(3)
                newRow(4) = sequence(i)(4)
                seqtable.Rows.Add(newRow)
            Next
            ' The stimulus count comes from the second line only, columns 2 to 4. For example,
            ' "x,y,NA,NA,NA" gives 1 and "x,y,b,NA,NA" gives 2. A mix matching none of the four
            ' patterns, such as NA in column 2 but not in column 3, keeps the previous count. A
            ' file with fewer than two lines throws here.
            If sequence(1)(2) = "NA" And sequence(1)(3) = "NA" And sequence(1)(4) = "NA" Then lblstimnumber.Content = "1"
            If sequence(1)(2) <> "NA" And sequence(1)(3) = "NA" And sequence(1)(4) = "NA" Then lblstimnumber.Content = "2"
            If sequence(1)(2) <> "NA" And sequence(1)(3) <> "NA" And sequence(1)(4) = "NA" Then lblstimnumber.Content = "3"
            If sequence(1)(2) <> "NA" And sequence(1)(3) <> "NA" And sequence(1)(4) <> "NA" Then lblstimnumber.Content = "4"
            SeqDataGrid.Items.Refresh()
            SeqDataGrid.DataContext = seqtable.DefaultView
            SeqDataGrid.Columns(0).Width = 80
            SeqDataGrid.Columns(1).Width = 50
            SeqDataGrid.Columns(2).Width = 50
            SeqDataGrid.Columns(3).Width = 50
            SeqDataGrid.Columns(4).Width = 50
            ' The trial total is every line in the file, including the first. It is compared
            ' against lbltrialnum to detect the last trial.
            lbltrials1.Content = line_count
            RB1.IsChecked = True
            seqactive = True 'we can start
            ' Keeps the text after the last backslash, so "D:\seq\run1.csv" gives "run1.csv".
            lblseqfile.Content = str_filename.Substring(str_filename.LastIndexOf("\") + 1, (str_filename.Length - str_filename.LastIndexOf("\") - 1)) 'parsing label with test filename
        Catch ex As Exception
            MsgBox("Select an Input File", MsgBoxStyle.OkOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a random permutation of the characters. Each input character appears exactly once in
    ''' the result, and an empty input returns an empty string.
    ''' </summary>
    Private Function ShuffleString(ByVal strInput As String) As String
        Dim strSearch As String = ""
        Dim objRandom As New Random()
        Dim intIndex As Integer

        While strInput.Length > 0
            ' The upper bound of Next is exclusive, so the index always falls inside the remaining
            ' characters. For example, with "abc" left, the index is 0, 1 or 2.
            intIndex = objRandom.Next(0, strInput.Length)
            strSearch += strInput.Substring(intIndex, 1)
            strInput = strInput.Remove(intIndex, 1)
        End While

        Return strSearch
    End Function

    ''' <summary>
    ''' Both reinforcement selectors share the same partial refresh, so a change to either one
    ''' updates the same settings.
    ''' </summary>
    Private Sub cb_Reinforcement_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_Reinforcement.SelectionChanged
        partialreupdate()
    End Sub

    Private Sub cb_ReinforcementType_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_ReinforcementType.SelectionChanged
        partialreupdate()
    End Sub

End Class
