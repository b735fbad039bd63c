' Runs the end-of-turn step of a card-matching page: it decides which reward setting to raise,
' removes matched cards from the board, and re-arms the board for the next pick. Four groups, A to
' D, each keep a pick count and two per-card flags, and each card's slot number 1 to 8 is read
' from a label's Content. Spinit reads the counts twice, once to choose the reward and once to
' choose between hiding matched flippers and turning all fronts down, and only then zeroes them.
' The cleared flags then decide which Rect overlays come back.
Imports System
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.ResourceDictionary


Partial Public Class Mem1
    Inherits System.Windows.Controls.Page

#Region "'Move card from Start to Starting Pan array'"
    ''' <summary>
    ''' Async Sub returns to its caller at the first Await, so whoever calls Spinit cannot wait for
    ''' the turn to finish. The fields it reads and writes can still be in the middle of changing
    ''' while the awaits are pending.
    ''' </summary>
    Public Async Sub Spinit()
        ' The pointer is moved to the fixed screen point 500,500 before each wait. This uses the
        ' Windows Forms cursor API from inside a WPF page, so the coordinates are screen pixels,
        ' not page units.
        System.Windows.Forms.Cursor.Position = New System.Drawing.Point(500, 500)    'un-hide mouse cursor
        'Click timer during card movement
        Await Delay1()

        If MemCountA <> 2 And MemCountB <> 2 And MemCountC <> 2 And MemCountD <> 2 Then    'single card reward
            My.Settings.buzzgo = True
        Else                                                                            ' 2 card reward
            ' Reached when at least one group has a count of exactly 2. Only one of the two
            ' settings is set per call, and neither is cleared here.
            My.Settings.Pelletgo = True
        End If

        'Click timer during card movement
        System.Windows.Forms.Cursor.Position = New System.Drawing.Point(500, 500)    'un-hide mouse cursor
        ' Two further waits separate the reward from the hiding of matched cards.
        Await Delay1()
        Await Delay1()
        ' Each group is handled on its own, so two groups can both be at 2 and have all four of
        ' their flippers hidden in the same turn. For example, MemCountB = 2 with lblB1Loc showing
        ' 3 and lblB2Loc showing 6 hides flipper3 and flipper6 and clears B1visflag and B2visflag.
        Select Case MemCountA             ' if two cards were selected we won element
            Case 2
                ' The flags are cleared before the Rect pass below, so a matched card's overlay is
                ' never shown again.
                A1visflag = False
                A2visflag = False
                ' Content is an Object compared late-bound against integers. A slot outside 1 to
                ' 8, or Content that is not a number, matches no case and hides nothing.
                Select Case lblA1Loc.Content  ' find out location of 1st selected card and hide flipper
                    Case 1
                        flipper1.Visibility = Visibility.Hidden
                    Case 2
                        flipper2.Visibility = Visibility.Hidden
                    Case 3
                        flipper3.Visibility = Visibility.Hidden
                    Case 4
                        flipper4.Visibility = Visibility.Hidden
                    Case 5
                        flipper5.Visibility = Visibility.Hidden
                    Case 6
                        flipper6.Visibility = Visibility.Hidden
                    Case 7
                        flipper7.Visibility = Visibility.Hidden
                    Case 8
                        flipper8.Visibility = Visibility.Hidden
                End Select
                ' If both labels give the same slot, the same flipper is simply hidden twice, and
                ' the other card stays visible.
                Select Case lblA2Loc.Content  ' find out location of 2nd selected card and hide flipper
                    Case 1
                        flipper1.Visibility = Visibility.Hidden
                    Case 2
                        flipper2.Visibility = Visibility.Hidden
                    Case 3
                        flipper3.Visibility = Visibility.Hidden
                    Case 4
                        flipper4.Visibility = Visibility.Hidden
                    Case 5
                        flipper5.Visibility = Visibility.Hidden
                    Case 6
                        flipper6.Visibility = Visibility.Hidden
                    Case 7
                        flipper7.Visibility = Visibility.Hidden
                    Case 8
                        flipper8.Visibility = Visibility.Hidden
                End Select
        End Select
        ' Same pattern for group B, using its own labels and flags.
        Select Case MemCountB             ' if two cards were selected we won element
            Case 2
                B1visflag = False
                B2visflag = False
                Select Case lblB1Loc.Content  ' find out location of 1st selected card and hide flipper
                    Case 1
                        flipper1.Visibility = Visibility.Hidden
                    Case 2
                        flipper2.Visibility = Visibility.Hidden
                    Case 3
                        flipper3.Visibility = Visibility.Hidden
                    Case 4
                        flipper4.Visibility = Visibility.Hidden
                    Case 5
                        flipper5.Visibility = Visibility.Hidden
                    Case 6
                        flipper6.Visibility = Visibility.Hidden
                    Case 7
                        flipper7.Visibility = Visibility.Hidden
                    Case 8
                        flipper8.Visibility = Visibility.Hidden
                End Select
                Select Case lblB2Loc.Content  ' find out location of 2nd selected card and hide flipper
                    Case 1
                        flipper1.Visibility = Visibility.Hidden
                    Case 2
                        flipper2.Visibility = Visibility.Hidden
                    Case 3
                        flipper3.Visibility = Visibility.Hidden
                    Case 4
                        flipper4.Visibility = Visibility.Hidden
                    Case 5
                        flipper5.Visibility = Visibility.Hidden
                    Case 6
                        flipper6.Visibility = Visibility.Hidden
                    Case 7
                        flipper7.Visibility = Visibility.Hidden
                    Case 8
                        flipper8.Visibility = Visibility.Hidden
                End Select
        End Select
        ' Same pattern for group C.
        Select Case MemCountC             ' if two cards were selected we won element
            Case 2
                C1visflag = False
                C2visflag = False
                Select Case lblC1Loc.Content  ' find out location of 1st selected card and hide flipper
                    Case 1
                        flipper1.Visibility = Visibility.Hidden
                    Case 2
                        flipper2.Visibility = Visibility.Hidden
                    Case 3
                        flipper3.Visibility = Visibility.Hidden
                    Case 4
                        flipper4.Visibility = Visibility.Hidden
                    Case 5
                        flipper5.Visibility = Visibility.Hidden
                    Case 6
                        flipper6.Visibility = Visibility.Hidden
                    Case 7
                        flipper7.Visibility = Visibility.Hidden
                    Case 8
                        flipper8.Visibility = Visibility.Hidden
                End Select
                Select Case lblC2Loc.Content  ' find out location of 2nd selected card and hide flipper
                    Case 1
                        flipper1.Visibility = Visibility.Hidden
                    Case 2
                        flipper2.Visibility = Visibility.Hidden
                    Case 3
                        flipper3.Visibility = Visibility.Hidden
                    Case 4
                        flipper4.Visibility = Visibility.Hidden
                    Case 5
                        flipper5.Visibility = Visibility.Hidden
                    Case 6
                        flipper6.Visibility = Visibility.Hidden
                    Case 7
                        flipper7.Visibility = Visibility.Hidden
                    Case 8
                        flipper8.Visibility = Visibility.Hidden
                End Select
        End Select
        ' Same pattern for group D, the last group checked before the no-match branch.
        Select Case MemCountD            ' if two cards were selected we won element
            Case 2
                D1visflag = False
                D2visflag = False
                Select Case lblD1Loc.Content  ' find out location of 1st selected card and hide flipper
                    Case 1
                        flipper1.Visibility = Visibility.Hidden
                    Case 2
                        flipper2.Visibility = Visibility.Hidden
                    Case 3
                        flipper3.Visibility = Visibility.Hidden
                    Case 4
                        flipper4.Visibility = Visibility.Hidden
                    Case 5
                        flipper5.Visibility = Visibility.Hidden
                    Case 6
                        flipper6.Visibility = Visibility.Hidden
                    Case 7
                        flipper7.Visibility = Visibility.Hidden
                    Case 8
                        flipper8.Visibility = Visibility.Hidden
                End Select
                Select Case lblD2Loc.Content  ' find out location of 2nd selected card and hide flipper
                    Case 1
                        flipper1.Visibility = Visibility.Hidden
                    Case 2
                        flipper2.Visibility = Visibility.Hidden
                    Case 3
                        flipper3.Visibility = Visibility.Hidden
                    Case 4
                        flipper4.Visibility = Visibility.Hidden
                    Case 5
                        flipper5.Visibility = Visibility.Hidden
                    Case 6
                        flipper6.Visibility = Visibility.Hidden
                    Case 7
                        flipper7.Visibility = Visibility.Hidden
                    Case 8
                        flipper8.Visibility = Visibility.Hidden
                End Select
        End Select

        If MemCountA <> 2 And MemCountB <> 2 And MemCountC <> 2 And MemCountD <> 2 Then   'only dot score
            ' All eight flippers are turned back regardless of which ones were picked. Flippers
            ' already hidden in an earlier turn only have their front state changed.
            flipper1.FrontVisible = False
            flipper2.FrontVisible = False
            flipper3.FrontVisible = False
            flipper4.FrontVisible = False
            flipper5.FrontVisible = False
            flipper6.FrontVisible = False
            flipper7.FrontVisible = False
            flipper8.FrontVisible = False
        End If

        ' These waits sit between turning the cards face down and re-showing the overlays.
        Await Delay1()

        'Click timer during card movement
        System.Windows.Forms.Cursor.Position = New System.Drawing.Point(500, 500)    'un-hide mouse cursor
        Await Delay1()

        ' Resetting all four group counts and CardCount ends the turn. The next pick starts from
        ' zero in every group.
        MemCountA = 0
        MemCountB = 0
        MemCountC = 0
        MemCountD = 0
        CardCount = 0
        ' At this point a flag is still True only for cards not removed in this call, because
        ' matched pairs had theirs cleared above. Each such card gets the Rect at its slot made
        ' visible again.
        If A1visflag = True Then       'card A1 flag
            Select Case lblA1Loc.Content
                Case 1
                    Rect1.Visibility = Visibility.Visible
                Case 2
                    Rect2.Visibility = Visibility.Visible
                Case 3
                    Rect3.Visibility = Visibility.Visible
                Case 4
                    Rect4.Visibility = Visibility.Visible
                Case 5
                    Rect5.Visibility = Visibility.Visible
                Case 6
                    Rect6.Visibility = Visibility.Visible
                Case 7
                    Rect7.Visibility = Visibility.Visible
                Case 8
                    Rect8.Visibility = Visibility.Visible
            End Select
        End If
        ' As for A1, with the slot read from lblA2Loc.
        If A2visflag = True Then       'card A2 flag
            Select Case lblA2Loc.Content
                Case 1
                    Rect1.Visibility = Visibility.Visible
                Case 2
                    Rect2.Visibility = Visibility.Visible
                Case 3
                    Rect3.Visibility = Visibility.Visible
                Case 4
                    Rect4.Visibility = Visibility.Visible
                Case 5
                    Rect5.Visibility = Visibility.Visible
                Case 6
                    Rect6.Visibility = Visibility.Visible
                Case 7
                    Rect7.Visibility = Visibility.Visible
                Case 8
                    Rect8.Visibility = Visibility.Visible
            End Select
        End If
        ' Group B's flags, checked one card at a time. An unmatched B card keeps its flag and gets
        ' its Rect shown.
        If B1visflag = True Then       'card B1 flag
            Select Case lblB1Loc.Content
                Case 1
                    Rect1.Visibility = Visibility.Visible
                Case 2
                    Rect2.Visibility = Visibility.Visible
                Case 3
                    Rect3.Visibility = Visibility.Visible
                Case 4
                    Rect4.Visibility = Visibility.Visible
                Case 5
                    Rect5.Visibility = Visibility.Visible
                Case 6
                    Rect6.Visibility = Visibility.Visible
                Case 7
                    Rect7.Visibility = Visibility.Visible
                Case 8
                    Rect8.Visibility = Visibility.Visible
            End Select
        End If
        If B2visflag = True Then       'card B2 flag
            Select Case lblB2Loc.Content
                Case 1
                    Rect1.Visibility = Visibility.Visible
                Case 2
                    Rect2.Visibility = Visibility.Visible
                Case 3
                    Rect3.Visibility = Visibility.Visible
                Case 4
                    Rect4.Visibility = Visibility.Visible
                Case 5
                    Rect5.Visibility = Visibility.Visible
                Case 6
                    Rect6.Visibility = Visibility.Visible
                Case 7
                    Rect7.Visibility = Visibility.Visible
                Case 8
                    Rect8.Visibility = Visibility.Visible
            End Select
        End If
        ' Group C's flags work the same way, with slots taken from lblC1Loc and lblC2Loc.
        If C1visflag = True Then       'card C1 flag
            Select Case lblC1Loc.Content
                Case 1
                    Rect1.Visibility = Visibility.Visible
                Case 2
                    Rect2.Visibility = Visibility.Visible
                Case 3
                    Rect3.Visibility = Visibility.Visible
                Case 4
                    Rect4.Visibility = Visibility.Visible
                Case 5
                    Rect5.Visibility = Visibility.Visible
                Case 6
                    Rect6.Visibility = Visibility.Visible
                Case 7
                    Rect7.Visibility = Visibility.Visible
                Case 8
                    Rect8.Visibility = Visibility.Visible
            End Select
        End If
        If C2visflag = True Then       'card C2 flag
            Select Case lblC2Loc.Content
                Case 1
                    Rect1.Visibility = Visibility.Visible
                Case 2
                    Rect2.Visibility = Visibility.Visible
                Case 3
                    Rect3.Visibility = Visibility.Visible
                Case 4
                    Rect4.Visibility = Visibility.Visible
                Case 5
                    Rect5.Visibility = Visibility.Visible
                Case 6
                    Rect6.Visibility = Visibility.Visible
                Case 7
                    Rect7.Visibility = Visibility.Visible
                Case 8
                    Rect8.Visibility = Visibility.Visible
            End Select
        End If
        ' Group D's flags. A slot label outside 1 to 8 leaves every Rect unchanged.
        If D1visflag = True Then       'card D1 flag
            Select Case lblD1Loc.Content
                Case 1
                    Rect1.Visibility = Visibility.Visible
                Case 2
                    Rect2.Visibility = Visibility.Visible
                Case 3
                    Rect3.Visibility = Visibility.Visible
                Case 4
                    Rect4.Visibility = Visibility.Visible
                Case 5
                    Rect5.Visibility = Visibility.Visible
                Case 6
                    Rect6.Visibility = Visibility.Visible
                Case 7
                    Rect7.Visibility = Visibility.Visible
                Case 8
                    Rect8.Visibility = Visibility.Visible
            End Select
        End If
        ' Last flag checked. Several flags pointing at the same slot just set the same Rect
        ' visible more than once.
        If D2visflag = True Then       'card D2 flag
            Select Case lblD2Loc.Content
                Case 1
                    Rect1.Visibility = Visibility.Visible
                Case 2
                    Rect2.Visibility = Visibility.Visible
                Case 3
                    Rect3.Visibility = Visibility.Visible
                Case 4
                    Rect4.Visibility = Visibility.Visible
                Case 5
                    Rect5.Visibility = Visibility.Visible
                Case 6
                    Rect6.Visibility = Visibility.Visible
                Case 7
                    Rect7.Visibility = Visibility.Visible
                Case 8
                    Rect8.Visibility = Visibility.Visible
            End Select
        End If
        ' The pointer is moved to the same point a final time after the overlays are restored.
        System.Windows.Forms.Cursor.Position = New System.Drawing.Point(500, 500)    'un-hide mouse cursor
    End Sub


#End Region
End Class
