' Sets up and runs a two-choice trial session. setupimages fills eight picker lists from an image
' folder and restores the saved choices, and Shuffle3 writes the shuffled pairing list into
' tbPairings. setdot reads the current pairing from that text, fills and places Dot and Dot2, and
' starts both response clocks. A touch on either dot goes through circledown or circledown2, which
' stop both clocks and call TrialFinish; TrialFinish records the row, waits out the ITI and calls
' setdot again. The trial counter, the touch flags and tbPairings are shared state, so pairings
' must be written before the first setdot.
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Windows.Media.Animation

Partial Public Class PrefTest1
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' Restores the picture setup from My.Settings: the folder, the eight picture choices, the
    ''' arrangement, background, ITI and MTL indexes, the repeat count and the layout radio buttons.
    ''' </summary>
    Private Sub setupimages()


        lblpt1folderpath.Content = My.Settings.pt1_foldername

        ' Any error while listing the folder is swallowed, so the lists may stay empty; the saved
        ' selections and indexes below are still applied either way.
        Try
            Dim dirinfo() As String = Directory.GetFiles(lblpt1folderpath.Content)

            For Each File As String In dirinfo
                ' The test ignores case and looks only at the file's extension.
                If IsPictureFile(File) Then

                    ' Adds only the file name, the part after the last backslash; setdot later
                    ' rebuilds the full path from pt1_foldername, so the two must name the same
                    ' folder.
                    cb_pt1_A1.Items.Add(File.Substring(File.LastIndexOf("\") + 1, File.Length - File.LastIndexOf("\") - 1))
                    cb_pt1_A2.Items.Add(File.Substring(File.LastIndexOf("\") + 1, File.Length - File.LastIndexOf("\") - 1))
                    cb_pt1_A3.Items.Add(File.Substring(File.LastIndexOf("\") + 1, File.Length - File.LastIndexOf("\") - 1))
                    cb_pt1_A4.Items.Add(File.Substring(File.LastIndexOf("\") + 1, File.Length - File.LastIndexOf("\") - 1))


                    cb_pt1_B1.Items.Add(File.Substring(File.LastIndexOf("\") + 1, File.Length - File.LastIndexOf("\") - 1))
                    cb_pt1_B2.Items.Add(File.Substring(File.LastIndexOf("\") + 1, File.Length - File.LastIndexOf("\") - 1))
                    cb_pt1_B3.Items.Add(File.Substring(File.LastIndexOf("\") + 1, File.Length - File.LastIndexOf("\") - 1))
                    cb_pt1_B4.Items.Add(File.Substring(File.LastIndexOf("\") + 1, File.Length - File.LastIndexOf("\") - 1))




                End If
            Next



        Catch ex As Exception

        End Try

        ' Each saved name is matched against the file names just added, so the restored choice
        ' depends on that file still being in the folder.
        cb_pt1_A1.SelectedItem = My.Settings.pt1_A1
        cb_pt1_A2.SelectedItem = My.Settings.pt1_A2
        cb_pt1_A3.SelectedItem = My.Settings.pt1_A3
        cb_pt1_A4.SelectedItem = My.Settings.pt1_A4


        cb_pt1_B1.SelectedItem = My.Settings.pt1_B1
        cb_pt1_B2.SelectedItem = My.Settings.pt1_B2
        cb_pt1_B3.SelectedItem = My.Settings.pt1_B3
        cb_pt1_B4.SelectedItem = My.Settings.pt1_B4


        cb_PT1_Arr.SelectedIndex = My.Settings.pt1_arrangement
        cb_PT1_Back.SelectedIndex = My.Settings.pt1_Backcolor
        cb_pt1_ITI.SelectedIndex = My.Settings.pt1_ITI
        cb_MTL.SelectedIndex = My.Settings.pt1_MTL
        ' The saved repetition is a list index, so index 0 runs the pairing list once.
        repeatcount = My.Settings.pt1_loopcount + 1

        ' Each letter stands for one layout: the radio button sets how many pictures are shown,
        ' and the checkboxes set which dividers between neighbouring positions are on. For
        ' example, "G" picks RB_PT1_3 with both the 1–2 and 2–3 dividers. Any other value changes
        ' no control.
        Select Case My.Settings.prefFC_stateindex

            Case "A"
                RB_PT1_1.IsChecked = True
            Case "B"
                RB_PT1_2.IsChecked = True
            Case "C"
                RB_PT1_2.IsChecked = True
                CB12_Divider.IsChecked = True
            Case "D"
                RB_PT1_3.IsChecked = True
            Case "E"
                RB_PT1_3.IsChecked = True
                CB12_Divider.IsChecked = True
            Case "F"
                RB_PT1_3.IsChecked = True
                CB23_Divider.IsChecked = True
            Case "G"
                RB_PT1_3.IsChecked = True
                CB12_Divider.IsChecked = True
                CB23_Divider.IsChecked = True
            Case "H"
                RB_PT1_4.IsChecked = True
            Case "I"
                RB_PT1_4.IsChecked = True
                CB12_Divider.IsChecked = True
            Case "J"
                RB_PT1_4.IsChecked = True
                CB23_Divider.IsChecked = True
            Case "K"
                RB_PT1_4.IsChecked = True
                CB34_Divider.IsChecked = True
            Case "L"
                RB_PT1_4.IsChecked = True
                CB12_Divider.IsChecked = True
                CB23_Divider.IsChecked = True
            Case "M"
                RB_PT1_4.IsChecked = True
                CB12_Divider.IsChecked = True
                CB34_Divider.IsChecked = True
            Case "N"
                RB_PT1_4.IsChecked = True
                CB23_Divider.IsChecked = True
                CB34_Divider.IsChecked = True
            Case "O"
                RB_PT1_4.IsChecked = True
                CB12_Divider.IsChecked = True
                CB23_Divider.IsChecked = True
                CB34_Divider.IsChecked = True

        End Select


    End Sub

    Private Sub docombinatorics()


    End Sub

    ''' <summary>
    ''' Shuffles the array in place once per repeat and appends each round's order to rtn5, so
    ''' tbPairings ends up holding repeatcount rounds end to end. Each item's text is pasted as-is,
    ''' with no separator added here.
    ''' </summary>
    Private Sub Shuffle3(ByRef shuffleArray As Object())

        ' Cleared only before the outer loop, so later rounds add to earlier ones rather than
        ' replacing them.
        rtn5 = ""
        For i = 1 To repeatcount


            Dim newindex, k As Integer
            Dim tempValue As Object

            'Go through the array as usual, while
            'Randomly changing the current value
            For newindex = 0 To shuffleArray.Length - 1
                ' The swap partner is drawn from newindex upward, so each slot swaps only with
                ' itself or a later slot; earlier slots keep the values they already have.
                k = GetRandom(newindex, shuffleArray.Length)
                tempValue = shuffleArray(newindex)
                shuffleArray(newindex) = shuffleArray(k)
                shuffleArray(k) = tempValue
            Next

            For Each item As String In shuffleArray
                Console.WriteLine(item)
                rtn5 = rtn5 + item

            Next
            ' Rewritten after every round; only the text after the last round matters, since it
            ' holds all the rounds.
            tbPairings.Text = rtn5

        Next
    End Sub

    ''' <summary>
    ''' Sets up one trial: clears the touch flags, picks dot positions by arrangement, reads the
    ''' current and next pairings from tbPairings, fills both dots with their pictures, places them,
    ''' and restarts both response clocks.
    ''' </summary>
    Private Sub setdot()

        Dot1touch = False
        Dot2touch = False
        Dim newrandx = New Integer

        Dim newrandy = New Integer
        Dim newrandx2 = New Integer
        Dim newrandy2 = New Integer
        ' Index 0 means random positions; index 1 means a fixed left or right pair. For any other
        ' index, both positions stay 0 and the coordinate labels keep their old values.
        If cb_PT1_Arr.SelectedIndex = 0 Then
            lblarrangement.Content = "Scattered"
generatecircleloc:
            ' The top-left corner is kept at least 50 units in from each edge of a 1024 by 768
            ' area, once the dot's own size is allowed for.
            newrandx = GetRandom(50, 1024 - (Dot.Width + 50))
            newrandy = GetRandom(50, 768 - (Dot.Height + 50))
            newrandx2 = GetRandom(50, 1024 - (Dot.Width + 50))
            newrandy2 = GetRandom(50, 768 - (Dot.Height + 50))



            'create rectangles around each circle
            Dim rect1 = New Rect(newrandx, newrandy, 400, 400)
            ' A pair is kept only when these 400-by-400 boxes don't intersect, so the two dots end
            ' up roughly 400 units apart along x or along y. Otherwise the jump below draws all
            ' four values again.
            Dim rect2 = New Rect(newrandx2, newrandy2, 400, 400)


            'If the rectangles overlap....
            If rect1.IntersectsWith(rect2) = True Then

                'Then go back and try generating another pair of x,y coordinates for both circles (this is important because currently the program accepts any pair of circles that do not overlap. What about the space between the circles? What about a third circle?)
                GoTo generatecircleloc
            End If

            'Position within Canvas
            lblX1Coor.Content = newrandx + bezel
            ' The labels record the position plus bezel for the data row. Canvas.SetLeft and
            ' SetTop below use the values without bezel.
            lblY1Coor.Content = newrandy + bezel
            lblX2Coor.Content = newrandx2 + bezel
            lblY2Coor.Content = newrandy2 + bezel
        ElseIf cb_PT1_Arr.SelectedIndex = 1 Then 'Left Right constraint

            lblarrangement.Content = "LeftRight"
            Dim newrando = New Integer
            ' A coin flip between 0 and 1 decides which side each picture lands on.
            newrando = GetRandom(0, 2)

            lbltest1.Content = newrando

            ' On 1, Dot (picture A) goes left at x 156 and Dot2 (picture B) goes right at x 668,
            ' both at y 284. On 0 the sides swap.
            If newrando = 1 Then
                newrandx = 156
                newrandy = 284
                newrandx2 = 668
                newrandy2 = 284
            ElseIf newrando = 0 Then
                newrandx = 668
                newrandy = 284
                newrandx2 = 156
                newrandy2 = 284
            End If

            'Position within Canvas
            lblX1Coor.Content = newrandx + bezel
            lblY1Coor.Content = newrandy + bezel
            lblX2Coor.Content = newrandx2 + bezel
            lblY2Coor.Content = newrandy2 + bezel


        End If

        'Apply Constraints 

        lblcomcurcombo.Content = Mid(tbPairings.Text, 1 + ((trial - 1) * 5), 4)
        ' Each pairing takes 5 characters of tbPairings, and only the first 4 form the code. For
        ' trial 3, the current code is characters 11 to 14 and the next starts at 16. After the
        ' last pairing, Mid returns an empty string, so the "next" labels below keep their old
        ' values.
        lblcomnxtcombo.Content = Mid(tbPairings.Text, 6 + ((trial - 1) * 5), 4)

        ' Characters 1–2 of the code name the A picture, and characters 3–4 name the B picture. A
        ' code that matches no case leaves the labels unchanged.
        Select Case Mid(lblcomcurcombo.Content, 1, 2)
            Case "A1"
                lblcomcurrA.Content = cb_pt1_A1.Text
                lblAName.Content = cb_pt1_A1.Text
            Case "A2"
                lblcomcurrA.Content = cb_pt1_A2.Text
                lblAName.Content = cb_pt1_A2.Text
            Case "A3"
                lblcomcurrA.Content = cb_pt1_A3.Text
                lblAName.Content = cb_pt1_A3.Text
            Case "A4"
                lblcomcurrA.Content = cb_pt1_A4.Text
                lblAName.Content = cb_pt1_A4.Text
        End Select
        Select Case Mid(lblcomcurcombo.Content, 3, 2)
            Case "B1"
                lblcomcurrB.Content = cb_pt1_B1.Text
                lblBName.Content = cb_pt1_B1.Text
            Case "B2"
                lblcomcurrB.Content = cb_pt1_B2.Text
                lblBName.Content = cb_pt1_B2.Text
            Case "B3"
                lblcomcurrB.Content = cb_pt1_B3.Text
                lblBName.Content = cb_pt1_B3.Text
            Case "B4"
                lblcomcurrB.Content = cb_pt1_B4.Text
                lblBName.Content = cb_pt1_B4.Text
        End Select
        Select Case Mid(lblcomnxtcombo.Content, 1, 2)
            Case "A1"

                lblcomnxtA.Content = cb_pt1_A1.Text
            Case "A2"
                lblcomnxtA.Content = cb_pt1_A2.Text
            Case "A3"
                lblcomnxtA.Content = cb_pt1_A3.Text
            Case "A4"
                lblcomnxtA.Content = cb_pt1_A4.Text
        End Select
        Select Case Mid(lblcomnxtcombo.Content, 3, 2)
            Case "B1"
                lblcomnxtB.Content = cb_pt1_B1.Text
            Case "B2"
                lblcomnxtB.Content = cb_pt1_B2.Text
            Case "B3"
                lblcomnxtB.Content = cb_pt1_B3.Text
            Case "B4"
                lblcomnxtB.Content = cb_pt1_B4.Text
        End Select

        'Set Dots
        Select Case Mid(lblcomcurcombo.Content, 1, 2)
            Case "A1"
                ' When a file is chosen for this slot, its image fills both the dot and the ARect
                ' preview. Otherwise both use the built-in PixelBrush resource for that slot.
                If cb_pt1_A1.SelectedItem IsNot Nothing Then

                    ' The path is built from the saved folder setting, not from lblpt1folderpath,
                    ' and must be absolute for the UriKind.Absolute constructor.
                    Dim thing3 As String = (My.Settings.pt1_foldername & "\" & cb_pt1_A1.SelectedItem)
                    Dim uri3 As New Uri(thing3, UriKind.Absolute)
                    Dim imageSource2 As BitmapImage = New BitmapImage(uri3)
                    Dim myBrush3 = New ImageBrush()
                    myBrush3.ImageSource = imageSource2

                    Dot.Fill = myBrush3
                    ARect.Fill = myBrush3

                Else

                    Dot.Fill = FindResource("PixelBrushA1")
                    ARect.Fill = FindResource("PixelBrushA1")

                End If
            Case "A2"
                If cb_pt1_A2.SelectedItem IsNot Nothing Then

                    Dim thing3 As String = (My.Settings.pt1_foldername & "\" & cb_pt1_A2.SelectedItem)
                    Dim uri3 As New Uri(thing3, UriKind.Absolute)
                    Dim imageSource2 As BitmapImage = New BitmapImage(uri3)
                    Dim myBrush3 = New ImageBrush()
                    myBrush3.ImageSource = imageSource2

                    Dot.Fill = myBrush3
                    ARect.Fill = myBrush3

                Else

                    Dot.Fill = FindResource("PixelBrushA2")
                    ARect.Fill = FindResource("PixelBrushA2")

                End If
            Case "A3"
                If cb_pt1_A3.SelectedItem IsNot Nothing Then

                    Dim thing3 As String = (My.Settings.pt1_foldername & "\" & cb_pt1_A3.SelectedItem)
                    Dim uri3 As New Uri(thing3, UriKind.Absolute)
                    Dim imageSource2 As BitmapImage = New BitmapImage(uri3)
                    Dim myBrush3 = New ImageBrush()
                    myBrush3.ImageSource = imageSource2

                    Dot.Fill = myBrush3
                    ARect.Fill = myBrush3

                Else

                    Dot.Fill = FindResource("PixelBrushA3")
                    ARect.Fill = FindResource("PixelBrushA3")

                End If
            Case "A4"
                If cb_pt1_A4.SelectedItem IsNot Nothing Then

                    Dim thing3 As String = (My.Settings.pt1_foldername & "\" & cb_pt1_A4.SelectedItem)
                    Dim uri3 As New Uri(thing3, UriKind.Absolute)
                    Dim imageSource2 As BitmapImage = New BitmapImage(uri3)
                    Dim myBrush3 = New ImageBrush()
                    myBrush3.ImageSource = imageSource2

                    Dot.Fill = myBrush3
                    ARect.Fill = myBrush3

                Else

                    Dot.Fill = FindResource("PixelBrushA4")
                    ARect.Fill = FindResource("PixelBrushA4")

                End If
        End Select


        ' The B picture fills Dot2 and BRect, following the same rule as the A picture.
        Select Case Mid(lblcomcurcombo.Content, 3, 2)
            Case "B1"
                If cb_pt1_B1.SelectedItem IsNot Nothing Then

                    Dim thing3 As String = (My.Settings.pt1_foldername & "\" & cb_pt1_B1.SelectedItem)
                    Dim uri3 As New Uri(thing3, UriKind.Absolute)
                    Dim imageSource2 As BitmapImage = New BitmapImage(uri3)
                    Dim myBrush2 = New ImageBrush()
                    myBrush2.ImageSource = imageSource2

                    Dot2.Fill = myBrush2
                    BRect.Fill = myBrush2
                Else

                    Dot2.Fill = FindResource("PixelBrushB1")
                    BRect.Fill = FindResource("PixelBrushB1")

                End If

            Case "B2"
                If cb_pt1_B2.SelectedItem IsNot Nothing Then

                    Dim thing3 As String = (My.Settings.pt1_foldername & "\" & cb_pt1_B2.SelectedItem)
                    Dim uri3 As New Uri(thing3, UriKind.Absolute)
                    Dim imageSource2 As BitmapImage = New BitmapImage(uri3)
                    Dim myBrush2 = New ImageBrush()
                    myBrush2.ImageSource = imageSource2

                    Dot2.Fill = myBrush2
                    BRect.Fill = myBrush2
                Else

                    Dot2.Fill = FindResource("PixelBrushB2")
                    BRect.Fill = FindResource("PixelBrushB2")

                End If
            Case "B3"
                If cb_pt1_B3.SelectedItem IsNot Nothing Then

                    Dim thing3 As String = (My.Settings.pt1_foldername & "\" & cb_pt1_B3.SelectedItem)
                    Dim uri3 As New Uri(thing3, UriKind.Absolute)
                    Dim imageSource2 As BitmapImage = New BitmapImage(uri3)
                    Dim myBrush2 = New ImageBrush()
                    myBrush2.ImageSource = imageSource2

                    Dot2.Fill = myBrush2
                    BRect.Fill = myBrush2
                Else

                    Dot2.Fill = FindResource("PixelBrushB3")
                    BRect.Fill = FindResource("PixelBrushB3")

                End If
            Case "B4"
                If cb_pt1_B4.SelectedItem IsNot Nothing Then

                    Dim thing3 As String = (My.Settings.pt1_foldername & "\" & cb_pt1_B4.SelectedItem)
                    Dim uri3 As New Uri(thing3, UriKind.Absolute)
                    Dim imageSource2 As BitmapImage = New BitmapImage(uri3)
                    Dim myBrush2 = New ImageBrush()
                    myBrush2.ImageSource = imageSource2

                    Dot2.Fill = myBrush2
                    BRect.Fill = myBrush2
                Else

                    Dot2.Fill = FindResource("PixelBrushB4")
                    BRect.Fill = FindResource("PixelBrushB4")

                End If
        End Select

        'Set Location
        Canvas.SetLeft(Dot, newrandx)
        ' Both clocks restart here, and a touch handler acts only while its clock runs. So a dot
        ' becomes touchable only once it has been filled and placed.
        Canvas.SetTop(Dot, newrandy)
        Canvas.SetLeft(Dot2, newrandx2)
        Canvas.SetTop(Dot2, newrandy2)

        ResponseWatch.Reset()
        ResponseWatch.Start()

        'Take second response time
        ResponseWatch2.Reset()
        ResponseWatch2.Start()

        ' Copies the timestamp shown at trial start, so the recorded time marks when the dots
        ' appeared, not when they were touched.
        lbltrialtimestamp.Content = lblDateTimeString.Content

    End Sub

    ''' <summary>
    ''' Handles a choice of Dot (picture A). Stopping both clocks also blocks a later touch on Dot2
    ''' in the same trial, because Dot2_MouseDown checks ResponseWatch2.
    ''' </summary>
    Private Sub circledown()

        Dot.Fill = Brushes.Transparent
        Dot2.Fill = Brushes.Transparent

        ResponseWatch.Stop()
        ResponseWatch2.Stop()

        lblFirstRT.Content = ResponseWatch.ElapsedMilliseconds

        'Animate button
        Dim Push As Storyboard = FindResource("CHpush")
        BeginStoryboard(Push)

        ' setdot clears the flag each trial, so the sound plays on the first touch of this dot in
        ' a trial; any playback error is ignored.
        If Dot1touch = False Then
            Try
                My.Computer.Audio.Play(My.Settings.SoundPath1, AudioPlayMode.Background)
                'print tone
            Catch ex As Exception


            End Try


        End If
        Dot1touch = True

        'Display checkmark
        CheckA.Visibility = Visibility.Visible

        'Fill Tables with response times, coordinates
        lblSecondRT.Content = "NA"

        lblSubject.Content = subject.Text

        lbltrialnum.Content = trial


        ' Touches reach here only while the trial runs (Dot_MouseDown), so this ends it once.
        TrialFinish()

    End Sub

    ''' <summary>
    ''' Mirrors circledown for Dot2 (picture B): it records the second clock and writes "NA" for the
    ''' first.
    ''' </summary>
    Private Sub circledown2()

        Dot.Fill = Brushes.Transparent
        Dot2.Fill = Brushes.Transparent


        ResponseWatch.Stop()
        ResponseWatch2.Stop()


        lblSecondRT.Content = ResponseWatch2.ElapsedMilliseconds
        'Animate button
        Dim Push As Storyboard = FindResource("CHpush")
        BeginStoryboard(Push)


        ' The tone for picture B comes from SoundPath2, following the same first-touch rule as
        ' circledown.
        If Dot2touch = False Then
            Try
                My.Computer.Audio.Play(My.Settings.SoundPath2, AudioPlayMode.Background)
                'print tone
            Catch ex As Exception


            End Try


        End If
        Dot2touch = True


        'Display checkmark
        CheckB.Visibility = Visibility.Visible

        'Fill Tables with response times, coordinates
        lblFirstRT.Content = "NA"

        lblSubject.Content = subject.Text

        lbltrialnum.Content = trial


        TrialFinish()

    End Sub

    ''' <summary>
    ''' Choosing another subject restarts trial numbering at 1; trials already recorded are not
    ''' cleared.
    ''' </summary>
    Private Sub subject_SelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs)

        trial = 1

    End Sub

    Private Sub HomeKey_Click(sender As Object, e As RoutedEventArgs)

        gohome()

    End Sub

    ''' <summary>
    ''' Stops timer1 before leaving so it doesn't keep firing for this page once the menu is shown.
    ''' </summary>
    Private Sub gohome()
        timer1.Stop()


        JustFinished = True
        Me.NavigationService.Navigate(New Uri("MenuScreen.xaml", UriKind.Relative))


    End Sub

    ''' <summary>
    ''' A touch counts only while the trial's response clocks run. The dots stay on the canvas,
    ''' transparent, through the ITI, so a touch there logs no extra trial.
    ''' </summary>
    Private Sub Dot_MouseDown() Handles Dot.MouseDown
        If ResponseWatch.IsRunning Then circledown()
    End Sub

    Private Sub Dot2_MouseDown() Handles Dot2.MouseDown
        If ResponseWatch2.IsRunning Then circledown2()
    End Sub

    ''' <summary>
    ''' Ends a trial: records it, rewards a choice, waits out the ITI, then shows the next pair or,
    ''' after the last trial, returns a Set session to TransitionPage. Callers return at the Await.
    ''' </summary>
    Public Async Sub TrialFinish()
        ' Recorded before the delay, so the row holds this trial's labels before setdot overwrites
        ' them.
        RecordData()

        ' A trial that ran out of time has neither flag set, so it earns nothing.
        If dot1touch Or dot2touch Then My.Settings.Pelletgo = True

        ' ITI is in tenths of a second, as lblITI shows it in ms.
        ITIwatch.Start()
        ' For example, an ITI of 15 waits 1500 ms; during this time the dots are transparent and
        ' both clocks are stopped.
        Await Task.Delay(ITI * 100)
        ITIwatch.Stop()
        ITIwatch.Reset()

        CheckA.Visibility = Visibility.Hidden
        CheckB.Visibility = Visibility.Hidden

        ' Val turns the saved trial count into a number, and text with no leading digits gives 0,
        ' which ends the run after the first trial. When the count is reached and SessionMode is
        ' not "Set", nothing more runs, and the page stays with blank dots.
        If trial >= Val(My.Settings.pt1_trialnum) Then
            If SessionMode = "Set" Then
                NavigationService.Navigate(New Uri("TransitionPage.xaml", UriKind.Relative))
            End If
        Else
            ' The trial number goes up before setdot, because setdot uses it to find the next
            ' pairing in tbPairings.
            trial = trial + 1
            setdot()
        End If
    End Sub

    ''' <summary>
    ''' Adds this trial's line to the DataBox and its row to T1Data..T6Data for the queue slot that
    ''' runs it. The RT of the picture not chosen reads "NA".
    ''' </summary>
    Private Sub RecordData()
        QueCurrentTrial = trial
        ' The field order here sets the column order of each data line. Each label's content is
        ' turned into text, and the fields are joined with commas without quoting.
        Dim row() As String = {lbltrialtimestamp.Content, lblSubject.Content, trial, lblcomcurcombo.Content, lblAName.Content, lblBName.Content,
            lblFirstRT.Content, lblSecondRT.Content, lblX1Coor.Content, lblY1Coor.Content, lblX2Coor.Content, lblY2Coor.Content,
            lblarrangement.Content, lblback.Content, lblMTL.Content, lblITI.Content}
        DataBox.AppendText(String.Join(",", row) & vbNewLine)
        DataBox.ScrollToEnd()

        ' Gives the same row to the store for the current queue position, along with the live
        ' date-time label, not the trial-start stamp.
        StoreQueueRow(CurrentQuePosition, trial, row, lblDateTimeString.Content)
    End Sub

End Class
