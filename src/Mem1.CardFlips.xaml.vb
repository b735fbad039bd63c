Imports System.Windows
Imports System.Windows.Threading
Imports Microsoft.Expression.Drawing
Imports Phidget22
Imports System.Data.OleDb
Imports System.Windows.Media.Animation


Partial Public Class Mem1
    Inherits System.Windows.Controls.Page

#Region "Click Event For Rectangles - Flips Cards Revealed"

    ''' <summary>
    ''' Handles a tap on any of the eight card covers. Only the first two taps counted by CardCount
    ''' are processed. Each one flips the card, finds which card sits in the tapped slot, adds to
    ''' that pair's count, gives the card a first-seen order number, and logs the card and that
    ''' number.
    ''' </summary>
    Private Sub Rect_Click(sender As Object, e As RoutedEventArgs)
        ' The sound plays before the CardCount guard below, so a third or later tap that is
        ' otherwise ignored still makes the flip sound.
        Snds.Play("CardFlip")
        'click sound effect

        CardCount += 1

        ' Check to see if there are already 2 cards flipped
        If CardCount < 3 Then
            ' FlipCount counts only taps that pass the guard. If sender.Tag matches none of the
            ' eight cases, both FlipCount and CardCount still rise. That tap uses up one of the
            ' two flips and can trigger Spinit with nothing flipped or recorded.
            FlipCount += 1
            ' Determine which card (Rectangle) is clicked
            Select Case sender.Tag
                ' The tap is mapped to a slot number by scanning all eight Loc labels for the one
                ' holding this slot. Each slot number should appear in exactly one Loc label. If
                ' two labels share a number, one tap logs both cards and raises two counts. If no
                ' label holds it, the card flips but nothing is recorded.
                Case "Rect1"
                    ' Showing the front is the visible flip. The recording below does not depend
                    ' on it.
                    flipper1.FrontVisible = True
                    ' Hidden WPF elements take no input, so this cover cannot be tapped again
                    ' while it stays hidden. This keeps one card from supplying both flips of a
                    ' turn.
                    Rect1.Visibility = Visibility.Hidden
                    ' Label Content is typed Object, so this equality is a late-bound Visual Basic
                    ' comparison and compiles only with Option Strict off. At run time an Integer
                    ' 1 and a numeric string such as "1" both compare equal to 1. An empty Content
                    ' (Nothing) is treated as 0, so it matches no slot from 1 to 8. Text that
                    ' cannot be read as a number raises an InvalidCastException. That ends the
                    ' handler partway through, after the flip and the hidden cover have already
                    ' been applied.
                    If lblA1Loc.Content = 1 Then
                        ' MemCountA goes up on every reveal of A1 or A2, repeats included. This
                        ' method only ever adds to it. The pair check at the end fires when the
                        ' count is exactly 2.
                        MemCountA += 1
                        ' The flag keeps the order number of a card's first reveal for the trial.
                        ' OrderCount rises only on a first reveal, so within this method it can go
                        ' up at most once per card, eight times in all.
                        If A1Ordflag = False Then
                            ' OrderCount is shared by all eight cards and this method never lowers
                            ' it, so the number given here depends on every first reveal before
                            ' it. For example, if B2 and C1 were first revealed earlier,
                            ' OrderCount goes from 2 to 3 and A1 is numbered 3.
                            OrderCount += 1
                            ' The label also stores the order number. The log line below reads it
                            ' back from the label rather than from OrderCount. So a later repeat
                            ' reveal of A1 logs this stored value even after OrderCount has moved
                            ' on.
                            lblA1ORD.Content = OrderCount
                            ' The flag is set only after the number is stored, so the assignment
                            ' above happens once per card. This method never clears the flag.
                            ' While it stays True, A1 keeps its first number for every further
                            ' reveal.
                            A1Ordflag = True
                        End If
                        ' tb_flipseq and tb_ordseq always grow together, one entry each per
                        ' recorded card, so the Nth item in one belongs with the Nth item in the
                        ' other. For example, if B2 in slot 3 is tapped first and A1 in slot 6
                        ' second, the boxes read "B2;A1;" and "1;2;".
                        tb_flipseq.Text &= "A1;"
                        ' On a repeat reveal the card's existing order number is logged again, not
                        ' a new one. Continuing the example, tapping slot 3 again later appends
                        ' "B2;" and "1;".
                        tb_ordseq.Text &= lblA1ORD.Content & ";"
                    End If
                    ' Each card is tested with its own If rather than ElseIf, so A2 is still
                    ' checked after A1 has matched. The order of these tests, A1 through D2, is
                    ' the order in which entries are appended when more than one label holds the
                    ' same slot.
                    If lblA2Loc.Content = 1 Then
                        ' A1 and A2 share MemCountA. Suppose A1 is in slot 1 and A2 in slot 5.
                        ' Revealing A1 and then A2 takes the count from 0 to 1 to 2, and the
                        ' second tap then meets the pair test at the end of the method.
                        MemCountA += 1
                        ' A2 has its own flag, separate from A1's, so the two halves of a pair
                        ' each take an order number of their own.
                        If A2Ordflag = False Then
                            OrderCount += 1
                            ' After this line lblA2ORD holds an Integer. The & on the log line
                            ' turns it into text, so a stored 4 is logged as "4;".
                            lblA2ORD.Content = OrderCount
                            A2Ordflag = True
                        End If
                        ' The card name is written literally in each block, so the name logged
                        ' comes from which Loc label matched, not from the tapped cover. A tap on
                        ' Rect1 can log any of the eight names.
                        tb_flipseq.Text &= "A2;"
                        ' This append must stay paired with the one above. Dropping or reordering
                        ' either one would shift every later position in tb_ordseq against
                        ' tb_flipseq.
                        tb_ordseq.Text &= lblA2ORD.Content & ";"
                    End If
                    ' B1 and B2 feed MemCountB the same way A1 and A2 feed MemCountA. With B1 in
                    ' slot 1 and B2 in slot 7, a tap on Rect1 followed by a tap on Rect7 takes
                    ' MemCountB from 0 to 2.
                    If lblB1Loc.Content = 1 Then
                        MemCountB += 1
                        ' B1Ordflag works like the A flags. False means B1 has not yet been given
                        ' an order number by this method since the flag was last False.
                        If B1Ordflag = False Then
                            OrderCount += 1
                            lblB1ORD.Content = OrderCount
                            B1Ordflag = True
                        End If
                        ' Example: if B1 is the third card ever revealed, both boxes gain an entry
                        ' at the same position, "B1;" in one and "3;" in the other.
                        tb_flipseq.Text &= "B1;"
                        tb_ordseq.Text &= lblB1ORD.Content & ";"
                    End If
                    ' B2 shares MemCountB with B1 but keeps its own flag and order label.
                    ' Revealing B1 and B2 therefore gives two order numbers and one pair count of
                    ' 2.
                    If lblB2Loc.Content = 1 Then
                        MemCountB += 1
                        If B2Ordflag = False Then
                            OrderCount += 1
                            lblB2ORD.Content = OrderCount
                            B2Ordflag = True
                        End If
                        ' Only the name differs between the B1 and B2 blocks, so the log tells the
                        ' two halves of the B pair apart even though the pair count does not.
                        tb_flipseq.Text &= "B2;"
                        tb_ordseq.Text &= lblB2ORD.Content & ";"
                    End If
                    ' C1 and C2 raise only MemCountC. A tap here leaves MemCountA, MemCountB and
                    ' MemCountD as they were, so this card can bring only the C pair to 2.
                    If lblC1Loc.Content = 1 Then
                        MemCountC += 1
                        If C1Ordflag = False Then
                            OrderCount += 1
                            lblC1ORD.Content = OrderCount
                            C1Ordflag = True
                        End If
                        tb_flipseq.Text &= "C1;"
                        tb_ordseq.Text &= lblC1ORD.Content & ";"
                    End If
                    ' C2 completes the C pair whenever C1 was revealed on any earlier accepted
                    ' tap. The count is not tied to a single turn here, so the two halves may come
                    ' from different turns.
                    If lblC2Loc.Content = 1 Then
                        MemCountC += 1
                        If C2Ordflag = False Then
                            OrderCount += 1
                            lblC2ORD.Content = OrderCount
                            C2Ordflag = True
                        End If
                        tb_flipseq.Text &= "C2;"
                        tb_ordseq.Text &= lblC2ORD.Content & ";"
                    End If
                    ' D1 follows the same steps as every other card. It is the seventh of eight
                    ' independent tests, so it runs even if an earlier label in this case already
                    ' matched slot 1.
                    If lblD1Loc.Content = 1 Then
                        MemCountD += 1
                        If D1Ordflag = False Then
                            OrderCount += 1
                            lblD1ORD.Content = OrderCount
                            D1Ordflag = True
                        End If
                        tb_flipseq.Text &= "D1;"
                        tb_ordseq.Text &= lblD1ORD.Content & ";"
                    End If
                    ' D2 is the last test in this case. After it, control leaves the Select Case,
                    ' and the CardCount and pair checks that follow run once for the whole tap,
                    ' however many labels matched.
                    If lblD2Loc.Content = 1 Then
                        MemCountD += 1
                        If D2Ordflag = False Then
                            OrderCount += 1
                            lblD2ORD.Content = OrderCount
                            D2Ordflag = True
                        End If
                        tb_flipseq.Text &= "D2;"
                        ' This method only ever appends to the two text boxes. So after N recorded
                        ' cards each box has N semicolon-terminated entries. For example, three
                        ' reveals can give "A1;C2;A1;" beside "1;2;1;".
                        tb_ordseq.Text &= lblD2ORD.Content & ";"
                    End If
                ' Rect2 through Rect8 repeat the Rect1 block exactly, each testing its own slot
                ' number. Any change to how a reveal is recorded has to be made in all eight cases
                ' and in all eight card checks inside each case.
                Case "Rect2"
                    ' In this case flipper2, Rect2 and the constant 2 must all refer to the same
                    ' slot. Otherwise a tap would show one card face while recording the card of
                    ' another slot.
                    flipper2.FrontVisible = True
                    Rect2.Visibility = Visibility.Hidden
                    ' Slot 2 is checked against all eight Loc labels. If A1's label holds 2, this
                    ' tap adds one to MemCountA and logs "A1;" together with A1's stored order
                    ' number.
                    If lblA1Loc.Content = 2 Then
                        MemCountA += 1
                        If A1Ordflag = False Then
                            OrderCount += 1
                            lblA1ORD.Content = OrderCount
                            A1Ordflag = True
                        End If
                        tb_flipseq.Text &= "A1;"
                        ' Reading lblA1ORD here matters when A1 was first seen on an earlier tap.
                        ' If A1 got number 2 and OrderCount is now 5, the entry logged is "2;",
                        ' not "5;".
                        tb_ordseq.Text &= lblA1ORD.Content & ";"
                    End If
                    If lblA2Loc.Content = 2 Then
                        MemCountA += 1
                        If A2Ordflag = False Then
                            OrderCount += 1
                            lblA2ORD.Content = OrderCount
                            A2Ordflag = True
                        End If
                        tb_flipseq.Text &= "A2;"
                        tb_ordseq.Text &= lblA2ORD.Content & ";"
                    End If
                    ' If B1 sits in slot 2, a tap on Rect2 adds 1 to MemCountB only. Whether the
                    ' pair test then fires depends on an earlier B2 reveal, because only that
                    ' brings MemCountB to 2.
                    If lblB1Loc.Content = 2 Then
                        MemCountB += 1
                        If B1Ordflag = False Then
                            OrderCount += 1
                            lblB1ORD.Content = OrderCount
                            B1Ordflag = True
                        End If
                        tb_flipseq.Text &= "B1;"
                        tb_ordseq.Text &= lblB1ORD.Content & ";"
                    End If
                    If lblB2Loc.Content = 2 Then
                        MemCountB += 1
                        If B2Ordflag = False Then
                            OrderCount += 1
                            lblB2ORD.Content = OrderCount
                            B2Ordflag = True
                        End If
                        tb_flipseq.Text &= "B2;"
                        tb_ordseq.Text &= lblB2ORD.Content & ";"
                    End If
                    If lblC1Loc.Content = 2 Then
                        MemCountC += 1
                        If C1Ordflag = False Then
                            OrderCount += 1
                            lblC1ORD.Content = OrderCount
                            C1Ordflag = True
                        End If
                        tb_flipseq.Text &= "C1;"
                        tb_ordseq.Text &= lblC1ORD.Content & ";"
                    End If
                    If lblC2Loc.Content = 2 Then
                        MemCountC += 1
                        If C2Ordflag = False Then
                            OrderCount += 1
                            lblC2ORD.Content = OrderCount
                            C2Ordflag = True
                        End If
                        tb_flipseq.Text &= "C2;"
                        tb_ordseq.Text &= lblC2ORD.Content & ";"
                    End If
                    ' D1 compared with 2 uses the same late-bound equality as every other Loc
                    ' test, so slot 2 stored as the text "2" matches here too.
                    If lblD1Loc.Content = 2 Then
                        MemCountD += 1
                        If D1Ordflag = False Then
                            OrderCount += 1
                            lblD1ORD.Content = OrderCount
                            D1Ordflag = True
                        End If
                        tb_flipseq.Text &= "D1;"
                        tb_ordseq.Text &= lblD1ORD.Content & ";"
                    End If
                    If lblD2Loc.Content = 2 Then
                        MemCountD += 1
                        If D2Ordflag = False Then
                            OrderCount += 1
                            lblD2ORD.Content = OrderCount
                            D2Ordflag = True
                        End If
                        tb_flipseq.Text &= "D2;"
                        tb_ordseq.Text &= lblD2ORD.Content & ";"
                    End If
                ' The Select matches on sender.Tag, so the Tag of the third cover has to equal
                ' "Rect3". The element's name alone does not route a tap to this case.
                Case "Rect3"
                    flipper3.FrontVisible = True
                    Rect3.Visibility = Visibility.Hidden
                    ' Example for slot 3: if lblC2Loc holds 3 and C2 has not been seen, C2 takes
                    ' the next order number, MemCountC rises by one, and the boxes gain "C2;" and
                    ' that number.
                    If lblA1Loc.Content = 3 Then
                        MemCountA += 1
                        If A1Ordflag = False Then
                            OrderCount += 1
                            lblA1ORD.Content = OrderCount
                            A1Ordflag = True
                        End If
                        tb_flipseq.Text &= "A1;"
                        tb_ordseq.Text &= lblA1ORD.Content & ";"
                    End If
                    If lblA2Loc.Content = 3 Then
                        MemCountA += 1
                        If A2Ordflag = False Then
                            OrderCount += 1
                            lblA2ORD.Content = OrderCount
                            A2Ordflag = True
                        End If
                        tb_flipseq.Text &= "A2;"
                        tb_ordseq.Text &= lblA2ORD.Content & ";"
                    End If
                    If lblB1Loc.Content = 3 Then
                        MemCountB += 1
                        If B1Ordflag = False Then
                            OrderCount += 1
                            lblB1ORD.Content = OrderCount
                            B1Ordflag = True
                        End If
                        tb_flipseq.Text &= "B1;"
                        tb_ordseq.Text &= lblB1ORD.Content & ";"
                    End If
                    ' If B1 was the first flip of a turn and B2 is found here on the second,
                    ' MemCountB reaches 2. The pair test after the Select then raises MatchNum for
                    ' this tap.
                    If lblB2Loc.Content = 3 Then
                        MemCountB += 1
                        If B2Ordflag = False Then
                            OrderCount += 1
                            lblB2ORD.Content = OrderCount
                            B2Ordflag = True
                        End If
                        tb_flipseq.Text &= "B2;"
                        tb_ordseq.Text &= lblB2ORD.Content & ";"
                    End If
                    If lblC1Loc.Content = 3 Then
                        MemCountC += 1
                        If C1Ordflag = False Then
                            OrderCount += 1
                            lblC1ORD.Content = OrderCount
                            C1Ordflag = True
                        End If
                        tb_flipseq.Text &= "C1;"
                        tb_ordseq.Text &= lblC1ORD.Content & ";"
                    End If
                    If lblC2Loc.Content = 3 Then
                        MemCountC += 1
                        If C2Ordflag = False Then
                            OrderCount += 1
                            lblC2ORD.Content = OrderCount
                            C2Ordflag = True
                        End If
                        tb_flipseq.Text &= "C2;"
                        tb_ordseq.Text &= lblC2ORD.Content & ";"
                    End If
                    If lblD1Loc.Content = 3 Then
                        MemCountD += 1
                        If D1Ordflag = False Then
                            OrderCount += 1
                            lblD1ORD.Content = OrderCount
                            D1Ordflag = True
                        End If
                        tb_flipseq.Text &= "D1;"
                        tb_ordseq.Text &= lblD1ORD.Content & ";"
                    End If
                    If lblD2Loc.Content = 3 Then
                        MemCountD += 1
                        If D2Ordflag = False Then
                            OrderCount += 1
                            lblD2ORD.Content = OrderCount
                            D2Ordflag = True
                        End If
                        tb_flipseq.Text &= "D2;"
                        tb_ordseq.Text &= lblD2ORD.Content & ";"
                    End If
                ' Rect4's case differs from the others only in flipper4, Rect4 and the constant 4.
                ' Keeping those three in step is what ties this cover to slot 4.
                Case "Rect4"
                    flipper4.FrontVisible = True
                    Rect4.Visibility = Visibility.Hidden
                    ' If A1 sits at slot 4 and is the second card revealed in the trial,
                    ' OrderCount goes from 1 to 2 and lblA1ORD then shows 2.
                    If lblA1Loc.Content = 4 Then
                        MemCountA += 1
                        If A1Ordflag = False Then
                            OrderCount += 1
                            lblA1ORD.Content = OrderCount
                            A1Ordflag = True
                        End If
                        tb_flipseq.Text &= "A1;"
                        tb_ordseq.Text &= lblA1ORD.Content & ";"
                    End If
                    If lblA2Loc.Content = 4 Then
                        MemCountA += 1
                        If A2Ordflag = False Then
                            OrderCount += 1
                            lblA2ORD.Content = OrderCount
                            A2Ordflag = True
                        End If
                        tb_flipseq.Text &= "A2;"
                        tb_ordseq.Text &= lblA2ORD.Content & ";"
                    End If
                    If lblB1Loc.Content = 4 Then
                        MemCountB += 1
                        If B1Ordflag = False Then
                            OrderCount += 1
                            lblB1ORD.Content = OrderCount
                            B1Ordflag = True
                        End If
                        tb_flipseq.Text &= "B1;"
                        tb_ordseq.Text &= lblB1ORD.Content & ";"
                    End If
                    ' B2 at slot 4 is logged with its first-reveal number even on a repeat. So
                    ' "B2;" can appear several times in tb_flipseq, always beside the same number
                    ' in tb_ordseq.
                    If lblB2Loc.Content = 4 Then
                        MemCountB += 1
                        If B2Ordflag = False Then
                            OrderCount += 1
                            lblB2ORD.Content = OrderCount
                            B2Ordflag = True
                        End If
                        tb_flipseq.Text &= "B2;"
                        tb_ordseq.Text &= lblB2ORD.Content & ";"
                    End If
                    If lblC1Loc.Content = 4 Then
                        MemCountC += 1
                        If C1Ordflag = False Then
                            OrderCount += 1
                            lblC1ORD.Content = OrderCount
                            C1Ordflag = True
                        End If
                        tb_flipseq.Text &= "C1;"
                        tb_ordseq.Text &= lblC1ORD.Content & ";"
                    End If
                    If lblC2Loc.Content = 4 Then
                        MemCountC += 1
                        If C2Ordflag = False Then
                            OrderCount += 1
                            lblC2ORD.Content = OrderCount
                            C2Ordflag = True
                        End If
                        tb_flipseq.Text &= "C2;"
                        tb_ordseq.Text &= lblC2ORD.Content & ";"
                    End If
                    If lblD1Loc.Content = 4 Then
                        MemCountD += 1
                        If D1Ordflag = False Then
                            OrderCount += 1
                            lblD1ORD.Content = OrderCount
                            D1Ordflag = True
                        End If
                        tb_flipseq.Text &= "D1;"
                        tb_ordseq.Text &= lblD1ORD.Content & ";"
                    End If
                    If lblD2Loc.Content = 4 Then
                        MemCountD += 1
                        If D2Ordflag = False Then
                            OrderCount += 1
                            lblD2ORD.Content = OrderCount
                            D2Ordflag = True
                        End If
                        tb_flipseq.Text &= "D2;"
                        tb_ordseq.Text &= lblD2ORD.Content & ";"
                    End If
                ' The case for Rect5 has the same logic as the first four. The constant 5 selects
                ' which Loc label counts as the card under this cover.
                Case "Rect5"
                    flipper5.FrontVisible = True
                    Rect5.Visibility = Visibility.Hidden
                    ' A1 can match here only if its label holds 5. A label holding any other slot
                    ' skips this block and leaves MemCountA and OrderCount as they were.
                    If lblA1Loc.Content = 5 Then
                        MemCountA += 1
                        If A1Ordflag = False Then
                            OrderCount += 1
                            lblA1ORD.Content = OrderCount
                            A1Ordflag = True
                        End If
                        tb_flipseq.Text &= "A1;"
                        tb_ordseq.Text &= lblA1ORD.Content & ";"
                    End If
                    If lblA2Loc.Content = 5 Then
                        MemCountA += 1
                        If A2Ordflag = False Then
                            OrderCount += 1
                            lblA2ORD.Content = OrderCount
                            A2Ordflag = True
                        End If
                        tb_flipseq.Text &= "A2;"
                        tb_ordseq.Text &= lblA2ORD.Content & ";"
                    End If
                    If lblB1Loc.Content = 5 Then
                        MemCountB += 1
                        If B1Ordflag = False Then
                            OrderCount += 1
                            lblB1ORD.Content = OrderCount
                            B1Ordflag = True
                        End If
                        tb_flipseq.Text &= "B1;"
                        tb_ordseq.Text &= lblB1ORD.Content & ";"
                    End If
                    If lblB2Loc.Content = 5 Then
                        MemCountB += 1
                        If B2Ordflag = False Then
                            OrderCount += 1
                            lblB2ORD.Content = OrderCount
                            B2Ordflag = True
                        End If
                        tb_flipseq.Text &= "B2;"
                        tb_ordseq.Text &= lblB2ORD.Content & ";"
                    End If
                    ' If C1 is at slot 5 and is revealed for the first time as the sixth new card,
                    ' OrderCount goes from 5 to 6 and the boxes gain "C1;" and "6;".
                    If lblC1Loc.Content = 5 Then
                        MemCountC += 1
                        If C1Ordflag = False Then
                            OrderCount += 1
                            lblC1ORD.Content = OrderCount
                            C1Ordflag = True
                        End If
                        tb_flipseq.Text &= "C1;"
                        tb_ordseq.Text &= lblC1ORD.Content & ";"
                    End If
                    If lblC2Loc.Content = 5 Then
                        MemCountC += 1
                        If C2Ordflag = False Then
                            OrderCount += 1
                            lblC2ORD.Content = OrderCount
                            C2Ordflag = True
                        End If
                        tb_flipseq.Text &= "C2;"
                        tb_ordseq.Text &= lblC2ORD.Content & ";"
                    End If
                    If lblD1Loc.Content = 5 Then
                        MemCountD += 1
                        If D1Ordflag = False Then
                            OrderCount += 1
                            lblD1ORD.Content = OrderCount
                            D1Ordflag = True
                        End If
                        tb_flipseq.Text &= "D1;"
                        tb_ordseq.Text &= lblD1ORD.Content & ";"
                    End If
                    If lblD2Loc.Content = 5 Then
                        MemCountD += 1
                        If D2Ordflag = False Then
                            OrderCount += 1
                            lblD2ORD.Content = OrderCount
                            D2Ordflag = True
                        End If
                        tb_flipseq.Text &= "D2;"
                        tb_ordseq.Text &= lblD2ORD.Content & ";"
                    End If
                ' Rect6 is handled like the other covers. Only flipper6, Rect6 and the constant 6
                ' change, and all three must stay matched.
                Case "Rect6"
                    flipper6.FrontVisible = True
                    Rect6.Visibility = Visibility.Hidden
                    ' Each of the eight tests in this case reads a different Loc label. A slot
                    ' number held by two labels makes one tap record both cards in the order A1
                    ' through D2.
                    If lblA1Loc.Content = 6 Then
                        MemCountA += 1
                        If A1Ordflag = False Then
                            OrderCount += 1
                            lblA1ORD.Content = OrderCount
                            A1Ordflag = True
                        End If
                        tb_flipseq.Text &= "A1;"
                        tb_ordseq.Text &= lblA1ORD.Content & ";"
                    End If
                    If lblA2Loc.Content = 6 Then
                        MemCountA += 1
                        If A2Ordflag = False Then
                            OrderCount += 1
                            lblA2ORD.Content = OrderCount
                            A2Ordflag = True
                        End If
                        tb_flipseq.Text &= "A2;"
                        tb_ordseq.Text &= lblA2ORD.Content & ";"
                    End If
                    If lblB1Loc.Content = 6 Then
                        MemCountB += 1
                        If B1Ordflag = False Then
                            OrderCount += 1
                            lblB1ORD.Content = OrderCount
                            B1Ordflag = True
                        End If
                        tb_flipseq.Text &= "B1;"
                        tb_ordseq.Text &= lblB1ORD.Content & ";"
                    End If
                    If lblB2Loc.Content = 6 Then
                        MemCountB += 1
                        If B2Ordflag = False Then
                            OrderCount += 1
                            lblB2ORD.Content = OrderCount
                            B2Ordflag = True
                        End If
                        tb_flipseq.Text &= "B2;"
                        tb_ordseq.Text &= lblB2ORD.Content & ";"
                    End If
                    If lblC1Loc.Content = 6 Then
                        MemCountC += 1
                        If C1Ordflag = False Then
                            OrderCount += 1
                            lblC1ORD.Content = OrderCount
                            C1Ordflag = True
                        End If
                        tb_flipseq.Text &= "C1;"
                        tb_ordseq.Text &= lblC1ORD.Content & ";"
                    End If
                    ' C2 at slot 6 adds to MemCountC. If C1 was revealed on any earlier accepted
                    ' tap, this brings the count to 2, and the pair test after the Select fires
                    ' for this tap.
                    If lblC2Loc.Content = 6 Then
                        MemCountC += 1
                        If C2Ordflag = False Then
                            OrderCount += 1
                            lblC2ORD.Content = OrderCount
                            C2Ordflag = True
                        End If
                        tb_flipseq.Text &= "C2;"
                        tb_ordseq.Text &= lblC2ORD.Content & ";"
                    End If
                    If lblD1Loc.Content = 6 Then
                        MemCountD += 1
                        If D1Ordflag = False Then
                            OrderCount += 1
                            lblD1ORD.Content = OrderCount
                            D1Ordflag = True
                        End If
                        tb_flipseq.Text &= "D1;"
                        tb_ordseq.Text &= lblD1ORD.Content & ";"
                    End If
                    If lblD2Loc.Content = 6 Then
                        MemCountD += 1
                        If D2Ordflag = False Then
                            OrderCount += 1
                            lblD2ORD.Content = OrderCount
                            D2Ordflag = True
                        End If
                        tb_flipseq.Text &= "D2;"
                        tb_ordseq.Text &= lblD2ORD.Content & ";"
                    End If
                ' The Rect7 case repeats the pattern with the constant 7. Its entries land in the
                ' boxes only when some Loc label holds 7.
                Case "Rect7"
                    flipper7.FrontVisible = True
                    Rect7.Visibility = Visibility.Hidden
                    ' If A1 is at slot 7, both A1Ordflag and lblA1ORD are shared with the other
                    ' seven cases. So A1's order number is the same whichever cover later reveals
                    ' it.
                    If lblA1Loc.Content = 7 Then
                        MemCountA += 1
                        If A1Ordflag = False Then
                            OrderCount += 1
                            lblA1ORD.Content = OrderCount
                            A1Ordflag = True
                        End If
                        tb_flipseq.Text &= "A1;"
                        tb_ordseq.Text &= lblA1ORD.Content & ";"
                    End If
                    If lblA2Loc.Content = 7 Then
                        MemCountA += 1
                        If A2Ordflag = False Then
                            OrderCount += 1
                            lblA2ORD.Content = OrderCount
                            A2Ordflag = True
                        End If
                        tb_flipseq.Text &= "A2;"
                        tb_ordseq.Text &= lblA2ORD.Content & ";"
                    End If
                    If lblB1Loc.Content = 7 Then
                        MemCountB += 1
                        If B1Ordflag = False Then
                            OrderCount += 1
                            lblB1ORD.Content = OrderCount
                            B1Ordflag = True
                        End If
                        tb_flipseq.Text &= "B1;"
                        tb_ordseq.Text &= lblB1ORD.Content & ";"
                    End If
                    If lblB2Loc.Content = 7 Then
                        MemCountB += 1
                        If B2Ordflag = False Then
                            OrderCount += 1
                            lblB2ORD.Content = OrderCount
                            B2Ordflag = True
                        End If
                        tb_flipseq.Text &= "B2;"
                        tb_ordseq.Text &= lblB2ORD.Content & ";"
                    End If
                    ' C1 at slot 7 behaves like C1 at any other slot. The slot only decides which
                    ' cover has to be tapped, not how the reveal is counted or logged.
                    If lblC1Loc.Content = 7 Then
                        MemCountC += 1
                        If C1Ordflag = False Then
                            OrderCount += 1
                            lblC1ORD.Content = OrderCount
                            C1Ordflag = True
                        End If
                        tb_flipseq.Text &= "C1;"
                        tb_ordseq.Text &= lblC1ORD.Content & ";"
                    End If
                    If lblC2Loc.Content = 7 Then
                        MemCountC += 1
                        If C2Ordflag = False Then
                            OrderCount += 1
                            lblC2ORD.Content = OrderCount
                            C2Ordflag = True
                        End If
                        tb_flipseq.Text &= "C2;"
                        tb_ordseq.Text &= lblC2ORD.Content & ";"
                    End If
                    If lblD1Loc.Content = 7 Then
                        MemCountD += 1
                        If D1Ordflag = False Then
                            OrderCount += 1
                            lblD1ORD.Content = OrderCount
                            D1Ordflag = True
                        End If
                        tb_flipseq.Text &= "D1;"
                        tb_ordseq.Text &= lblD1ORD.Content & ";"
                    End If
                    If lblD2Loc.Content = 7 Then
                        MemCountD += 1
                        If D2Ordflag = False Then
                            OrderCount += 1
                            lblD2ORD.Content = OrderCount
                            D2Ordflag = True
                        End If
                        tb_flipseq.Text &= "D2;"
                        tb_ordseq.Text &= lblD2ORD.Content & ";"
                    End If
                ' Rect8 is the last case and there is no Case Else after it. A Tag outside "Rect1"
                ' to "Rect8" therefore runs none of the Select's statements.
                Case "Rect8"
                    flipper8.FrontVisible = True
                    Rect8.Visibility = Visibility.Hidden
                    ' With A1 at slot 8 as the eighth new card, OrderCount reaches 8. The flag
                    ' stops any later reveal from pushing it further.
                    If lblA1Loc.Content = 8 Then
                        MemCountA += 1
                        If A1Ordflag = False Then
                            OrderCount += 1
                            lblA1ORD.Content = OrderCount
                            A1Ordflag = True
                        End If
                        tb_flipseq.Text &= "A1;"
                        tb_ordseq.Text &= lblA1ORD.Content & ";"
                    End If
                    If lblA2Loc.Content = 8 Then
                        MemCountA += 1
                        If A2Ordflag = False Then
                            OrderCount += 1
                            lblA2ORD.Content = OrderCount
                            A2Ordflag = True
                        End If
                        tb_flipseq.Text &= "A2;"
                        tb_ordseq.Text &= lblA2ORD.Content & ";"
                    End If
                    If lblB1Loc.Content = 8 Then
                        MemCountB += 1
                        If B1Ordflag = False Then
                            OrderCount += 1
                            lblB1ORD.Content = OrderCount
                            B1Ordflag = True
                        End If
                        tb_flipseq.Text &= "B1;"
                        tb_ordseq.Text &= lblB1ORD.Content & ";"
                    End If
                    If lblB2Loc.Content = 8 Then
                        MemCountB += 1
                        If B2Ordflag = False Then
                            OrderCount += 1
                            lblB2ORD.Content = OrderCount
                            B2Ordflag = True
                        End If
                        tb_flipseq.Text &= "B2;"
                        tb_ordseq.Text &= lblB2ORD.Content & ";"
                    End If
                    ' C1 found at slot 8 adds one to MemCountC and appends one entry to each box,
                    ' keeping the two logs the same length.
                    If lblC1Loc.Content = 8 Then
                        MemCountC += 1
                        If C1Ordflag = False Then
                            OrderCount += 1
                            lblC1ORD.Content = OrderCount
                            C1Ordflag = True
                        End If
                        tb_flipseq.Text &= "C1;"
                        tb_ordseq.Text &= lblC1ORD.Content & ";"
                    End If
                    If lblC2Loc.Content = 8 Then
                        MemCountC += 1
                        If C2Ordflag = False Then
                            OrderCount += 1
                            lblC2ORD.Content = OrderCount
                            C2Ordflag = True
                        End If
                        tb_flipseq.Text &= "C2;"
                        tb_ordseq.Text &= lblC2ORD.Content & ";"
                    End If
                    If lblD1Loc.Content = 8 Then
                        MemCountD += 1
                        If D1Ordflag = False Then
                            OrderCount += 1
                            lblD1ORD.Content = OrderCount
                            D1Ordflag = True
                        End If
                        tb_flipseq.Text &= "D1;"
                        tb_ordseq.Text &= lblD1ORD.Content & ";"
                    End If
                    ' D2 is the final test of the final case. If D2 was first revealed with order
                    ' number 1, a repeat here logs "D2;" and "1;" and raises MemCountD by one
                    ' more.
                    If lblD2Loc.Content = 8 Then
                        MemCountD += 1
                        If D2Ordflag = False Then
                            OrderCount += 1
                            lblD2ORD.Content = OrderCount
                            D2Ordflag = True
                        End If
                        tb_flipseq.Text &= "D2;"
                        ' This append ends the Select. One tap has now added between zero and
                        ' eight entries to each box, one for every Loc label that holds 8.
                        tb_ordseq.Text &= lblD2ORD.Content & ";"
                    End If
            End Select

            ' Only the tap that brings CardCount to exactly 2 calls Spinit. A third tap never gets
            ' this far because of the guard above.
            If CardCount = 2 Then
                ' Spinit is called before the pair check. On a second flip that also completes a
                ' pair, Spinit runs first and PairFinish runs after it.
                Spinit()
            End If

            ' The test is for exactly 2. A pair count already past 2 does not fire it. The test
            ' covers all four pairs, so a pair that already stands at 2 satisfies it on any later
            ' accepted tap, whichever card was tapped.
            If (MemCountA = 2) Or (MemCountB = 2) Or (MemCountC = 2) Or (MemCountD = 2) Then
                ' MatchNum rises by one per tap even if more than one pair is at 2 at that moment,
                ' because the Or conditions collapse into a single increment.
                MatchNum += 1
                ' PairFinish is reached only after MatchNum has already been increased, so it sees
                ' the new total.
                PairFinish()
            End If
        End If
    End Sub

#End Region


End Class
