' Builds the card grid for each new trial from the card-count combo box, two shuffled arrays and
' eight per-card location labels. SetGrid first shuffles the arrays, clears the two sequence text
' boxes and the per-card order state, and hides all eight slots. It then turns the combo selection
' into a card count of 2, 4, 6 or 8, which picks how many of the eight cards (A1 to D2) take part.
' Cards share an image in pairs (A with image1, B with image2, C with Image3, D with image4), so
' every shown pair makes a matching pair on the board. Each shown card's location label picks a
' slot from 1 to 8, whose border gets the pair image and whose flipper and rectangle become
' visible. The visibility and order flags and OrderCount are fields of the Mem1 page class, so
' their values stay set after this method returns.
Imports System.Windows.Media.Animation
Imports System.Data.OleDb
Imports System.Windows.Threading



Partial Public Class Mem1
    Inherits System.Windows.Controls.Page

    'Card Assignment
    Private Sub SetGrid()

        ' Both arrays are shuffled again at the start of every grid setup. This method does not
        ' read their contents itself: it places cards by the values already in the location
        ' labels.
        Shuffle(Contentarrayshuffle)
        Shuffle2(Locationarrayshuffle)

        ' Both sequence boxes are emptied so that text from the last trial does not run into the
        ' text for the new grid.
        tb_flipseq.Text = ""
        tb_ordseq.Text = ""
        ' Each trial ranks its first flips from 1 again.
        OrderCount = 0
        ' All eight order flags are cleared together with OrderCount, so no card starts the new
        ' trial with its flag still set from the last one.
        A1Ordflag = False
        A2Ordflag = False
        B1Ordflag = False
        B2Ordflag = False
        C1Ordflag = False
        C2Ordflag = False
        D1Ordflag = False
        D2Ordflag = False

        ' Every slot is hidden before any is revealed. Later steps only ever set slots to Visible,
        ' so without this reset a smaller grid would leave extra slots showing. For example, after
        ' an 8-card trial, a 4-card trial would leave the slots of the C and D cards on screen.
        flipper1.Visibility = Windows.Visibility.Hidden
        flipper2.Visibility = Windows.Visibility.Hidden
        flipper3.Visibility = Windows.Visibility.Hidden
        flipper4.Visibility = Windows.Visibility.Hidden
        flipper5.Visibility = Windows.Visibility.Hidden
        flipper6.Visibility = Windows.Visibility.Hidden
        flipper7.Visibility = Windows.Visibility.Hidden
        flipper8.Visibility = Windows.Visibility.Hidden
        ' The rectangles are hidden slot by slot with their flippers, and later shown with them
        ' too, so each slot's flipper and rectangle always share a visibility state.
        Rect1.Visibility = Windows.Visibility.Hidden
        Rect2.Visibility = Windows.Visibility.Hidden
        Rect3.Visibility = Windows.Visibility.Hidden
        Rect4.Visibility = Windows.Visibility.Hidden
        Rect5.Visibility = Windows.Visibility.Hidden
        Rect6.Visibility = Windows.Visibility.Hidden
        Rect7.Visibility = Windows.Visibility.Hidden
        Rect8.Visibility = Windows.Visibility.Hidden

        ' The combo index maps to twice one more than itself: 0 gives 2 cards, 1 gives 4, 2 gives
        ' 6 and 3 gives 8. With no selection (-1) or any other index, no case runs and lblCardNum
        ' keeps the count it showed before.
        Select Case cb_CardNum.SelectedIndex
            Case 0
                lblCardNum.Content = 2
            Case 1
                lblCardNum.Content = 4
            Case 2
                lblCardNum.Content = 6
            Case 3
                lblCardNum.Content = 8
        End Select

        ' Each case sets all eight visibility flags, turning on one more A-to-D pair per step of
        ' two cards. A count of 6, for example, turns on A, B and C and turns off D. If the label
        ' holds none of these values, no case runs and the flags keep whatever values they had
        ' before this call.
        Select Case lblCardNum.Content
            Case "2"
                A1visflag = True
                A2visflag = True
                B1visflag = False
                B2visflag = False
                C1visflag = False
                C2visflag = False
                D1visflag = False
                D2visflag = False
            Case "4"
                A1visflag = True
                A2visflag = True
                B1visflag = True
                B2visflag = True
                C1visflag = False
                C2visflag = False
                D1visflag = False
                D2visflag = False
            Case "6"
                A1visflag = True
                A2visflag = True
                B1visflag = True
                B2visflag = True
                C1visflag = True
                C2visflag = True
                D1visflag = False
                D2visflag = False
            Case "8"
                A1visflag = True
                A2visflag = True
                B1visflag = True
                B2visflag = True
                C1visflag = True
                C2visflag = True
                D1visflag = True
                D2visflag = True
        End Select

        ' Each card's block places it in the slot named by its location label, which is checked
        ' against the integers 1 to 8. For a 4-card grid where lblA1Loc holds 3 and lblA2Loc holds
        ' 7, BBorder3 and BBorder7 get image1, and flipper3, Rect3, flipper7 and Rect7 become
        ' visible. A location outside 1 to 8 matches no case, so that card gets no slot.
        If A1visflag = True Then
            Select Case lblA1Loc.Content
                Case 1
                    ' The pair image is put on the slot's border background, so the picture
                    ' belongs to the slot rather than to the flipper. Only the slots chosen in
                    ' this call are given a new image; the other slots keep their old backgrounds,
                    ' hidden.
                    BBorder1.Background = image1
                    flipper1.Visibility = Windows.Visibility.Visible
                    Rect1.Visibility = Windows.Visibility.Visible
                Case 2
                    BBorder2.Background = image1
                    flipper2.Visibility = Windows.Visibility.Visible
                    Rect2.Visibility = Windows.Visibility.Visible
                Case 3
                    BBorder3.Background = image1
                    flipper3.Visibility = Windows.Visibility.Visible
                    Rect3.Visibility = Windows.Visibility.Visible
                Case 4
                    BBorder4.Background = image1
                    flipper4.Visibility = Windows.Visibility.Visible
                    Rect4.Visibility = Windows.Visibility.Visible
                Case 5
                    BBorder5.Background = image1
                    flipper5.Visibility = Windows.Visibility.Visible
                    Rect5.Visibility = Windows.Visibility.Visible
                Case 6
                    BBorder6.Background = image1
                    flipper6.Visibility = Windows.Visibility.Visible
                    Rect6.Visibility = Windows.Visibility.Visible
                Case 7
                    BBorder7.Background = image1
                    flipper7.Visibility = Windows.Visibility.Visible
                    Rect7.Visibility = Windows.Visibility.Visible
                Case 8
                    BBorder8.Background = image1
                    flipper8.Visibility = Windows.Visibility.Visible
                    Rect8.Visibility = Windows.Visibility.Visible
            End Select
        End If
        ' A2 uses the same image1 as A1, which completes the A pair. If both A cards hold the same
        ' location, the second block simply writes to the same slot again, and only one slot shows
        ' for the pair.
        If A2visflag = True Then
            Select Case lblA2Loc.Content
                Case 1
                    BBorder1.Background = image1
                    flipper1.Visibility = Windows.Visibility.Visible
                    Rect1.Visibility = Windows.Visibility.Visible
                Case 2
                    BBorder2.Background = image1
                    flipper2.Visibility = Windows.Visibility.Visible
                    Rect2.Visibility = Windows.Visibility.Visible
                Case 3
                    BBorder3.Background = image1
                    flipper3.Visibility = Windows.Visibility.Visible
                    Rect3.Visibility = Windows.Visibility.Visible
                Case 4
                    BBorder4.Background = image1
                    flipper4.Visibility = Windows.Visibility.Visible
                    Rect4.Visibility = Windows.Visibility.Visible
                Case 5
                    BBorder5.Background = image1
                    flipper5.Visibility = Windows.Visibility.Visible
                    Rect5.Visibility = Windows.Visibility.Visible
                Case 6
                    BBorder6.Background = image1
                    flipper6.Visibility = Windows.Visibility.Visible
                    Rect6.Visibility = Windows.Visibility.Visible
                Case 7
                    BBorder7.Background = image1
                    flipper7.Visibility = Windows.Visibility.Visible
                    Rect7.Visibility = Windows.Visibility.Visible
                Case 8
                    BBorder8.Background = image1
                    flipper8.Visibility = Windows.Visibility.Visible
                    Rect8.Visibility = Windows.Visibility.Visible
            End Select
        End If

        ' The B pair uses image2. Blocks run in the order A, B, C, D, so when two cards share a
        ' location the later card wins that slot's background. If lblA1Loc and lblB1Loc both hold
        ' 5, BBorder5 ends with image2, and fewer slots show than the chosen count.
        If B1visflag = True Then
            Select Case lblB1Loc.Content
                Case 1
                    BBorder1.Background = image2
                    flipper1.Visibility = Windows.Visibility.Visible
                    Rect1.Visibility = Windows.Visibility.Visible
                Case 2
                    BBorder2.Background = image2
                    flipper2.Visibility = Windows.Visibility.Visible
                    Rect2.Visibility = Windows.Visibility.Visible
                Case 3
                    BBorder3.Background = image2
                    flipper3.Visibility = Windows.Visibility.Visible
                    Rect3.Visibility = Windows.Visibility.Visible
                Case 4
                    BBorder4.Background = image2
                    flipper4.Visibility = Windows.Visibility.Visible
                    Rect4.Visibility = Windows.Visibility.Visible
                Case 5
                    BBorder5.Background = image2
                    flipper5.Visibility = Windows.Visibility.Visible
                    Rect5.Visibility = Windows.Visibility.Visible
                Case 6
                    BBorder6.Background = image2
                    flipper6.Visibility = Windows.Visibility.Visible
                    Rect6.Visibility = Windows.Visibility.Visible
                Case 7
                    BBorder7.Background = image2
                    flipper7.Visibility = Windows.Visibility.Visible
                    Rect7.Visibility = Windows.Visibility.Visible
                Case 8
                    BBorder8.Background = image2
                    flipper8.Visibility = Windows.Visibility.Visible
                    Rect8.Visibility = Windows.Visibility.Visible
            End Select
        End If
        ' The second B card also gets image2, so B1 and B2 match each other wherever the location
        ' labels put them.
        If B2visflag = True Then
            Select Case lblB2Loc.Content
                Case 1
                    BBorder1.Background = image2
                    flipper1.Visibility = Windows.Visibility.Visible
                    Rect1.Visibility = Windows.Visibility.Visible
                Case 2
                    BBorder2.Background = image2
                    flipper2.Visibility = Windows.Visibility.Visible
                    Rect2.Visibility = Windows.Visibility.Visible
                Case 3
                    BBorder3.Background = image2
                    flipper3.Visibility = Windows.Visibility.Visible
                    Rect3.Visibility = Windows.Visibility.Visible
                Case 4
                    BBorder4.Background = image2
                    flipper4.Visibility = Windows.Visibility.Visible
                    Rect4.Visibility = Windows.Visibility.Visible
                Case 5
                    BBorder5.Background = image2
                    flipper5.Visibility = Windows.Visibility.Visible
                    Rect5.Visibility = Windows.Visibility.Visible
                Case 6
                    BBorder6.Background = image2
                    flipper6.Visibility = Windows.Visibility.Visible
                    Rect6.Visibility = Windows.Visibility.Visible
                Case 7
                    BBorder7.Background = image2
                    flipper7.Visibility = Windows.Visibility.Visible
                    Rect7.Visibility = Windows.Visibility.Visible
                Case 8
                    BBorder8.Background = image2
                    flipper8.Visibility = Windows.Visibility.Visible
                    Rect8.Visibility = Windows.Visibility.Visible
            End Select
        End If

        ' The C pair takes part only for counts 6 and 8 and uses Image3. It is placed after A and
        ' B, so it wins any slot it shares with those cards.
        If C1visflag = True Then
            Select Case lblC1Loc.Content
                Case 1
                    BBorder1.Background = Image3
                    flipper1.Visibility = Windows.Visibility.Visible
                    Rect1.Visibility = Windows.Visibility.Visible
                Case 2
                    BBorder2.Background = Image3
                    flipper2.Visibility = Windows.Visibility.Visible
                    Rect2.Visibility = Windows.Visibility.Visible
                Case 3
                    BBorder3.Background = Image3
                    flipper3.Visibility = Windows.Visibility.Visible
                    Rect3.Visibility = Windows.Visibility.Visible
                Case 4
                    BBorder4.Background = Image3
                    flipper4.Visibility = Windows.Visibility.Visible
                    Rect4.Visibility = Windows.Visibility.Visible
                Case 5
                    BBorder5.Background = Image3
                    flipper5.Visibility = Windows.Visibility.Visible
                    Rect5.Visibility = Windows.Visibility.Visible
                Case 6
                    BBorder6.Background = Image3
                    flipper6.Visibility = Windows.Visibility.Visible
                    Rect6.Visibility = Windows.Visibility.Visible
                Case 7
                    BBorder7.Background = Image3
                    flipper7.Visibility = Windows.Visibility.Visible
                    Rect7.Visibility = Windows.Visibility.Visible
                Case 8
                    BBorder8.Background = Image3
                    flipper8.Visibility = Windows.Visibility.Visible
                    Rect8.Visibility = Windows.Visibility.Visible
            End Select
        End If
        ' C2 mirrors C1 with Image3 and reads its slot from lblC2Loc.
        If C2visflag = True Then
            Select Case lblC2Loc.Content
                Case 1
                    BBorder1.Background = Image3
                    flipper1.Visibility = Windows.Visibility.Visible
                    Rect1.Visibility = Windows.Visibility.Visible
                Case 2
                    BBorder2.Background = Image3
                    flipper2.Visibility = Windows.Visibility.Visible
                    Rect2.Visibility = Windows.Visibility.Visible
                Case 3
                    BBorder3.Background = Image3
                    flipper3.Visibility = Windows.Visibility.Visible
                    Rect3.Visibility = Windows.Visibility.Visible
                Case 4
                    BBorder4.Background = Image3
                    flipper4.Visibility = Windows.Visibility.Visible
                    Rect4.Visibility = Windows.Visibility.Visible
                Case 5
                    BBorder5.Background = Image3
                    flipper5.Visibility = Windows.Visibility.Visible
                    Rect5.Visibility = Windows.Visibility.Visible
                Case 6
                    BBorder6.Background = Image3
                    flipper6.Visibility = Windows.Visibility.Visible
                    Rect6.Visibility = Windows.Visibility.Visible
                Case 7
                    BBorder7.Background = Image3
                    flipper7.Visibility = Windows.Visibility.Visible
                    Rect7.Visibility = Windows.Visibility.Visible
                Case 8
                    BBorder8.Background = Image3
                    flipper8.Visibility = Windows.Visibility.Visible
                    Rect8.Visibility = Windows.Visibility.Visible
            End Select
        End If

        ' The D pair uses image4 and takes part only in the 8-card grid. In that grid all eight
        ' flags are on, so the eight location labels must name eight different slots for every
        ' slot to fill.
        If D1visflag = True Then
            Select Case lblD1Loc.Content
                Case 1
                    BBorder1.Background = image4
                    flipper1.Visibility = Windows.Visibility.Visible
                    Rect1.Visibility = Windows.Visibility.Visible
                Case 2
                    BBorder2.Background = image4
                    flipper2.Visibility = Windows.Visibility.Visible
                    Rect2.Visibility = Windows.Visibility.Visible
                Case 3
                    BBorder3.Background = image4
                    flipper3.Visibility = Windows.Visibility.Visible
                    Rect3.Visibility = Windows.Visibility.Visible
                Case 4
                    BBorder4.Background = image4
                    flipper4.Visibility = Windows.Visibility.Visible
                    Rect4.Visibility = Windows.Visibility.Visible
                Case 5
                    BBorder5.Background = image4
                    flipper5.Visibility = Windows.Visibility.Visible
                    Rect5.Visibility = Windows.Visibility.Visible
                Case 6
                    BBorder6.Background = image4
                    flipper6.Visibility = Windows.Visibility.Visible
                    Rect6.Visibility = Windows.Visibility.Visible
                Case 7
                    BBorder7.Background = image4
                    flipper7.Visibility = Windows.Visibility.Visible
                    Rect7.Visibility = Windows.Visibility.Visible
                Case 8
                    BBorder8.Background = image4
                    flipper8.Visibility = Windows.Visibility.Visible
                    Rect8.Visibility = Windows.Visibility.Visible
            End Select
        End If
        If D1visflag = True Then
            Select Case lblD2Loc.Content
                Case 1
                    BBorder1.Background = image4
                    flipper1.Visibility = Windows.Visibility.Visible
                    Rect1.Visibility = Windows.Visibility.Visible
                Case 2
                    BBorder2.Background = image4
                    flipper2.Visibility = Windows.Visibility.Visible
                    Rect2.Visibility = Windows.Visibility.Visible
                Case 3
                    BBorder3.Background = image4
                    flipper3.Visibility = Windows.Visibility.Visible
                    Rect3.Visibility = Windows.Visibility.Visible
                Case 4
                    BBorder4.Background = image4
                    flipper4.Visibility = Windows.Visibility.Visible
                    Rect4.Visibility = Windows.Visibility.Visible
                Case 5
                    BBorder5.Background = image4
                    flipper5.Visibility = Windows.Visibility.Visible
                    Rect5.Visibility = Windows.Visibility.Visible
                Case 6
                    BBorder6.Background = image4
                    flipper6.Visibility = Windows.Visibility.Visible
                    Rect6.Visibility = Windows.Visibility.Visible
                Case 7
                    BBorder7.Background = image4
                    flipper7.Visibility = Windows.Visibility.Visible
                    Rect7.Visibility = Windows.Visibility.Visible
                Case 8
                    BBorder8.Background = image4
                    flipper8.Visibility = Windows.Visibility.Visible
                    Rect8.Visibility = Windows.Visibility.Visible
            End Select
        End If

        ' FrontVisible is set to False on all eight flippers, hidden ones included. This way a
        ' slot that a later grid reveals starts in the same state as the slots shown now. It runs
        ' after placement, so every visible card starts the trial with FrontVisible False no
        ' matter what state it was in at the end of the last trial.
        flipper1.FrontVisible = False
        flipper2.FrontVisible = False
        flipper3.FrontVisible = False
        flipper4.FrontVisible = False
        flipper5.FrontVisible = False
        flipper6.FrontVisible = False
        flipper7.FrontVisible = False
        flipper8.FrontVisible = False


    End Sub

End Class
