' Resets the ViewMore page to its starting state when butReset is clicked, by clearing the page's
' shared fields and setting every control it touches back to empty, hidden, unchecked or zero. The
' handler first resets the run state (stimcount, trial, firsttrial, ready and dtable). It then
' blanks the stimulus and slide labels and rectangles, the A to T text boxes and the list box.
' Next it zeroes the twenty letter counts and calls ClearGroupFlags, and only then shows those
' counts and decides checkbox visibility from them, so the display matches the cleared values. It
' ends by restoring the go button's play appearance.
Imports Phidget22
Imports MahApps
Imports MahApps.Metro
Imports MahApps.Metro.Controls.Dialogs
Imports MahApps.Metro.Controls
Imports System.Windows
Imports System.Windows.Interop

Partial Public Class ViewMore
    Inherits System.Windows.Controls.Page

    Private Sub butReset_Click(sender As Object, e As RoutedEventArgs) Handles butReset.Click

        lblstimpath.Content = ""
        lblStimFile.Content = ""
        lblStimNum.Content = ""


        ' The next run starts from stimulus 0 and from trial 1, with firsttrial set back to True.
        stimcount = 0

        trial = 1
        firsttrial = True

        ' ready returns to False, so any code that checks it stays off until something sets it
        ' again.
        ready = False

        ' Empties dtable; stimcount is assigned 0 again just after, so it is 0 either way.
        dtable.Clear()
        stimcount = 0


        ' The four stimulus labels and eight slide labels are blanked, and the matching Rect1 to
        ' Rect4 and RectS1 to RectS8 rectangles are hidden.
        lblstim1.Content = ""
        lblstim2.Content = ""
        lblstim3.Content = ""
        lblstim4.Content = ""

        lblslide1.Content = ""
        lblslide2.Content = ""
        lblslide3.Content = ""
        lblslide4.Content = ""
        lblslide5.Content = ""
        lblslide6.Content = ""
        lblslide7.Content = ""
        lblslide8.Content = ""

        Rect1.Visibility = Visibility.Hidden
        Rect2.Visibility = Visibility.Hidden
        Rect3.Visibility = Visibility.Hidden
        Rect4.Visibility = Visibility.Hidden

        RectS1.Visibility = Visibility.Hidden
        RectS2.Visibility = Visibility.Hidden
        RectS3.Visibility = Visibility.Hidden
        RectS4.Visibility = Visibility.Hidden
        RectS5.Visibility = Visibility.Hidden
        RectS6.Visibility = Visibility.Hidden
        RectS7.Visibility = Visibility.Hidden
        RectS8.Visibility = Visibility.Hidden


        ' Both sets of twenty letter text boxes, the plain ones and the _Mixed ones for A to T,
        ' are emptied, along with the two master boxes.
        tbA.Text = ""
        tbB.Text = ""
        tbC.Text = ""
        tbD.Text = ""
        tbE.Text = ""
        tbF.Text = ""
        tbG.Text = ""
        tbH.Text = ""
        tbI.Text = ""
        tbJ.Text = ""
        tbK.Text = ""
        tbL.Text = ""
        tbM.Text = ""
        tbN.Text = ""
        tbO.Text = ""
        tbP.Text = ""
        tbQ.Text = ""
        tbR.Text = ""
        tbS.Text = ""
        tbT.Text = ""

        tbA_Mixed.Text = ""
        tbB_Mixed.Text = ""
        tbC_Mixed.Text = ""
        tbD_Mixed.Text = ""
        tbE_Mixed.Text = ""
        tbF_Mixed.Text = ""
        tbG_Mixed.Text = ""
        tbH_Mixed.Text = ""
        tbI_Mixed.Text = ""
        tbJ_Mixed.Text = ""
        tbK_Mixed.Text = ""
        tbL_Mixed.Text = ""
        tbM_Mixed.Text = ""
        tbN_Mixed.Text = ""
        tbO_Mixed.Text = ""
        tbP_Mixed.Text = ""
        tbQ_Mixed.Text = ""
        tbR_Mixed.Text = ""
        tbS_Mixed.Text = ""
        tbT_Mixed.Text = ""

        tbMaster.Text = ""
        tbMaster_Mixed.Text = ""

        listBox1.Items.Clear()

        ' The twenty letter counts are zeroed here, before the lines below show and test them; if
        ' this block came after those lines, the labels and checkboxes would reflect the old
        ' counts.
        ACount = 0
        BCount = 0
        CCount = 0
        DCount = 0
        ECount = 0
        FCount = 0
        GCount = 0
        HCount = 0
        ICount = 0
        JCount = 0
        KCount = 0
        LCount = 0
        MCount = 0
        NCount = 0
        OCount = 0
        PCount = 0
        QCount = 0
        RCount = 0
        SCount = 0
        TCount = 0

        ' Only the group flags change in this call; the counts were already zeroed just above.
        ClearGroupFlags()

        ' Each count label is set from its freshly zeroed count, so every one shows 0.
        lblAcount.Content = ACount
        lblBcount.Content = BCount
        lblCcount.Content = CCount
        lblDcount.Content = DCount
        lblEcount.Content = ECount
        lblFcount.Content = FCount
        lblGcount.Content = GCount
        lblHcount.Content = HCount
        lblIcount.Content = ICount
        lblJcount.Content = JCount
        lblKcount.Content = KCount
        lblLcount.Content = LCount
        lblMcount.Content = MCount
        lblNcount.Content = NCount
        lblOcount.Content = OCount
        lblPcount.Content = PCount
        lblQcount.Content = QCount
        lblRcount.Content = RCount
        lblScount.Content = SCount
        lblTcount.Content = TCount

        ' All eight radio buttons are unchecked first and then disabled, so none can be selected
        ' until other code enables them again.
        Rb1.IsChecked = False
        Rb2.IsChecked = False
        Rb3.IsChecked = False
        Rb4.IsChecked = False
        Rb5.IsChecked = False
        Rb6.IsChecked = False
        Rb7.IsChecked = False
        Rb8.IsChecked = False

        Rb1.IsEnabled = False
        Rb2.IsEnabled = False
        Rb3.IsEnabled = False
        Rb4.IsEnabled = False
        Rb5.IsEnabled = False
        Rb6.IsEnabled = False
        Rb7.IsEnabled = False
        Rb8.IsEnabled = False



        ' With every count just set to 0, each test 0 >= 2 fails, so on reset all twenty
        ' checkboxes cbA to cbT take the Else branch and are hidden; the visible-and-checked
        ' branch applies only when a letter's count is two or more.
        If ACount >= 2 Then
            cbA.Visibility = Visibility.Visible
            cbA.IsChecked = True
        Else
            cbA.Visibility = Visibility.Hidden
        End If
        If BCount >= 2 Then
            cbB.Visibility = Visibility.Visible
            cbB.IsChecked = True
        Else
            cbB.Visibility = Visibility.Hidden
        End If
        If CCount >= 2 Then
            cbC.Visibility = Visibility.Visible
            cbC.IsChecked = True
        Else
            cbC.Visibility = Visibility.Hidden
        End If
        If DCount >= 2 Then
            cbD.Visibility = Visibility.Visible
            cbD.IsChecked = True
        Else
            cbD.Visibility = Visibility.Hidden
        End If
        If ECount >= 2 Then
            cbE.Visibility = Visibility.Visible
            cbE.IsChecked = True
        Else
            cbE.Visibility = Visibility.Hidden
        End If
        If FCount >= 2 Then
            cbF.Visibility = Visibility.Visible
            cbF.IsChecked = True
        Else
            cbF.Visibility = Visibility.Hidden
        End If
        If GCount >= 2 Then
            cbG.Visibility = Visibility.Visible
            cbG.IsChecked = True
        Else
            cbG.Visibility = Visibility.Hidden
        End If
        If HCount >= 2 Then
            cbH.Visibility = Visibility.Visible
            cbH.IsChecked = True
        Else
            cbH.Visibility = Visibility.Hidden
        End If
        If ICount >= 2 Then
            cbI.Visibility = Visibility.Visible
            cbI.IsChecked = True
        Else
            cbI.Visibility = Visibility.Hidden
        End If
        If JCount >= 2 Then
            cbJ.Visibility = Visibility.Visible
            cbJ.IsChecked = True
        Else
            cbJ.Visibility = Visibility.Hidden
        End If
        If KCount >= 2 Then
            cbK.Visibility = Visibility.Visible
            cbK.IsChecked = True
        Else
            cbK.Visibility = Visibility.Hidden
        End If
        If LCount >= 2 Then
            cbL.Visibility = Visibility.Visible
            cbL.IsChecked = True
        Else
            cbL.Visibility = Visibility.Hidden
        End If
        If MCount >= 2 Then
            cbM.Visibility = Visibility.Visible
            cbM.IsChecked = True
        Else
            cbM.Visibility = Visibility.Hidden
        End If
        If NCount >= 2 Then
            cbN.Visibility = Visibility.Visible
            cbN.IsChecked = True
        Else
            cbN.Visibility = Visibility.Hidden
        End If
        If OCount >= 2 Then
            cbO.Visibility = Visibility.Visible
            cbO.IsChecked = True
        Else
            cbO.Visibility = Visibility.Hidden
        End If
        If PCount >= 2 Then
            cbP.Visibility = Visibility.Visible
            cbP.IsChecked = True
        Else
            cbP.Visibility = Visibility.Hidden
        End If
        If QCount >= 2 Then
            cbQ.Visibility = Visibility.Visible
            cbQ.IsChecked = True
        Else
            cbQ.Visibility = Visibility.Hidden
        End If
        If RCount >= 2 Then
            cbR.Visibility = Visibility.Visible
            cbR.IsChecked = True
        Else
            cbR.Visibility = Visibility.Hidden
        End If
        If SCount >= 2 Then
            cbS.Visibility = Visibility.Visible
            cbS.IsChecked = True
        Else
            cbS.Visibility = Visibility.Hidden
        End If
        If TCount >= 2 Then
            cbT.Visibility = Visibility.Visible
            cbT.IsChecked = True
        Else
            cbT.Visibility = Visibility.Hidden
        End If

        ' blackout returns to 0, and Rectangle1 and goback are shown. go gets a 10-unit left
        ' margin and playbrush as its opacity mask, while the four pause brushes are hidden, so go
        ' looks like a play button again.
        blackout = 0
        Rectangle1.Visibility = Visibility.Visible
        goback.Visibility = Visibility.Visible
        go.Margin = New Thickness(10, 0, 0, 0)
        go.OpacityMask = playbrush
        pausebrush2.Visibility = Visibility.Hidden
        pausebrush3.Visibility = Visibility.Hidden
        pausebrush4.Visibility = Visibility.Hidden
        pausebrush5.Visibility = Visibility.Hidden


    End Sub

    ''' <summary>
    ''' Marks every letter group A to T as having no files, before a reset or a new folder pick.
    ''' </summary>
    Private Sub ClearGroupFlags()
        ' Only these twenty flags are set; the matching counts and count labels are left alone, so
        ' a caller that needs them zeroed must do that itself, as butReset_Click does before
        ' calling this.
        AFlag = False
        BFlag = False
        CFlag = False
        DFlag = False
        EFlag = False
        FFlag = False
        GFlag = False
        HFlag = False
        IFlag = False
        JFlag = False
        KFlag = False
        LFlag = False
        MFlag = False
        NFlag = False
        OFlag = False
        PFlag = False
        QFlag = False
        RFlag = False
        SFlag = False
        TFlag = False
    End Sub

End Class
