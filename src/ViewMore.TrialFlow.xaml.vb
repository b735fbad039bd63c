' Runs the trial loop of a page that offers four image choices per trial and then a series of
' slide rectangles. SetTrial draws one entry from each of the shuffled groups A to T, keeps those
' whose checkbox is checked and flag is set, shuffles them and shows the first four as images. A
' click on one stores it in lblchoice and reveals RectS1. Each slide click waits the slide delay
' before RunSlideDelay reveals the next slide; after the last one it calls RecordData, waits the
' ITI and calls SetTrial again. Handlers share state through the fields slidecount and trial, the
' two stopwatches, and label and text box contents that act as storage.
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Media.Imaging

Partial Public Class ViewMore
    Inherits System.Windows.Controls.Page

    Private Sub rect1down() Handles Rect1.MouseDown
        ' Background mode returns at once, so the sound plays while the rest of the handler runs.
        My.Computer.Audio.Play("Stimuli/Click.Wav", AudioPlayMode.Background)

        ' All four choices are hidden so that a second choice cannot be made in the same trial;
        ' SetTrial is the only place that shows them again.
        Rect1.Visibility = Visibility.Hidden
        Rect2.Visibility = Visibility.Hidden
        Rect3.Visibility = Visibility.Hidden
        Rect4.Visibility = Visibility.Hidden

        ' The choice recorded is the full stimulus entry.
        lblchoice.Content = lblstim1.Content

        setslides()

        ' RectS1 is revealed only by the four choice handlers, so the slide series always starts
        ' with the first slide.
        RectS1.Visibility = Visibility.Visible

    End Sub

    Private Sub rect2down() Handles Rect2.MouseDown
        My.Computer.Audio.Play("Stimuli/Click.Wav", AudioPlayMode.Background)

        Rect1.Visibility = Visibility.Hidden
        Rect2.Visibility = Visibility.Hidden
        Rect3.Visibility = Visibility.Hidden
        Rect4.Visibility = Visibility.Hidden

        lblchoice.Content = lblstim2.Content

        setslides()

        RectS1.Visibility = Visibility.Visible

    End Sub

    Private Sub rect3down() Handles Rect3.MouseDown
        My.Computer.Audio.Play("Stimuli/Click.Wav", AudioPlayMode.Background)

        Rect1.Visibility = Visibility.Hidden
        Rect2.Visibility = Visibility.Hidden
        Rect3.Visibility = Visibility.Hidden
        Rect4.Visibility = Visibility.Hidden

        lblchoice.Content = lblstim3.Content

        setslides()

        RectS1.Visibility = Visibility.Visible

    End Sub

    Private Sub rect4down() Handles Rect4.MouseDown
        My.Computer.Audio.Play("Stimuli/Click.Wav", AudioPlayMode.Background)

        Rect1.Visibility = Visibility.Hidden
        Rect2.Visibility = Visibility.Hidden
        Rect3.Visibility = Visibility.Hidden
        Rect4.Visibility = Visibility.Hidden

        lblchoice.Content = lblstim4.Content

        setslides()

        RectS1.Visibility = Visibility.Visible

    End Sub

    ''' <summary>
    ''' Each slide handler hides its own rectangle and passes its number to RunSlideDelay, which
    ''' uses it to pick the next slide.
    ''' </summary>
    Private Sub rectS1down() Handles RectS1.MouseDown
        My.Computer.Audio.Play("Stimuli/Click.Wav", AudioPlayMode.Background)
        RectS1.Visibility = Visibility.Hidden
        slidecount = 1
        ' RunSlideDelay is an Async Sub and returns here at its first Await. The stopwatch is
        ' therefore started while the delay is still running, and RunSlideDelay stops and resets
        ' it when the delay ends.
        RunSlideDelay()
        sdwatch.Start()
    End Sub

    Private Sub rectS2down() Handles RectS2.MouseDown
        My.Computer.Audio.Play("Stimuli/Click.Wav", AudioPlayMode.Background)

        RectS2.Visibility = Visibility.Hidden
        slidecount = 2
        RunSlideDelay()
        sdwatch.Start()
    End Sub

    Private Sub rectS3down() Handles RectS3.MouseDown
        My.Computer.Audio.Play("Stimuli/Click.Wav", AudioPlayMode.Background)

        RectS3.Visibility = Visibility.Hidden
        slidecount = 3
        RunSlideDelay()
        sdwatch.Start()
    End Sub

    Private Sub rectS4down() Handles RectS4.MouseDown
        My.Computer.Audio.Play("Stimuli/Click.Wav", AudioPlayMode.Background)

        RectS4.Visibility = Visibility.Hidden
        slidecount = 4
        RunSlideDelay()
        sdwatch.Start()
    End Sub

    Private Sub rectS5down() Handles RectS5.MouseDown
        My.Computer.Audio.Play("Stimuli/Click.Wav", AudioPlayMode.Background)

        RectS5.Visibility = Visibility.Hidden
        slidecount = 5
        RunSlideDelay()
        sdwatch.Start()
    End Sub

    Private Sub rectS6down() Handles RectS6.MouseDown
        My.Computer.Audio.Play("Stimuli/Click.Wav", AudioPlayMode.Background)

        RectS6.Visibility = Visibility.Hidden
        slidecount = 6
        RunSlideDelay()
        sdwatch.Start()
    End Sub

    Private Sub rectS7down() Handles RectS7.MouseDown
        My.Computer.Audio.Play("Stimuli/Click.Wav", AudioPlayMode.Background)

        RectS7.Visibility = Visibility.Hidden
        slidecount = 7
        RunSlideDelay()
        sdwatch.Start()
    End Sub

    Private Sub rectS8down() Handles RectS8.MouseDown
        My.Computer.Audio.Play("Stimuli/Click.Wav", AudioPlayMode.Background)

        RectS8.Visibility = Visibility.Hidden
        slidecount = 8
        RunSlideDelay()
        sdwatch.Start()
    End Sub

    ''' <summary>
    ''' sdseconds is passed unchanged to Task.Delay, so it must be in the unit that overload takes
    ''' (milliseconds for an integer).
    ''' </summary>
    Private Async Function SlideDelay() As Task
        Await Task.Delay(sdseconds)
    End Function

    ''' <summary>
    ''' Same as SlideDelay, but for the interval between trials.
    ''' </summary>
    Private Async Function ITIDelay() As Task
        Await Task.Delay(itiseconds)
    End Function

    ''' <summary>
    ''' Waits the slide delay after a slide is touched, then shows the next slide of the series.
    ''' After the last one (lblslidetotal) the trial is recorded, the ITI runs and the next trial
    ''' is set.
    ''' </summary>
    Public Async Sub RunSlideDelay()
        Await SlideDelay()
        ' Resetting the watch lets the next slide click time its own delay from zero.
        sdwatch.Stop()
        sdwatch.Reset()
        ' The label content is an Object, so the comparison is late-bound and needs numeric text.
        ' For example, with a total of 3, a click on slide 1 gives 1 < 3, so RectS2 is shown. A
        ' click on slide 3 gives 3 < 3, which is false, so the trial ends.
        If slidecount < lblslidetotal.Content Then
            ' Only slides 2 to 8 have rectangles. With a total above 8, the value 9 matches no
            ' case and no slide is shown.
            Select Case slidecount + 1
                Case 2
                    RectS2.Visibility = Visibility.Visible
                Case 3
                    RectS3.Visibility = Visibility.Visible
                Case 4
                    RectS4.Visibility = Visibility.Visible
                Case 5
                    RectS5.Visibility = Visibility.Visible
                Case 6
                    RectS6.Visibility = Visibility.Visible
                Case 7
                    RectS7.Visibility = Visibility.Visible
                Case 8
                    RectS8.Visibility = Visibility.Visible
            End Select
        Else
            RecordData()
            ' itiwatch times the inter-trial wait, and SetTrial starts the next trial only after
            ' that wait has finished.
            itiwatch.Start()
            Await ITIDelay()
            itiwatch.Stop()
            itiwatch.Reset()
            SetTrial()
        End If
    End Sub

    ''' <summary>
    ''' Builds a trial: it advances the trial counter, draws one onset stimulus per group, gathers
    ''' the enabled ones and puts four of them on Rect1 to Rect4.
    ''' </summary>
    Private Sub SetTrial()
        trial = trial + 1
        ' Resetting to 0 means the slide count from the last trial cannot carry into the next.
        slidecount = 0

        'log trial start
        tbMaster.Text = ""
        ' Each group's mixed box is cleared before its Shuffle call, and the code then reads the
        ' box back, so only text written by that call is used. If nothing is written, Split
        ' returns one empty entry, and the onset label becomes empty instead of raising an error.
        tbA_Mixed.Text = ""
        lbltrialtimestamp.Content = lblDateTimeString.Content
        'randomize arrays
        ShuffleA(arrayA)
        ' Only the first line of the shuffled group is used as that group's onset stimulus for
        ' this trial.
        Dim A() As String = tbA_Mixed.Text.Split(vbLf)
        lblOnsetStimA.Content = A(0)


        tbB_Mixed.Text = ""
        ShuffleB(arrayB)
        Dim B() As String = tbB_Mixed.Text.Split(vbLf)
        lblOnsetStimB.Content = B(0)

        tbC_Mixed.Text = ""
        ShuffleC(arrayC)
        Dim C() As String = tbC_Mixed.Text.Split(vbLf)
        lblOnsetStimC.Content = C(0)

        tbD_Mixed.Text = ""
        ShuffleD(arrayD)
        Dim D() As String = tbD_Mixed.Text.Split(vbLf)
        lblOnsetStimD.Content = D(0)

        tbE_Mixed.Text = ""
        ShuffleE(arrayE)
        Dim E() As String = tbE_Mixed.Text.Split(vbLf)
        lblOnsetStimE.Content = E(0)

        tbF_Mixed.Text = ""
        ShuffleF(arrayF)
        Dim F() As String = tbF_Mixed.Text.Split(vbLf)
        lblOnsetStimF.Content = F(0)

        tbG_Mixed.Text = ""
        ShuffleG(arrayG)
        Dim G() As String = tbG_Mixed.Text.Split(vbLf)
        lblOnsetStimG.Content = G(0)

        tbH_Mixed.Text = ""
        ShuffleH(arrayH)
        Dim H() As String = tbH_Mixed.Text.Split(vbLf)
        lblOnsetStimH.Content = H(0)

        tbI_Mixed.Text = ""
        ShuffleI(arrayI)
        Dim I() As String = tbI_Mixed.Text.Split(vbLf)
        lblOnsetStimI.Content = I(0)

        tbJ_Mixed.Text = ""
        ShuffleJ(arrayJ)
        Dim J() As String = tbJ_Mixed.Text.Split(vbLf)
        lblOnsetStimJ.Content = J(0)

        tbK_Mixed.Text = ""
        ShuffleK(arrayK)
        Dim K() As String = tbK_Mixed.Text.Split(vbLf)
        lblOnsetStimK.Content = K(0)

        tbL_Mixed.Text = ""
        ShuffleL(arrayL)
        Dim L() As String = tbL_Mixed.Text.Split(vbLf)
        lblOnsetStimL.Content = L(0)

        tbM_Mixed.Text = ""
        ShuffleM(arrayM)
        Dim M() As String = tbM_Mixed.Text.Split(vbLf)
        lblOnsetStimM.Content = M(0)

        tbN_Mixed.Text = ""
        ShuffleN(arrayN)
        Dim N() As String = tbN_Mixed.Text.Split(vbLf)
        lblOnsetStimN.Content = N(0)


        tbO_Mixed.Text = ""
        ShuffleO(arrayO)
        Dim O() As String = tbO_Mixed.Text.Split(vbLf)
        lblOnsetStimO.Content = O(0)

        tbP_Mixed.Text = ""
        ShuffleP(arrayP)
        Dim P() As String = tbP_Mixed.Text.Split(vbLf)
        lblOnsetStimP.Content = P(0)

        tbQ_Mixed.Text = ""
        ShuffleQ(arrayQ)
        Dim Q() As String = tbQ_Mixed.Text.Split(vbLf)
        lblOnsetStimQ.Content = Q(0)

        tbR_Mixed.Text = ""
        ShuffleR(arrayR)
        Dim R() As String = tbR_Mixed.Text.Split(vbLf)
        lblOnsetStimR.Content = R(0)

        tbS_Mixed.Text = ""
        ShuffleS(arrayS)
        Dim S() As String = tbS_Mixed.Text.Split(vbLf)
        lblOnsetStimS.Content = S(0)

        tbT_Mixed.Text = ""
        ShuffleT(arrayT)
        Dim T() As String = tbT_Mixed.Text.Split(vbLf)
        lblOnsetStimT.Content = T(0)

        ' IsChecked is a nullable Boolean, and a false or unset flag makes the whole And false. In
        ' both cases the group is left out. For example, with only A, C, F and H checked and
        ' flagged, tbMaster gets four lines.
        If cbA.IsChecked And AFlag Then
            tbMaster.Text = tbMaster.Text & lblOnsetStimA.Content & vbCrLf
        End If

        If cbB.IsChecked And BFlag Then
            tbMaster.Text = tbMaster.Text & lblOnsetStimB.Content & vbCrLf
        End If

        If cbC.IsChecked And CFlag Then
            tbMaster.Text = tbMaster.Text & lblOnsetStimC.Content & vbCrLf
        End If

        If cbD.IsChecked And DFlag Then
            tbMaster.Text = tbMaster.Text & lblOnsetStimD.Content & vbCrLf
        End If

        If cbE.IsChecked And EFlag Then
            tbMaster.Text = tbMaster.Text & lblOnsetStimE.Content & vbCrLf
        End If

        If cbF.IsChecked And FFlag Then
            tbMaster.Text = tbMaster.Text & lblOnsetStimF.Content & vbCrLf
        End If

        If cbG.IsChecked And GFlag Then
            tbMaster.Text = tbMaster.Text & lblOnsetStimG.Content & vbCrLf
        End If

        If cbH.IsChecked And HFlag Then
            tbMaster.Text = tbMaster.Text & lblOnsetStimH.Content & vbCrLf
        End If

        If cbI.IsChecked And IFlag Then
            tbMaster.Text = tbMaster.Text & lblOnsetStimI.Content & vbCrLf
        End If

        If cbJ.IsChecked And JFlag Then
            tbMaster.Text = tbMaster.Text & lblOnsetStimJ.Content & vbCrLf
        End If

        If cbK.IsChecked And KFlag Then
            tbMaster.Text = tbMaster.Text & lblOnsetStimK.Content & vbCrLf
        End If

        If cbL.IsChecked And LFlag Then
            tbMaster.Text = tbMaster.Text & lblOnsetStimL.Content & vbCrLf
        End If

        If cbM.IsChecked And MFlag Then
            tbMaster.Text = tbMaster.Text & lblOnsetStimM.Content & vbCrLf
        End If

        If cbN.IsChecked And NFlag Then
            tbMaster.Text = tbMaster.Text & lblOnsetStimN.Content & vbCrLf
        End If

        If cbO.IsChecked And OFlag Then
            tbMaster.Text = tbMaster.Text & lblOnsetStimO.Content & vbCrLf
        End If

        If cbP.IsChecked And PFlag Then
            tbMaster.Text = tbMaster.Text & lblOnsetStimP.Content & vbCrLf
        End If

        If cbQ.IsChecked And QFlag Then
            tbMaster.Text = tbMaster.Text & lblOnsetStimQ.Content & vbCrLf
        End If

        If cbR.IsChecked And RFlag Then
            tbMaster.Text = tbMaster.Text & lblOnsetStimR.Content & vbCrLf
        End If

        If cbS.IsChecked And SFlag Then
            tbMaster.Text = tbMaster.Text & lblOnsetStimS.Content & vbCrLf
        End If

        If cbT.IsChecked And TFlag Then
            tbMaster.Text = tbMaster.Text & lblOnsetStimT.Content & vbCrLf
        End If

        ' Splitting on CRLF with RemoveEmptyEntries drops groups whose onset stimulus was empty.
        ' Those groups do not count toward the four entries needed below.
        Dim seperator() As String = {vbCrLf}
        ArrayMaster = tbMaster.Text.Split(seperator, StringSplitOptions.RemoveEmptyEntries)


        'mix output array for display
        ShuffleMaster(ArrayMaster)
        ' Indexes 0 to 3 need four entries in tbMaster_Mixed, so at least four groups must be
        ' both checked and flagged. With fewer, no choices are shown.
        If ArrayMaster.Length < 4 Then Exit Sub
        ' Reads the first four lines of the shuffled master text, one for each choice rectangle,
        ' in the order that ShuffleMaster left them.
        Dim stim1 As String = tbMaster_Mixed.Text.Split(vbLf)(0)
        lblstim1.Content = stim1

        Dim Stim2 As String = tbMaster_Mixed.Text.Split(vbLf)(1)
        lblstim2.Content = Stim2

        Dim Stim3 As String = tbMaster_Mixed.Text.Split(vbLf)(2)
        lblstim3.Content = Stim3

        Dim Stim4 As String = tbMaster_Mixed.Text.Split(vbLf)(3)
        lblstim4.Content = Stim4

        'Set Stimulus1
        Dim ImagePath1 As String = lblstimpath.Content & "\" & lblstim1.Content.Trim()
        ' Trim removes whitespace, such as a carriage return left when text is split on LF alone.
        ' The Uri is built as Absolute, so lblstimpath must hold a full path or the constructor
        ' throws.
        Rect1.Fill = New ImageBrush With {.ImageSource = New BitmapImage(New Uri(ImagePath1, UriKind.Absolute))}
        'Set Stimulus2
        Dim ImagePath2 As String = lblstimpath.Content & "\" & lblstim2.Content.Trim()
        Rect2.Fill = New ImageBrush With {.ImageSource = New BitmapImage(New Uri(ImagePath2, UriKind.Absolute))}
        'Set Stimulus3
        Dim ImagePath3 As String = lblstimpath.Content & "\" & lblstim3.Content.Trim()
        Rect3.Fill = New ImageBrush With {.ImageSource = New BitmapImage(New Uri(ImagePath3, UriKind.Absolute))}
        'Set Stimulus4
        Dim ImagePath4 As String = lblstimpath.Content & "\" & lblstim4.Content.Trim()
        Rect4.Fill = New ImageBrush With {.ImageSource = New BitmapImage(New Uri(ImagePath4, UriKind.Absolute))}
        'show stimulus rectangles
        Rect1.Visibility = Visibility.Visible
        Rect2.Visibility = Visibility.Visible
        Rect3.Visibility = Visibility.Visible
        Rect4.Visibility = Visibility.Visible


    End Sub

#Region "cbs"
    ''' <summary>
    ''' This handler has no body. The cbA setting matters only when SetTrial reads IsChecked.
    ''' </summary>
    Private Sub cbA_Checked(sender As Object, e As RoutedEventArgs) Handles cbA.Checked

    End Sub

#End Region

End Class
