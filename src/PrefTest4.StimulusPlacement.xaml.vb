' Prepares the PrefTest4 page for a trial. When trial is 1 it first builds a string of 1s and 0s
' in textboxre, one character per trial, from the chosen reinforcement schedule, and can
' optionally replace it with ShuffleString's result. Every call then resets per-trial state, calls
' settrialstim and the eight Shuffle routines, and reads two-digit cell codes for stimuli A to D
' from the location text box that matches the chosen placement layout. It moves RectStimA to
' RectStimD into the grid cells with those codes, numbered 11 to 25 row by row across a 3 by 5
' grid. Finally it fills each stimulus rectangle and its Rect_Stim partner with the image at the
' path held in the matching label.
Imports System.Data.OleDb
Imports System.IO.Ports
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Windows.Threading
Imports Phidget22
Imports Phidget22.Events

Partial Public Class PrefTest4
    Inherits Page

    ''' <summary>
    ''' The schedule block runs only when trial equals 1. For any other value, textboxre is left as
    ''' it is and only the reset, placement and image steps run. The block appends to whatever
    ''' textboxre already holds rather than replacing it.
    ''' </summary>
    Private Sub setstimuli()


        ' Starts at 10 and is incremented before each use, so the fifteen grid cells get the
        ' numbers 11 to 25.
        Dim Blank As Integer

        If (trial = 1) Then
            ' Runs once for each trial counted in lbltrialsetting, with the label content
            ' converted to a number. A count of 0 or less appends nothing. Each pass appends
            ' exactly one character, so character n+1 of the string belongs to loop value n.
            For ReinforcedTrials = 0 To lbltrialsetting.Content - 1
                ' Index 0 reinforces every trial. Index k from 1 to 49 writes 1 only when the loop
                ' value is a multiple of k+1, so the first trial (loop value 0) is always a 1. For
                ' example, index 2 with 7 trials gives 1001001. Any other index, including -1 for
                ' no selection, appends nothing.
                Select Case cb_Reinforcement.SelectedIndex
                    Case 0
                        textboxre.Text = textboxre.Text & "1"
                    Case 1
                        ' Comparison operators are evaluated left to right after Mod, so this
                        ' reads as (ReinforcedTrials Mod 2 = 0) = True, which is the same as the
                        ' Mod test alone. The cases below follow the same pattern.
                        If ReinforcedTrials Mod 2 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 2
                        If ReinforcedTrials Mod 3 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 3
                        If ReinforcedTrials Mod 4 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 4
                        If ReinforcedTrials Mod 5 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 5
                        If ReinforcedTrials Mod 6 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 6
                        If ReinforcedTrials Mod 7 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 7
                        If ReinforcedTrials Mod 8 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 8
                        If ReinforcedTrials Mod 9 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 9
                        If ReinforcedTrials Mod 10 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 10
                        If ReinforcedTrials Mod 11 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 11
                        If ReinforcedTrials Mod 12 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 12
                        If ReinforcedTrials Mod 13 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 13
                        If ReinforcedTrials Mod 14 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 14
                        If ReinforcedTrials Mod 15 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 15
                        If ReinforcedTrials Mod 16 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 16
                        If ReinforcedTrials Mod 17 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 17
                        If ReinforcedTrials Mod 18 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 18
                        If ReinforcedTrials Mod 19 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 19
                        If ReinforcedTrials Mod 20 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 20
                        If ReinforcedTrials Mod 21 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 21
                        If ReinforcedTrials Mod 22 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 22
                        If ReinforcedTrials Mod 23 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 23
                        If ReinforcedTrials Mod 24 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 24
                        If ReinforcedTrials Mod 25 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 25
                        If ReinforcedTrials Mod 26 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 26
                        If ReinforcedTrials Mod 27 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 27
                        If ReinforcedTrials Mod 28 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 28
                        If ReinforcedTrials Mod 29 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 29
                        If ReinforcedTrials Mod 30 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 30
                        If ReinforcedTrials Mod 31 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 31
                        If ReinforcedTrials Mod 32 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 32
                        If ReinforcedTrials Mod 33 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 33
                        If ReinforcedTrials Mod 34 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 34
                        If ReinforcedTrials Mod 35 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 35
                        If ReinforcedTrials Mod 36 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 36
                        If ReinforcedTrials Mod 37 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 37
                        If ReinforcedTrials Mod 38 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 38
                        If ReinforcedTrials Mod 39 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 39
                        If ReinforcedTrials Mod 40 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 40
                        If ReinforcedTrials Mod 41 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 41
                        If ReinforcedTrials Mod 42 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 42
                        If ReinforcedTrials Mod 43 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 43
                        If ReinforcedTrials Mod 44 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 44
                        If ReinforcedTrials Mod 45 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 45
                        If ReinforcedTrials Mod 46 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 46
                        If ReinforcedTrials Mod 47 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 47
                        If ReinforcedTrials Mod 48 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 48
                        If ReinforcedTrials Mod 49 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 49
                        If ReinforcedTrials Mod 50 = 0 = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                End Select
            Next

            ' With type index 1 the built string is replaced by ShuffleString's result on it. With
            ' any other index the fixed order produced by the loop is kept.
            If cb_ReinforcementType.SelectedIndex = 1 Then
                textboxre.Text = ShuffleString(textboxre.Text)
            End If
        End If

        ' Resets per-trial state before new positions are read. The three location boxes are
        ' emptied here, so at the placement Select below they hold codes only if something in the
        ' calls that follow writes to them.
        RectState = 1
        tbLoc1.Text = ""
        tbLoc1square.Text = ""
        tbLoc1diamond.Text = ""
        lblStimChoice.Content = "-"
        lblstimchoice1.Content = "-"
        settrialstim()
        ResponseWatch.Reset()

        ' All eight shuffles run on every call, whichever placement is selected, and always before
        ' any location text is read.
        Shuffle(POSshuffle)
        Shuffle1(POSshuffle1)
        Shuffle2(POSshuffle2)
        Shuffle3(POSshuffle3)
        Shuffle4(POSshuffle4)
        Shuffle5(POSshuffle5)
        Shuffle6(POSshuffle6)
        Shuffle7(POSshuffle7)

        ' Each location string is read as consecutive two-character codes: characters 1-2 for A,
        ' 3-4 for B, 5-6 for C and 7-8 for D. For example, "12182023" puts A in cell 12, B in 18,
        ' C in 20 and D in 23. Mid returns an empty string when the text is shorter than the start
        ' position.
        Select Case cb_Placement.SelectedIndex
            Case 0 'For both, doesn't matter if rows columns
                lblStimAx.Content = Mid(tbLoc1.Text, 1, 2)
                lblStimBx.Content = Mid(tbLoc1.Text, 3, 2)
                lblStimCx.Content = Mid(tbLoc1.Text, 5, 2)
                lblStimDx.Content = Mid(tbLoc1.Text, 7, 2)
            Case 1
                lblStimAx.Content = Mid(tbLoc1square.Text, 1, 2)
                lblStimBx.Content = Mid(tbLoc1square.Text, 3, 2)
                lblStimCx.Content = Mid(tbLoc1square.Text, 5, 2)
                lblStimDx.Content = Mid(tbLoc1square.Text, 7, 2)
            Case 2
                lblStimAx.Content = Mid(tbLoc1diamond.Text, 1, 2)
                lblStimBx.Content = Mid(tbLoc1diamond.Text, 3, 2)
                lblStimCx.Content = Mid(tbLoc1diamond.Text, 5, 2)
                lblStimDx.Content = Mid(tbLoc1diamond.Text, 7, 2)
            Case 3
                ' Unlike the three boxes emptied above, tbLocrectangle, tbLocrow3, tbLoccol3,
                ' tbLocrow2 and tbLoccol2 are not cleared in this method. These layouts read
                ' whatever text those boxes currently hold.
                lblStimAx.Content = Mid(tbLocrectangle.Text, 1, 2)
                lblStimBx.Content = Mid(tbLocrectangle.Text, 3, 2)
                lblStimCx.Content = Mid(tbLocrectangle.Text, 5, 2)
                lblStimDx.Content = Mid(tbLocrectangle.Text, 7, 2)
            Case 4
                lblStimAx.Content = Mid(tbLocrow3.Text, 1, 2)
                lblStimBx.Content = Mid(tbLocrow3.Text, 3, 2)
                lblStimCx.Content = Mid(tbLocrow3.Text, 5, 2)
                ' The row and column layouts with three stimuli park D on code 25. That is the
                ' bottom-right cell, row 2, column 4.
                lblStimDx.Content = "25" 'blank
            Case 5
                lblStimAx.Content = Mid(tbLoccol3.Text, 1, 2)
                lblStimBx.Content = Mid(tbLoccol3.Text, 3, 2)
                lblStimCx.Content = Mid(tbLoccol3.Text, 5, 2)
                lblStimDx.Content = "25" 'blank
            Case 6
                lblStimAx.Content = Mid(tbLocrow2.Text, 1, 2)
                lblStimBx.Content = Mid(tbLocrow2.Text, 3, 2)
                ' The two-stimulus layouts park C on 24 (row 2, column 3) and D on 25 (row 2,
                ' column 4), the last two cells of the bottom row.
                lblStimCx.Content = "24" 'blank
                lblStimDx.Content = "25" 'blank
            Case 7
                lblStimAx.Content = Mid(tbLoccol2.Text, 1, 2)
                lblStimBx.Content = Mid(tbLoccol2.Text, 3, 2)
                lblStimCx.Content = "24" 'blank
                lblStimDx.Content = "25" 'blank
        End Select

        ' Cell numbers follow 11 + row*5 + column. For example, row 1, column 2 is 11 + 5 + 2 =
        ' 18, and row 2, column 4 is 25, the highest code.
        Blank = 10

        ' Walks the grid row by row, three rows of five columns, so each cell number is visited
        ' exactly once in increasing order.
        For rows = 0 To 2
            For columns = 0 To 4
                Blank = Blank + 1  'Numbers each blank
                Dim newlabel As New Label()
                Grid.SetRow(newlabel, rows)
                Grid.SetColumn(newlabel, columns)
                With newlabel
                    .Content = Blank
                    .Foreground = Brushes.Transparent
                    .Background = Brushes.Black
                End With

                ' Select Case stops at the first match. If two stimuli share a code, only the
                ' earlier of A, B, C, D is moved and the other keeps whatever cell it had before.
                ' A code that matches no number from 11 to 25 also leaves its rectangle where it
                ' was. The match depends on the label's text content being converted to a number
                ' for the comparison.
                Select Case Blank
                    Case Is = lblStimAx.Content

                        Grid.SetRow(RectStimA, rows)
                        Grid.SetColumn(RectStimA, columns)
                        ' A Z-index of 10 draws the stimulus above any child of the same cell that
                        ' has a lower Z-index.
                        Panel.SetZIndex(RectStimA, 10)

                        ' The matched label now holds the Integer cell number instead of the
                        ' two-character text. Later cells never match it again, because each cell
                        ' number occurs only once in the loop.
                        lblStimAx.Content = Blank
                    Case Is = lblStimBx.Content

                        Grid.SetRow(RectStimB, rows)
                        Grid.SetColumn(RectStimB, columns)
                        Panel.SetZIndex(RectStimB, 10)

                        lblStimBx.Content = Blank
                    Case Is = lblStimCx.Content

                        Grid.SetRow(RectStimC, rows)
                        Grid.SetColumn(RectStimC, columns)
                        Panel.SetZIndex(RectStimC, 10)

                        lblStimCx.Content = Blank
                    Case Is = lblStimDx.Content

                        Grid.SetRow(RectStimD, rows)
                        Grid.SetColumn(RectStimD, columns)
                        Panel.SetZIndex(RectStimD, 10)

                        lblStimDx.Content = Blank
                End Select

            Next
        Next

        ' Each brush is built from an absolute path or URI held in the path label. A relative or
        ' malformed path makes the Uri constructor throw before this stimulus is filled. The same
        ' brush instance fills both RectStimA and Rect_StimA, so the two always show the same
        ' image.
        Dim panel_brushstim As New ImageBrush 'Sets stimuli onto rectangles
        panel_brushstim.ImageSource = New BitmapImage(New Uri(lblStimApath.Content, UriKind.Absolute))
        RectStimA.Fill = panel_brushstim
        Rect_StimA.Fill = panel_brushstim

        ' Stimuli are filled in order A to D. If an earlier path throws, the later stimuli keep
        ' their previous fills, and the timestamp at the end is not updated.
        Dim panel_brushstimB As New ImageBrush
        panel_brushstimB.ImageSource = New BitmapImage(New Uri(lblStimBpath.Content, UriKind.Absolute))
        RectStimB.Fill = panel_brushstimB
        Rect_StimB.Fill = panel_brushstimB

        Dim panel_brushstimC As New ImageBrush
        panel_brushstimC.ImageSource = New BitmapImage(New Uri(lblStimCpath.Content, UriKind.Absolute))
        RectStimC.Fill = panel_brushstimC
        Rect_StimC.Fill = panel_brushstimC

        Dim panel_brushstimD As New ImageBrush
        panel_brushstimD.ImageSource = New BitmapImage(New Uri(lblStimDpath.Content, UriKind.Absolute))
        RectStimD.Fill = panel_brushstimD
        Rect_StimD.Fill = panel_brushstimD


        ' The trial timestamp is copied from whatever lblDateTimeString shows once positions and
        ' images have all been assigned. It is written on every call, not only on the first trial.
        lbltrialtimestamp.Content = lblDateTimeString.Content


    End Sub

End Class
