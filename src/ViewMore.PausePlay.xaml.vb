' Drives a stimulus slideshow page: pressing pause/play, saving the session text, going home, and
' moving the mouse. The first pause/play press that finds `ready` set gathers every checked and
' flagged stimulus, enables one radio option fewer than the smallest stimulus count, shuffles the
' list and paints the first four images into Rect1 to Rect4. After that, each press with `trial`
' above 1 bumps the shared `blackout` counter, and its parity alone decides whether the covered
' "paused" look or the uncovered "playing" look is shown. Mouse movement beyond X 1920 of
' WholeGrid drags GridCH along at reduced scale and can hide the cursor there, depending on the
' CursorViz setting.
Imports System
Imports MahApps.Metro.Controls
Imports System.Data.OleDb
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Net.Mail
Imports Microsoft.Win32
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Windows.Media.Animation
Imports System.Windows.Controls
Imports System.Windows.Threading
Partial Public Class ViewMore
    Inherits Page

    ''' <summary>
    ''' Two stages run in order on every press: a one-time setup guarded by `ready` and
    ''' `firsttrial`, then a pause toggle guarded only by `trial`. The toggle still runs after the
    ''' "Stimuli absent" message or a failed setup. Any exception that escapes the inner Try,
    ''' including one from the toggle, ends at the outer Catch message.
    ''' </summary>
    Private Sub pauseplay_Click(sender As Object, e As RoutedEventArgs) Handles pauseplay.Click

        Try
            If ready = True Then
                If firsttrial = True Then
                    Try
                        My.Computer.Audio.Play("Stimuli/TransitionBeep.Wav", AudioPlayMode.Background)
                        listBox1.Items.Clear()            'Equal stimulus probabilities
                        tbMaster.Text = ""
                        ' Each of the twenty blocks from A to T keeps the same pairing. The onset
                        ' label's text becomes one line of tbMaster, and its count label goes into
                        ' listBox1 at the same position. A stimulus is used only when its checkbox
                        ' is ticked and its flag is True.
                        If cbA.IsChecked = True And AFlag Then
                            tbMaster.Text &= lblOnsetStimA.Content & vbNewLine
                            listBox1.Items.Add(lblAcount.Content)
                        End If
                        If cbB.IsChecked = True And BFlag Then
                            tbMaster.Text &= lblOnsetStimB.Content & vbNewLine
                            listBox1.Items.Add(lblBcount.Content)
                        End If
                        If cbC.IsChecked = True And CFlag Then
                            tbMaster.Text &= lblOnsetStimC.Content & vbNewLine
                            listBox1.Items.Add(lblCcount.Content)
                        End If
                        If cbD.IsChecked = True And DFlag Then
                            tbMaster.Text &= lblOnsetStimD.Content & vbNewLine
                            listBox1.Items.Add(lblDcount.Content)
                        End If
                        If cbE.IsChecked = True And EFlag Then
                            tbMaster.Text &= lblOnsetStimE.Content & vbNewLine
                            listBox1.Items.Add(lblEcount.Content)
                        End If
                        If cbF.IsChecked = True And FFlag Then
                            tbMaster.Text &= lblOnsetStimF.Content & vbNewLine
                            listBox1.Items.Add(lblFcount.Content)
                        End If
                        If cbG.IsChecked = True And GFlag Then
                            tbMaster.Text &= lblOnsetStimG.Content & vbNewLine
                            listBox1.Items.Add(lblGcount.Content)
                        End If
                        If cbH.IsChecked = True And HFlag Then
                            tbMaster.Text &= lblOnsetStimH.Content & vbNewLine
                            listBox1.Items.Add(lblHcount.Content)
                        End If
                        If cbI.IsChecked = True And IFlag Then
                            tbMaster.Text &= lblOnsetStimI.Content & vbNewLine
                            listBox1.Items.Add(lblIcount.Content)
                        End If
                        If cbJ.IsChecked = True And JFlag Then
                            tbMaster.Text &= lblOnsetStimJ.Content & vbNewLine
                            listBox1.Items.Add(lblJcount.Content)
                        End If
                        If cbK.IsChecked = True And KFlag Then
                            tbMaster.Text &= lblOnsetStimK.Content & vbNewLine
                            listBox1.Items.Add(lblKcount.Content)
                        End If
                        If cbL.IsChecked = True And LFlag Then
                            tbMaster.Text &= lblOnsetStimL.Content & vbNewLine
                            listBox1.Items.Add(lblLcount.Content)
                        End If
                        If cbM.IsChecked = True And MFlag Then
                            tbMaster.Text &= lblOnsetStimM.Content & vbNewLine
                            listBox1.Items.Add(lblMcount.Content)
                        End If
                        If cbN.IsChecked = True And NFlag Then
                            tbMaster.Text &= lblOnsetStimN.Content & vbNewLine
                            listBox1.Items.Add(lblNcount.Content)
                        End If
                        If cbO.IsChecked = True And OFlag Then
                            tbMaster.Text &= lblOnsetStimO.Content & vbNewLine
                            listBox1.Items.Add(lblOcount.Content)
                        End If
                        If cbP.IsChecked = True And PFlag Then
                            tbMaster.Text &= lblOnsetStimP.Content & vbNewLine
                            listBox1.Items.Add(lblPcount.Content)
                        End If
                        If cbQ.IsChecked = True And QFlag Then
                            tbMaster.Text &= lblOnsetStimQ.Content & vbNewLine
                            listBox1.Items.Add(lblQcount.Content)
                        End If
                        If cbR.IsChecked = True And RFlag Then
                            tbMaster.Text &= lblOnsetStimR.Content & vbNewLine
                            listBox1.Items.Add(lblRcount.Content)
                        End If
                        If cbS.IsChecked = True And SFlag Then
                            tbMaster.Text &= lblOnsetStimS.Content & vbNewLine
                            listBox1.Items.Add(lblScount.Content)
                        End If
                        If cbT.IsChecked = True And TFlag Then
                            tbMaster.Text &= lblOnsetStimT.Content & vbNewLine
                            listBox1.Items.Add(lblTcount.Content)
                        End If

                        ' If no stimulus qualified, the list is empty and indexing item 0 throws,
                        ' so the inner Catch shows its folder message and `firsttrial` stays True.
                        Dim smallitem As Integer = listBox1.Items(0)

                        ' Each count label's content is converted to Integer here, so a
                        ' non-numeric count also throws into the inner Catch. For counts 5, 3 and
                        ' 7 the loop ends with 3.
                        For Each item As Integer In listBox1.Items
                            If item < smallitem Then
                                smallitem = item
                            End If
                        Next
                        ' The minimum is stored as text and compared numerically below. A value
                        ' outside 2 to 9 matches no Case and leaves every radio button as it was.
                        lblsmall.Content = smallitem.ToString

                        ' The smallest count n enables Rb1 through Rb(n-1) and disables the rest.
                        ' For example, a minimum of 3 enables Rb1 and Rb2 and disables Rb3 to Rb8.
                        Select Case lblsmall.Content 'Maximum 9 stimuli
                            Case 2
                                Rb1.IsEnabled = True
                                Rb2.IsEnabled = False
                                Rb3.IsEnabled = False
                                Rb4.IsEnabled = False
                                Rb5.IsEnabled = False
                                Rb6.IsEnabled = False
                                Rb7.IsEnabled = False
                                Rb8.IsEnabled = False
                            Case 3
                                Rb1.IsEnabled = True
                                Rb2.IsEnabled = True
                                Rb3.IsEnabled = False
                                Rb4.IsEnabled = False
                                Rb5.IsEnabled = False
                                Rb6.IsEnabled = False
                                Rb7.IsEnabled = False
                                Rb8.IsEnabled = False
                            Case 4
                                Rb1.IsEnabled = True
                                Rb2.IsEnabled = True
                                Rb3.IsEnabled = True
                                Rb4.IsEnabled = False
                                Rb5.IsEnabled = False
                                Rb6.IsEnabled = False
                                Rb7.IsEnabled = False
                                Rb8.IsEnabled = False
                            Case 5
                                Rb1.IsEnabled = True
                                Rb2.IsEnabled = True
                                Rb3.IsEnabled = True
                                Rb4.IsEnabled = True
                                Rb5.IsEnabled = False
                                Rb6.IsEnabled = False
                                Rb7.IsEnabled = False
                                Rb8.IsEnabled = False
                            Case 6
                                Rb1.IsEnabled = True
                                Rb2.IsEnabled = True
                                Rb3.IsEnabled = True
                                Rb4.IsEnabled = True
                                Rb5.IsEnabled = True
                                Rb6.IsEnabled = False
                                Rb7.IsEnabled = False
                                Rb8.IsEnabled = False
                            Case 7
                                Rb1.IsEnabled = True
                                Rb2.IsEnabled = True
                                Rb3.IsEnabled = True
                                Rb4.IsEnabled = True
                                Rb5.IsEnabled = True
                                Rb6.IsEnabled = True
                                Rb7.IsEnabled = False
                                Rb8.IsEnabled = False
                            Case 8
                                Rb1.IsEnabled = True
                                Rb2.IsEnabled = True
                                Rb3.IsEnabled = True
                                Rb4.IsEnabled = True
                                Rb5.IsEnabled = True
                                Rb6.IsEnabled = True
                                Rb7.IsEnabled = True
                                Rb8.IsEnabled = False
                            Case 9
                                Rb1.IsEnabled = True
                                Rb2.IsEnabled = True
                                Rb3.IsEnabled = True
                                Rb4.IsEnabled = True
                                Rb5.IsEnabled = True
                                Rb6.IsEnabled = True
                                Rb7.IsEnabled = True
                                Rb8.IsEnabled = True
                        End Select

                        ' The lines were joined with vbNewLine, which is CrLf on Windows, so
                        ' splitting on CrLf recovers them. RemoveEmptyEntries drops the empty
                        ' piece after the final line break.
                        Dim delimiter = New String() {"" & vbCrLf & ""}
                        ArrayMaster = tbMaster.Text.Split(delimiter, StringSplitOptions.RemoveEmptyEntries)

                        ' The four slots below read tbMaster_Mixed rather than ArrayMaster. They
                        ' therefore rely on that box holding at least four lines once this call
                        ' returns.
                        ShuffleMaster(ArrayMaster)

                        ' Each of the first four lines must exist or the indexing throws, which
                        ' lands in the inner Catch. Splitting on Lf alone can leave a trailing
                        ' carriage return on each line, which Trim drops from the path below.
                        Dim getOnsetstim1 As String = tbMaster_Mixed.Text.Split(ControlChars.Lf)(0) 'Randomize selected stimuli
                        lblstim1.Content = getOnsetstim1                        'get line1 of text box

                        Dim getOnsetstim2 As String = tbMaster_Mixed.Text.Split(ControlChars.Lf)(1)
                        lblstim2.Content = getOnsetstim2

                        Dim getOnsetstim3 As String = tbMaster_Mixed.Text.Split(ControlChars.Lf)(2)
                        lblstim3.Content = getOnsetstim3

                        Dim getOnsetstim4 As String = tbMaster_Mixed.Text.Split(ControlChars.Lf)(3)
                        lblstim4.Content = getOnsetstim4

                        ' The line names the image file under lblstimpath.
                        Dim stimpath1 As String = lblstimpath.Content & "\" & lblstim1.Content.Trim()
                        Dim Image1 As New ImageBrush()
                        ' The path must be absolute for this Uri. A relative folder, or a file
                        ' name that does not form a valid Uri, throws into the inner Catch before
                        ' any rectangle becomes visible.
                        Image1.ImageSource = New BitmapImage(New Uri(stimpath1, UriKind.Absolute))
                        Rect1.Fill = Image1

                        Dim stimpath2 As String = lblstimpath.Content & "\" & lblstim2.Content.Trim()
                        Dim Image2 As New ImageBrush()
                        Image2.ImageSource = New BitmapImage(New Uri(stimpath2, UriKind.Absolute))
                        Rect2.Fill = Image2

                        Dim stimpath3 As String = lblstimpath.Content & "\" & lblstim3.Content.Trim()
                        Dim Image3 As New ImageBrush()
                        Image3.ImageSource = New BitmapImage(New Uri(stimpath3, UriKind.Absolute))
                        Rect3.Fill = Image3

                        Dim stimpath4 As String = lblstimpath.Content & "\" & lblstim4.Content.Trim()
                        Dim Image4 As New ImageBrush()
                        Image4.ImageSource = New BitmapImage(New Uri(stimpath4, UriKind.Absolute))
                        Rect4.Fill = Image4

                        ' The four rectangles are revealed only after all four brushes were built,
                        ' so a failure on any image leaves them in their earlier state.
                        Rect1.Visibility = Visibility.Visible
                        Rect2.Visibility = Visibility.Visible
                        Rect3.Visibility = Visibility.Visible
                        Rect4.Visibility = Visibility.Visible

                        ' Setup ends in the same "playing" look that the even-parity branch below
                        ' restores: the cover is hidden, the pausebrush1 mask is on go, and pause
                        ' bars 2 to 5 are shown.
                        Rectangle1.Visibility = Visibility.Hidden
                        goback.Visibility = Visibility.Hidden
                        go.OpacityMask = Me.FindResource("pausebrush1")
                        go.Margin = New Thickness(0, 0, 0, 0)
                        pausebrush2.Visibility = Visibility.Visible
                        pausebrush3.Visibility = Visibility.Visible
                        pausebrush4.Visibility = Visibility.Visible
                        pausebrush5.Visibility = Visibility.Visible

                        ' Cleared only on success, so a press that failed setup repeats the whole
                        ' setup next time.
                        firsttrial = False
                    Catch ex As Exception
                        MsgBox("Not a valid folder for upload")
                    End Try
                End If
            Else
                ' Only a message is shown here. Execution carries on to the trial check below.
                MsgBox("Stimuli absent")
            End If

            ' `trial` is only read in this method. While it is 1 or less, presses do not change
            ' `blackout` or the pause look.
            If trial > 1 Then
                ' The parity of this running counter is the whole pause state. Starting from 0,
                ' one press makes it 1 (odd, paused) and the next makes it 2 (even, playing).
                blackout = blackout + 1
                ' Odd count: show the Rectangle1 cover and the goback button, shift go 10 to the
                ' right with the play mask, and hide pause bars 2 to 5.
                If blackout Mod 2 <> 0 Then

                    Rectangle1.Visibility = Visibility.Visible
                    goback.Visibility = Visibility.Visible
                    go.Margin = New Thickness(10, 0, 0, 0)
                    go.OpacityMask = playbrush
                    pausebrush2.Visibility = Visibility.Hidden
                    pausebrush3.Visibility = Visibility.Hidden
                    pausebrush4.Visibility = Visibility.Hidden
                    pausebrush5.Visibility = Visibility.Hidden
                End If

                ' Even count: beep, then restore exactly the playing look that first-trial setup
                ' applied.
                If blackout Mod 2 = 0 Then
                    My.Computer.Audio.Play("Stimuli/TransitionBeep.Wav", AudioPlayMode.Background)

                    Rectangle1.Visibility = Visibility.Hidden
                    goback.Visibility = Visibility.Hidden
                    go.OpacityMask = Me.FindResource("pausebrush1")
                    go.Margin = New Thickness(0, 0, 0, 0)
                    pausebrush2.Visibility = Visibility.Visible
                    pausebrush3.Visibility = Visibility.Visible
                    pausebrush4.Visibility = Visibility.Visible
                    pausebrush5.Visibility = Visibility.Visible
                End If
            End If
        Catch ex As Exception

            MsgBox("Something's not right")
        End Try
    End Sub

    ''' <summary>
    ''' No Handles clause is shown, so this runs only if the handler is attached elsewhere. The
    ''' suggested name is "SlideShow_" plus the date-time label's text, with the txt filter applied.
    ''' </summary>
    Private Sub Save_Click(sender As Object, e As RoutedEventArgs)
        Dim dialog As New Microsoft.Win32.SaveFileDialog()
        dialog.Filter = "txt files (*.txt)|*.txt"
        dialog.FilterIndex = 2
        dialog.RestoreDirectory = True
        dialog.FileName = "SlideShow_" & lblDateTimeString.Content
        ' ShowDialog returns a nullable Boolean. GetValueOrDefault turns both a cancelled dialog
        ' and a missing result into False, so nothing is written then.
        Dim saved As Boolean? = dialog.ShowDialog()

        If saved.GetValueOrDefault() AndAlso dialog.FileName <> "" Then
            ' WriteAllText creates the file or replaces an existing one with the current DataBox
            ' contents.
            File.WriteAllText(dialog.FileName, DataBox.Text)
        End If
    End Sub

    Private Sub HomeKey_Click(sender As Object, e As RoutedEventArgs) Handles HomeKey.Click
        gohome()
    End Sub


    ''' <summary>
    ''' The position is taken relative to WholeGrid, and 1920 splits it into a left area and a right
    ''' area. X exactly 1920 matches neither GridCH branch, so GridCH keeps its last position.
    ''' </summary>
    Private Sub HumanScreen_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        Dim MousePosition As Point

        MousePosition = Mouse.GetPosition(WholeGrid)
        If MousePosition.X > 1920 Then

            ' Maps a point on the area right of 1920 into GridCH at 0.46 scale. For example, X
            ' 2920 and Y 1050 give Left 460 and Top 460. The Double is rounded on assignment to
            ' Integer.
            Dim blah As Integer = 0.46 * (MousePosition.X - 1920)
            Canvas.SetLeft(GridCH, blah)
            Dim blahy As Integer = 0.46 * (MousePosition.Y - 50)
            Canvas.SetTop(GridCH, blahy)
        End If
        ' Anywhere left of 1920, GridCH is parked at the fixed spot Left -208, Top -8.
        If MousePosition.X < 1920 Then
            Canvas.SetLeft(GridCH, -208)
            Canvas.SetTop(GridCH, -8)
        End If

        ' Mouse.OverrideCursor applies to the whole application, not just this page. With
        ' CursorViz True both areas get the arrow.
        If My.Settings.CursorViz = True Then
            If MousePosition.X < 1920 Then

                Mouse.OverrideCursor = Cursors.Arrow
            ElseIf MousePosition.X >= 1920 Then
                Mouse.OverrideCursor = Cursors.Arrow
            End If

        End If
        ' With CursorViz False the arrow shows left of 1920 and the cursor is hidden at or beyond
        ' 1920. For example, X 2000 gives no cursor and X 1000 gives the arrow.
        If My.Settings.CursorViz = False Then
            If MousePosition.X < 1920 Then

                Mouse.OverrideCursor = Cursors.Arrow
            ElseIf MousePosition.X >= 1920 Then
                Mouse.OverrideCursor = Cursors.None
            End If

        End If


    End Sub
End Class
