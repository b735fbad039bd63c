Partial Public Class DotProbe
    Inherits Global.System.Windows.Controls.Page

#Region "HouseKeeping"
    ''' <summary>
    ''' Restores the DotProbe_* settings DotProbex1 saved: dot size, duration, ITI, the active
    ''' stimulus folders and the sequence file loaded there. In Set mode the queue's trial count
    ''' applies, the live view opens and the session starts; in Open mode pauseplay starts it.
    ''' </summary>
    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Application.Current.Properties("gflag") = True
        Application.Current.Properties("T" & CurrentQuePosition & "flag") = True
        NUDITI.Value = My.Settings.DotProbe_ITI
        NUDDuration.Value = My.Settings.DotProbe_Duration
        NUDDotSize.Value = My.Settings.DotProbe_DotSize
        subject.DataContext = participantlist
        subject.Text = selectedparticipant
        lblTask.Content = "Dot Probe"
        lblcompid.Content = System.Net.Dns.GetHostName
        lbldbtimestring.Content = Format(Now, "MM-dd-yyyy") & "@" & Format(Now, "HH-mm-ss")
        miniview.Fill = New VisualBrush(HumanScreen)

        ' Loaded comes again when the page is shown again; the columns are added only once.
        If seqtable.Columns.Count = 0 Then
            dtable.Columns.Add("Tag", GetType(String))
            dtable.Columns.Add("Filename", GetType(String))
            dtable1.Columns.Add("Tag", GetType(String))
            dtable1.Columns.Add("Filename", GetType(String))
            seqtable.Columns.Add("Trial", GetType(String))
            seqtable.Columns.Add("Stim 1", GetType(String))
            seqtable.Columns.Add("Stim 2", GetType(String))
            seqtable.Columns.Add("Stim 1 Loc", GetType(String))
            seqtable.Columns.Add("Stim 2 Loc", GetType(String))
            seqtable.Columns.Add("Dot Loc", GetType(String))
        End If

        ' Set 1 tags start at 101, set 2 tags at 501, as DotProbex1 numbers them.
        If My.Settings.DotProbe_Stim1Active Then LoadStim(dtable, My.Settings.DotProbe_Stim1FilePath, 100, tbStimPath, lblstimfile)
        If My.Settings.DotProbe_Stim2Active Then LoadStim(dtable1, My.Settings.DotProbe_Stim2FilePath, 500, tbStimPath1, lblstim2file)
        DolData.DataContext = dtable.DefaultView
        DolData1.DataContext = dtable1.DefaultView

        Dim seqfile As String = My.Settings.DotProbe_SeqFilePathFull
        If IO.File.Exists(seqfile) Then
            SeqPath.Text = IO.Path.GetDirectoryName(seqfile)
            cb_MUI.Items.Clear()
            For Each f As String In IO.Directory.GetFiles(SeqPath.Text)
                cb_MUI.Items.Add(IO.Path.GetFileName(f))
            Next
            cb_MUI.SelectedItem = IO.Path.GetFileName(seqfile)
            But_ManualGo_Click(Nothing, Nothing)
        End If

        If SessionMode = "Set" Then
            lbltrialsetting.Content = My.Settings.DotProbe_TrialNum
            Mtrials = My.Settings.DotProbe_TrialNum
            LiveView.IsSelected = True
            ' The queued session starts at once, as TTT3 and the memory page start theirs.
            pauseplay_Click(Nothing, Nothing)
        End If

        timer1.Start()
        timer1.Interval = 1
    End Sub

    Private Sub LoadStim(table As DataTable, folder As String, tagbase As Integer, pathbox As TextBox, namelabel As Label)
        table.Clear()
        Try
            For Each f As String In IO.Directory.GetFiles(folder)
                table.Rows.Add(tagbase + table.Rows.Count + 1, IO.Path.GetFileName(f))
            Next
        Catch ex As Exception
        End Try
        pathbox.Text = folder
        namelabel.Content = IO.Path.GetFileName(folder)
    End Sub

    Private Sub window_unloading() Handles Me.Unloaded
        timer1.Stop()
        Application.Current.Properties("gflag") = False
        Application.Current.Properties("T" & CurrentQuePosition & "flag") = False
    End Sub

    Private Sub timer1_tick(sender As Object, e As EventArgs) Handles timer1.Elapsed
        ' Elapsed runs on a thread-pool thread, so control access goes through the dispatcher.
        Dispatcher.BeginInvoke(New Action(AddressOf maintimer))
    End Sub

    Private Sub maintimer()
        mydate = Now
        datestring = Format(mydate, "MM-dd-yyyy")
        mytimestring = Format(mydate, "HH-mm-ss")
        lblDateTimeString.Content = datestring & "@" & mytimestring
        lbltrialnum.Content = trial
        QueCurrentTrial = trial
        lbltrials1.Content = Mtrials
        lblSubject.Content = subject.Text
        lblDotSize.Content = NUDDotSize.Value
        lblDuration.Content = NUDDuration.Value
        lblITI.Content = NUDITI.Value
        lbldurationcounter.Content = durationWatch.ElapsedMilliseconds
        lblITIcounter.Content = ITIWatch.ElapsedMilliseconds
    End Sub

    Private Sub HomeKey_Click(sender As Object, e As RoutedEventArgs) Handles HomeKey.Click
        timer1.Stop()
        JustFinished = True
        NavigationService.Navigate(New Uri("MenuScreen.xaml", UriKind.Relative))
    End Sub

    Private Sub subject_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles subject.SelectionChanged
        ' A new subject starts again from the first sequence row.
        trial = 1
    End Sub
#End Region

#Region "Pause / Play"
    Private Sub pauseplay_Click(sender As Object, e As RoutedEventArgs) Handles pauseplay.Click
        If seqactive = False Then
            MsgBox("Stimuli And Input Needed", MsgBoxStyle.OkOnly)
        Else
            pauseplaygo()
        End If
    End Sub

    ''' <summary>
    ''' Odd counts run the session (pause sign shown), even counts pause it behind Rectangle1 (play
    ''' sign shown). A trial cut off by a pause starts again from the start key.
    ''' </summary>
    Private Sub pauseplaygo()
        blackout = blackout + 1
        If blackout Mod 2 <> 0 Then
            Rectangle1.Visibility = Visibility.Hidden
            goback.Visibility = Visibility.Hidden
            go.OpacityMask = FindResource("pausebrush1")
            go.Margin = New Thickness(0, 0, 0, 0)
            pausebrush2.Visibility = Visibility.Visible
            pausebrush3.Visibility = Visibility.Visible
            pausebrush4.Visibility = Visibility.Visible
            pausebrush5.Visibility = Visibility.Visible
            If blackout > 1 Then
                DataBox.Text = DataBox.Text & " , " & Pausewatch.ElapsedMilliseconds & vbCrLf
                Pausewatch.Reset()
            End If
            ' During the ITI, RunITI shows the start key when the interval ends.
            If Not ITIWatch.IsRunning Then
                setstimuli()
                Startkey.Visibility = Visibility.Visible
            End If
        Else
            Rectangle1.Visibility = Visibility.Visible
            goback.Visibility = Visibility.Visible
            go.Margin = New Thickness(10, 0, 0, 0)
            go.OpacityMask = playbrush
            pausebrush2.Visibility = Visibility.Hidden
            pausebrush3.Visibility = Visibility.Hidden
            pausebrush4.Visibility = Visibility.Hidden
            pausebrush5.Visibility = Visibility.Hidden
            ResponseWatch.Stop()
            ResponseWatch.Reset()
            DataBox.Text = DataBox.Text & "      pause"
            Pausewatch.Start()
        End If
    End Sub
#End Region

#Region "Trial"
    ''' <summary>
    ''' The full path of a stimulus tag: tags from 501 are rows of set 2, the others of set 1.
    ''' </summary>
    Private Function StimFile(tag As String) As String
        If Val(tag) >= 501 Then Return tbStimPath1.Text & "\" & dtable1.Rows(Val(tag) - 501)(1)
        Return tbStimPath.Text & "\" & dtable.Rows(Val(tag) - 101)(1)
    End Function

    ''' <summary>
    ''' The start key begins the trial of sequence row trial: both pictures show, stimulus 1 on the
    ''' side its location names (a location starting with L is left), stimulus 2 on the other.
    ''' </summary>
    Private Sub Startkey_MouseEnter(sender As Object, e As MouseEventArgs) Handles Startkey.MouseEnter
        setstimuli()
        Dim row As DataRow = seqtable.Rows(trial - 1)
        Dim file1 As String = StimFile(row(1))
        Dim file2 As String = StimFile(row(2))
        lblstim1tag.Content = row(1)
        lblstim2tag.Content = row(2)
        lblstim1.Content = IO.Path.GetFileName(file1)
        lblstim2.Content = IO.Path.GetFileName(file2)
        lblstim1side.Content = row(3)
        lblstim2side.Content = row(4)
        lblDotSide.Content = row(5)
        Dim pic1 As New ImageBrush(New BitmapImage(New Uri(file1, UriKind.Absolute)))
        Dim pic2 As New ImageBrush(New BitmapImage(New Uri(file2, UriKind.Absolute)))
        If UCase(Trim(row(3))).StartsWith("L") Then
            RectLeft.Fill = pic1
            RectRight.Fill = pic2
        Else
            RectLeft.Fill = pic2
            RectRight.Fill = pic1
        End If
        RectLeft.Visibility = Visibility.Visible
        RectRight.Visibility = Visibility.Visible
        RectState = 2
        durationWatch.Start()
        RunDelay()
    End Sub

    Private Async Function DelayDuration() As Task
        Await Task.Delay(CInt(NUDDuration.Value))
    End Function

    ''' <summary>
    ''' After Duration ms the pictures go and the dot shows on the side of the row's dot location.
    ''' </summary>
    Public Async Sub RunDelay()
        Await DelayDuration()
        durationWatch.Stop()
        durationWatch.Reset()
        RectLeft.Visibility = Visibility.Hidden
        RectRight.Visibility = Visibility.Hidden
        If UCase(Trim(lblDotSide.Content)).StartsWith("L") Then
            DotLeft.Visibility = Visibility.Visible
        Else
            DotRight.Visibility = Visibility.Visible
        End If
        ring1.EndAngle = 360.0
        RectState = 3
        ResponseWatch.Start()
    End Sub

    Private Sub Dot_MouseEnter(sender As Object, e As MouseEventArgs) Handles DotLeft.MouseEnter, DotRight.MouseEnter
        If RectState = 3 Then
            ResponseWatch.Stop()
            RT = ResponseWatch.ElapsedMilliseconds
            lblRT.Content = RT
            DotLeft.Visibility = Visibility.Hidden
            DotRight.Visibility = Visibility.Hidden
            ring2.EndAngle = 360.0
            Rect_LVcheck.Visibility = Visibility.Visible
            RectState = 4
            TrialFinish()
        End If
    End Sub

    Public Sub TrialFinish()
        RecordData()
        ' Appends the 22 fields, 0 to 21, of this trial as one comma-separated line.
        DataBox.Text = DataBox.Text & tdata(trial, 0) & "," & tdata(trial, 1) & "," & tdata(trial, 2) & "," & tdata(trial, 3) & "," & tdata(trial, 4) & "," & tdata(trial, 5) & "," & tdata(trial, 6) & "," & tdata(trial, 7) & "," & tdata(trial, 8) & "," & tdata(trial, 9) & "," & tdata(trial, 10) & "," & tdata(trial, 11) & "," & tdata(trial, 12) & "," & tdata(trial, 13) & "," & tdata(trial, 14) & "," & tdata(trial, 15) & "," & tdata(trial, 16) & "," & tdata(trial, 17) & "," & tdata(trial, 18) & "," & tdata(trial, 19) & "," & tdata(trial, 20) & "," & tdata(trial, 21) & "," & vbNewLine
        DataBox.ScrollToEnd()
        My.Settings.Pelletgo = True
        correctnum += 1
        lbl_LVcorrectnum.Content = correctnum
        lbl_LVtrial1.Content = trial
        ring3.EndAngle = 360.0
        ITIWatch.Start()
        RunITI()
    End Sub

    Private Async Function DelayITI() As Task
        Await Task.Delay(CInt(NUDITI.Value))
    End Function

    Public Async Sub RunITI()
        Await DelayITI()
        ITIWatch.Stop()
        ITIWatch.Reset()
        ring3.EndAngle = 0.0
        ring2.EndAngle = 0.0
        Rect_LVcheck.Visibility = Visibility.Hidden
        SetLV = True
        If lbltrialnum.Content = lbltrials1.Content Then   'When session end
            If SessionMode = "Set" Then
                NavigationService.Navigate(New Uri("TransitionPage.xaml", UriKind.Relative))
            End If
        Else
            trial += 1
            lblRT.Content = ""
            Startkey.Visibility = Visibility.Visible
        End If
    End Sub
#End Region

End Class
