' Sets up each PrefTest5 trial: the four stimuli A to D from the sequence table, whether the trial
' is reinforced, and the grid cells the stimuli appear in. On trial 1, setstimuli first builds the
' whole reinforcement pattern in textboxre, one character per trial, and every trial reads its own
' character from it. The placement combo picks which location text supplies the four two-digit
' cell numbers. A walk over the 3 × 5 grid then moves RectStimA to RectStimD into those cells.
' Each picture brush fills both a stimulus rectangle and its Rect_Stim copy.
Imports Phidget22
Imports Phidget22.Events
Imports System.IO
Imports System.IO.Ports
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports System.Windows.Threading
Imports ApeTouch.MainWindow
Imports MahApps.Metro.Controls

Partial Public Class PrefTest5
    Inherits System.Windows.Controls.Page


    ''' <summary>
    ''' Reads trial, seqtable, textboxre and the location text boxes, and leaves RectState at 1 and
    ''' ResponseWatch reset for the new trial.
    ''' </summary>
    Private Sub setstimuli()
        ' The four touch labels go back to a dash for the new trial.
        lbl1sttouch.Content = "-"
        lbl2ndtouch.Content = "-"
        lbl3rdtouch.Content = "-"
        lbl4thtouch.Content = "-"


        ' One new brush per stimulus. Each is shared below by the stimulus rectangle and its
        ' Rect_Stim copy.
        Dim PictureBrush1 As New System.Windows.Media.ImageBrush
        Dim PictureBrush2 As New System.Windows.Media.ImageBrush
        Dim PictureBrush3 As New System.Windows.Media.ImageBrush
        Dim PictureBrush4 As New System.Windows.Media.ImageBrush

        ' The pattern is built only once, on trial 1, from the trial count in lbltrialsetting.
        ' Later trials only read from it.
        If trial = 1 Then
            'generate reinforcement string from filter logic
            For k = 0 To lbltrialsetting.Content - 1
                ' Index i marks loop step k with 1 when k Mod (i + 1) is 0, and k starts at 0, so
                ' the first character is always 1. For example, index 2 over 7 trials gives
                ' 1001001, and an interval longer than the session marks only the first trial.
                ' Each character is appended to the current text of textboxre.
                Select Case cb_Reinforcement.SelectedIndex
                    Case 0
                        'all trials are reinforced
                        textboxre.Text = textboxre.Text & "1"
                    Case 1
                        'reinforce every second trial
                        If k Mod 2 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 2
                        'reinforces every third trial
                        If k Mod 3 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"

                    Case 3
                        'reinforces every fourth trial
                        If k Mod 4 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 4
                        'reinforcement every fifth trial
                        If k Mod 5 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"

                    Case 5
                        'reinforcement every 6th trial
                        If k Mod 6 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 6
                        'reinforcement every 7th trial
                        If k Mod 7 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"

                    Case 7
                        'reinforcement every 8th trial
                        If k Mod 8 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 8
                        'reinforcement every 9th trial
                        If k Mod 9 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 9
                        'reinforcement every 10th trial
                        If k Mod 10 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 10
                        'reinforcement every 11th trial
                        If k Mod 11 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 11
                        'reinforcement every 12th trial
                        If k Mod 12 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 12
                        'reinforcement every 13th trial
                        If k Mod 13 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 13
                        'reinforcement every 14th trial
                        If k Mod 14 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 14
                        'reinforcement every 15th trial
                        If k Mod 15 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 15
                        'reinforcement every 16th trial
                        If k Mod 16 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 16
                        'reinforcement every 17th trial
                        If k Mod 17 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 17
                        'reinforcement every 18th trial
                        If k Mod 18 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 18
                        'reinforcement every 19th trial
                        If k Mod 19 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 19
                        'reinforcement every 20th trial
                        If k Mod 20 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 20
                        'reinforcement every 21st trial
                        If k Mod 21 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 21
                        'reinforcement every 22nd trial
                        If k Mod 22 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 22
                        'reinforcement every 23rd trial
                        If k Mod 23 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 23
                        'reinforcement every 24th trial
                        If k Mod 24 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 24
                        'reinforcement every 25th trial
                        If k Mod 25 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 25
                        'reinforcement every 26th trial
                        If k Mod 26 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 26
                        'reinforcement every 27th trial
                        If k Mod 27 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 27
                        'reinforcement every 28th trial
                        If k Mod 28 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 28
                        'reinforcement every 29th trial
                        If k Mod 29 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 29
                        'reinforcement every 30th trial
                        If k Mod 30 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 30
                        'reinforcement every 31st trial
                        If k Mod 31 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 31
                        'reinforcement every 32nd trial
                        If k Mod 32 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 32
                        'reinforcement every 33rd trial
                        If k Mod 33 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 33
                        'reinforcement every 34th trial
                        If k Mod 34 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 34
                        'reinforcement every 35th trial
                        If k Mod 35 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 35
                        'reinforcement every 36th trial
                        If k Mod 36 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 36
                        'reinforcement every 37th trial
                        If k Mod 37 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 37
                        'reinforcement every 38th trial
                        If k Mod 38 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 38
                        'reinforcement every 39th trial
                        If k Mod 39 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 39
                        'reinforcement every 40th trial
                        If k Mod 40 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 40
                        'reinforcement every 41st trial
                        If k Mod 41 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 41
                        'reinforcement every 42nd trial
                        If k Mod 42 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 42
                        'reinforcement every 43rd trial
                        If k Mod 43 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 43
                        'reinforcement every 44th trial
                        If k Mod 44 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 44
                        'reinforcement every 45th trial
                        If k Mod 45 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 45
                        'reinforcement every 46th trial
                        If k Mod 46 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 46
                        'reinforcement every 47th trial
                        If k Mod 47 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 47
                        'reinforcement every 48th trial
                        If k Mod 48 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    Case 48
                        'reinforcement every 49th trial
                        If k Mod 49 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                    ' Index 49 is the last case. An index above it matches no case and appends
                    ' nothing, so the pattern stays shorter than the trial count.
                    Case 49
                        'reinforcement every 50th trial
                        If k Mod 50 = 0 = True Then textboxre.Text = textboxre.Text & "1" Else textboxre.Text = textboxre.Text & "0"
                End Select
            Next

            ' With the second reinforcement type, the finished pattern is replaced by whatever
            ' ShuffleString returns for it, still only on trial 1.
            If cb_ReinforcementType.SelectedIndex = 1 Then
                'shuffle reinforcement string
                textboxre.Text = ShuffleString(textboxre.Text)
            End If
        End If

        'this trial's stimuli from its row of the sequence table, and whether it is reinforced
        Dim seqrow As DataRow = seqtable.Rows(trial - 1)
        ' Row trial - 1 holds trial number trial, and its columns 1 to 4 are the tags of stimuli A
        ' to D.
        lblStimA.Content = seqrow(1)
        lblStimB.Content = seqrow(2)
        lblStimC.Content = seqrow(3)
        lblStimD.Content = seqrow(4)
        lblLVStimA.Content = seqrow(1)
        lblLVStimB.Content = seqrow(2)
        lblLVStimC.Content = seqrow(3)
        lblLVStimD.Content = seqrow(4)
        ' stimfile gives each tag's picture path, which is loaded later as an absolute URI.
        lblStimApath.Content = stimfile(seqrow(1))
        lblStimBpath.Content = stimfile(seqrow(2))
        lblStimCpath.Content = stimfile(seqrow(3))
        lblStimDpath.Content = stimfile(seqrow(4))
        ' This trial's character of the pattern. A trial past the end of the pattern gets an empty
        ' string from Mid.
        lblRewardTrial.Content = Mid(textboxre.Text, trial, 1)

        'reset RectState and stimulus locations
        RectState = 1
        ' These three location boxes are emptied before the shuffles. The row, column and
        ' rectangle location texts read by placements 3 to 7 are not cleared here.
        tbLoc1.Text = ""
        tbLoc1square.Text = ""
        tbLoc1diamond.Text = ""

        'reset response watchdog timer
        ResponseWatch.Reset()

        'shuffle complete position files
        Shuffle(POSshuffle)
        ' The eight position arrays go through their shuffle routines on every trial, before any
        ' location text is read below.
        Shuffle1(POSshuffle1)
        Shuffle2(POSshuffle2)
        Shuffle3(POSshuffle3)
        Shuffle4(POSshuffle4)
        Shuffle5(POSshuffle5)
        Shuffle6(POSshuffle6)
        Shuffle7(POSshuffle7)


        'strip out stimuli from shuffled complete picture file names into one of four designated stimulus locations A through D
        Select Case cb_Placement.SelectedIndex
            ' Each location is a two-digit cell number taken from characters 1, 3, 5 and 7 of the
            ' chosen text. For example, a text starting 11121314 puts A at cell 11, B at 12, C at
            ' 13 and D at 14.
            Case 0 'rectangle only
                lblStimAx.Content = Mid(tbLoc1.Text, 1, 2)
                lblStimBx.Content = Mid(tbLoc1.Text, 3, 2)
                lblStimCx.Content = Mid(tbLoc1.Text, 5, 2)
                lblStimDx.Content = Mid(tbLoc1.Text, 7, 2)

            ' Placements 1 and 2 read the square and diamond location texts in the same way.
            Case 1 'squares only
                'square
                lblStimAx.Content = Mid(tbLoc1square.Text, 1, 2)
                lblStimBx.Content = Mid(tbLoc1square.Text, 3, 2)
                lblStimCx.Content = Mid(tbLoc1square.Text, 5, 2)
                lblStimDx.Content = Mid(tbLoc1square.Text, 7, 2)

            Case 2 'diamonds only
                'diamond
                lblStimAx.Content = Mid(tbLoc1diamond.Text, 1, 2)
                lblStimBx.Content = Mid(tbLoc1diamond.Text, 3, 2)
                lblStimCx.Content = Mid(tbLoc1diamond.Text, 5, 2)
                lblStimDx.Content = Mid(tbLoc1diamond.Text, 7, 2)

            ' Placement 3 reads the rectangle grid text, which keeps whatever it held since it is
            ' not emptied above.
            Case 3 'rectangle grid
                'rectangle
                lblStimAx.Content = Mid(tbLocrectangle.Text, 1, 2)
                lblStimBx.Content = Mid(tbLocrectangle.Text, 3, 2)
                lblStimCx.Content = Mid(tbLocrectangle.Text, 5, 2)
                lblStimDx.Content = Mid(tbLocrectangle.Text, 7, 2)

            Case 4 'row3 grid
                'segment of rectangle
                lblStimAx.Content = Mid(tbLocrow3.Text, 1, 2)
                lblStimBx.Content = Mid(tbLocrow3.Text, 3, 2)
                lblStimCx.Content = Mid(tbLocrow3.Text, 5, 2)
                ' Placements 4 and 5 take only three places from their text and always put D in
                ' cell 25, the bottom-right cell.
                lblStimDx.Content = "25"

            Case 5 'col3 grid
                'segment of rectangle
                lblStimAx.Content = Mid(tbLoccol3.Text, 1, 2)
                lblStimBx.Content = Mid(tbLoccol3.Text, 3, 2)
                lblStimCx.Content = Mid(tbLoccol3.Text, 5, 2)
                lblStimDx.Content = "25"

            ' Placements 6 and 7 take two places and fix C in cell 24 and D in cell 25, the last
            ' two cells of the bottom row.
            Case 6 'left half and 23C24D
                'segment of rectangle
                lblStimAx.Content = Mid(tbLocrow2.Text, 1, 2)
                lblStimBx.Content = Mid(tbLocrow2.Text, 3, 2)
                lblStimCx.Content = "24"
                lblStimDx.Content = "25"

            Case 7 'top half and 23C24D
                lblStimAx.Content = Mid(tbLoccol2.Text, 1, 2)
                lblStimBx.Content = Mid(tbLoccol2.Text, 3, 2)
                lblStimCx.Content = "24"
                lblStimDx.Content = "25"

        End Select

        ' p numbers the cells 11 to 25 row by row over 3 rows and 5 columns, as p = 11 + 5 × row +
        ' column, because it is raised before use. Cell 18 is row 1, column 2, and cell 24 is row
        ' 2, column 3.
        Dim p As Integer = 10
        For pr = 0 To 2
            For pc = 0 To 4
                p = p + 1
                Dim b As New Label
                Grid.SetRow(b, pr)
                Grid.SetColumn(b, pc)
                With b
                    .Content = p
                    .Foreground = System.Windows.Media.Brushes.Transparent
                    .Background = System.Windows.Media.Brushes.Black
                End With
                ' The integer p is compared with the label text, so 18 matches a label holding
                ' "18". Select Case takes the first match, so if two stimuli name the same cell
                ' only the earlier of A to D moves there. A number outside 11 to 25 matches no
                ' cell, and that rectangle keeps the cell it held before.
                Select Case p
                    Case lblStimAx.Content
                        Grid.SetRow(RectStimA, pr)
                        Grid.SetColumn(RectStimA, pc)
                        ' A z-index of 10 draws the stimulus above grid children with a lower
                        ' z-index.
                        Panel.SetZIndex(RectStimA, 10)
                        ' Writing p back replaces the label text with the cell number that
                        ' matched.
                        lblStimAx.Content = p
                    Case lblStimBx.Content
                        Grid.SetRow(RectStimB, pr)
                        Grid.SetColumn(RectStimB, pc)
                        Panel.SetZIndex(RectStimB, 10)
                        lblStimBx.Content = p
                    Case lblStimCx.Content
                        Grid.SetRow(RectStimC, pr)
                        Grid.SetColumn(RectStimC, pc)
                        Panel.SetZIndex(RectStimC, 10)
                        lblStimCx.Content = p
                    Case lblStimDx.Content
                        Grid.SetRow(RectStimD, pr)
                        Grid.SetColumn(RectStimD, pc)
                        Panel.SetZIndex(RectStimD, 10)
                        lblStimDx.Content = p
                End Select
            Next
        Next

        'load pictures from disk addresses
        PictureBrush1.ImageSource = New System.Windows.Media.Imaging.BitmapImage(New Uri(lblStimApath.Content, UriKind.Absolute))
        ' The brush is built from the path label set above. A path that is not absolute makes the
        ' Uri constructor throw.
        RectStimA.Fill = PictureBrush1
        Rect_StimA.Fill = PictureBrush1

        PictureBrush2.ImageSource = New System.Windows.Media.Imaging.BitmapImage(New Uri(lblStimBpath.Content, UriKind.Absolute))
        RectStimB.Fill = PictureBrush2
        Rect_StimB.Fill = PictureBrush2

        PictureBrush3.ImageSource = New System.Windows.Media.Imaging.BitmapImage(New Uri(lblStimCpath.Content, UriKind.Absolute))
        RectStimC.Fill = PictureBrush3
        Rect_StimC.Fill = PictureBrush3

        PictureBrush4.ImageSource = New System.Windows.Media.Imaging.BitmapImage(New Uri(lblStimDpath.Content, UriKind.Absolute))
        RectStimD.Fill = PictureBrush4
        ' D is filled last. The trial's time stamp that follows copies the text the clock label
        ' holds at this moment.
        Rect_StimD.Fill = PictureBrush4

        'set trial timestamp
        lbltrialtimestamp.Content = lblDateTimeString.Content


    End Sub


End Class
