Imports System.Threading
Imports System.Windows.Controls.Primitives
Imports System.Media
Imports System.Data.OleDb
Imports System.Windows.Media

Partial Public Class TTT2
    Inherits System.Windows.Controls.Page

#Region "Timer"

    ''' <summary>
    ''' Redraws the whole trial page from the current state. Each step gives the same result when
    ''' run again on unchanged state, so calling it repeatedly leaves the picture as it is. This
    ''' method never clears a cell mark or hides a board outside turn 0, so resetting those must
    ''' happen elsewhere.
    ''' </summary>
    Private Sub GameLoop()
        ' Every slash becomes a dash. Running this on a string already converted changes nothing,
        ' so repeated calls are harmless.
        datestring = datestring.Replace("/", "-")
        ' Spaces are dropped and colons become dashes. For example, "10:15:30 AM" becomes
        ' "10-15-30AM". At the end of the method the dashes turn into underscores, so after the
        ' first call these two lines find nothing left to replace.
        TimeString = TimeString.Replace(" ", "")
        ' Any dash in TimeString, whether made here or already in the input, ends as an underscore
        ' at the close of the method. So "10:15" reads "10_15" after one call and stays that way
        ' after later calls, because nothing here turns an underscore back.
        TimeString = TimeString.Replace(":", "-")

        ' The date part shows datestring as converted above, so its slashes appear as dashes. The
        ' time part comes from mytimestring, which this method never changes.
        lblDateTimeString.Content = datestring & "@" & mytimestring
        ' The trial number is also kept in string form for use outside the labels.
        QueCurrentTrial = CStr(trial)
        ' The text is copied from lbltrials1 on every call, so this label follows any later change
        ' to that setting.
        lbltrialsetting.Content = lbltrials1.Content
        ' The setting is copied as text on each call, so a change to NUDITI shows on this label
        ' only when this method next runs.
        lblITI.Content = NUDITI.Value.ToString

        ' This is a snapshot of the stopwatch at the moment of the call. Between calls the label
        ' keeps the old millisecond count.
        lblITIcounter.Content = ITIWatch.ElapsedMilliseconds
        ' The subject text is a snapshot too. Typing into the field does not update this label
        ' until the next call.
        lblSubject.Content = subject.Text
        ' Both this label and QueCurrentTrial are filled from trial in the same call, so they
        ' agree right after it. This method never changes trial.
        lbltrialnum.Content = trial
        ' turn drives these labels and the board reveal below. This method only reads turn and
        ' never advances it, so whatever calls it must set the next turn before redrawing.
        lblturn.Content = turn
        ' lblHitCount shows turn as well, not a count of the filled hit slots. With turn 4 it
        ' shows 4, however many hit labels hold a digit.
        lblHitCount.Content = turn

        ' varwin starts as Nothing, and a label whose Content is Nothing shows no text. This label
        ' stays blank until varwin is given a value elsewhere.
        lblvarwin.Content = varwin


        If turn = 1 Then     ' hide boards so grid lines work
        End If

        ' Board visibility is driven only by turn. Turn 0 is the only value that hides boards;
        ' every other case only reveals. A value above 7, or below 0, matches no case and leaves
        ' visibility as it was.
        Select Case turn
            Case 0
                ' All nine boards are hidden together here, which is how the page gets back to an
                ' empty layout between trials.
                Board1.Visibility = Windows.Visibility.Hidden
                ' Hidden, unlike Collapsed, keeps each board's space in the layout. Hiding and
                ' revealing boards therefore never shifts the other elements on the page.
                Board2.Visibility = Windows.Visibility.Hidden
                Board3.Visibility = Windows.Visibility.Hidden
                Board4.Visibility = Windows.Visibility.Hidden
                Board5.Visibility = Windows.Visibility.Hidden
                Board6.Visibility = Windows.Visibility.Hidden
                Board7.Visibility = Windows.Visibility.Hidden
                Board8.Visibility = Windows.Visibility.Hidden
                Board9.Visibility = Windows.Visibility.Hidden
            ' Turn 1 reveals two boards at once, and each later turn reveals more. Nothing after
            ' turn 0 hides a board, so boards shown earlier stay visible. Stepping through every
            ' value, turn k (k of 2 or more) leaves boards 1 to k+2 visible. For example, turn 3
            ' shows boards 1 to 5, and turn 7 shows all nine.
            Case 1
                ' With turn 1, Board3 to Board9 keep whatever state they already had. That is
                ' hidden if an earlier call ran with turn 0.
                Board1.Visibility = Windows.Visibility.Visible
                Board2.Visibility = Windows.Visibility.Visible
            ' Only case 1 reveals Board1 and Board2. If turn jumps from 0 straight to 2, those two
            ' boards stay hidden while boards 3 and 4 appear.
            Case 2
                Board3.Visibility = Windows.Visibility.Visible
                Board4.Visibility = Windows.Visibility.Visible
            ' From turn 3 on, each case reveals exactly one board, the one after the boards
            ' revealed by the previous turn.
            Case 3
                Board5.Visibility = Windows.Visibility.Visible
            Case 4
                Board6.Visibility = Windows.Visibility.Visible
            Case 5
                Board7.Visibility = Windows.Visibility.Visible
            Case 6
                Board8.Visibility = Windows.Visibility.Visible
            ' Board9 is set Visible only here, so it first appears on a call made while turn is
            ' exactly 7.
            Case 7
                Board9.Visibility = Windows.Visibility.Visible
        End Select
        ' The Select Case above only reads turn. These two lines write the same values already set
        ' near the top of the method.
        lblturn.Content = turn
        lblHitCount.Content = turn

        ' Each numbered label takes the Content of the matching hit label: lblHit1 from lblHitA,
        ' and so on through lblHit9 from lblHitI. They are refreshed on every call.
        lblHit1.Content = lblHitA.Content
        lblHit2.Content = LblHitB.Content
        lblHit3.Content = lblHitC.Content
        lblHit4.Content = lblHitD.Content
        lblHit5.Content = lblHitE.Content
        lblHit6.Content = lblHitF.Content
        lblHit7.Content = lblHitG.Content
        lblHit8.Content = lblHitH.Content
        ' These copies are for display only. The cell drawing below reads lblHitA to lblHitI
        ' directly, so changing lblHit1 to lblHit9 has no effect on the grid.
        lblHit9.Content = lblHitI.Content
        ' ORDER IS CRITICAL TO MAKE SURE THE SCREEN SHOWS THE CORRECT PICTURE FOR MULTIPLE WINS
        Select Case lblHitA.Content

            ' Each hit's Content is compared with the strings "1" to "9", and the digit names one
            ' cell position that is the same in every group AAA to III. Content equal to none of
            ' them matches no case, and that hit adds nothing to any group. Hit A writes all nine
            ' groups.
            Case "1"

                ' Later blocks write the same cells again, so block order decides which mark is
                ' left. Example: hits A and C are both "5". Hit A sets AAA5 to Azure O and BBB5
                ' through III5 to gray O. Hit B cannot reach AAA5. Hit C then sets CCC5 to Azure,
                ' and the gray copies from C stay on DDD5 to III5. If C ran before A, CCC5 would
                ' end up gray and the current highlight would be lost.
                AAA1.Content = "O"
                ' Group AAA is the only group where hit A is drawn in Azure. In BBB to III it
                ' shows gray unless a later hit lands on the same digit.
                AAA1.Foreground = Brushes.Azure

                ' Content and Foreground are separate properties, so setting the colour before or
                ' after the symbol gives the same cell. The blocks in this method use both orders.
                BBB1.Foreground = Brushes.DarkGray
                BBB1.Content = "O"

                CCC1.Foreground = Brushes.DarkGray
                CCC1.Content = "O"

                DDD1.Foreground = Brushes.DarkGray
                DDD1.Content = "O"

                EEE1.Foreground = Brushes.DarkGray
                EEE1.Content = "O"

                FFF1.Foreground = Brushes.DarkGray
                FFF1.Content = "O"

                GGG1.Foreground = Brushes.DarkGray
                GGG1.Content = "O"

                HHH1.Foreground = Brushes.DarkGray
                HHH1.Content = "O"

                III1.Foreground = Brushes.DarkGray
                III1.Content = "O"

            Case "2"

                ' Cells are never cleared here, so a hit that moves leaves its old mark behind. If
                ' hit A was "1" on an earlier call and is "2" now, AAA1 keeps its Azure O and AAA2
                ' gets a new one, so group AAA shows two Azure O marks.
                AAA2.Content = "O"
                AAA2.Foreground = Brushes.Azure

                BBB2.Foreground = Brushes.DarkGray
                BBB2.Content = "O"

                CCC2.Foreground = Brushes.DarkGray
                CCC2.Content = "O"

                DDD2.Foreground = Brushes.DarkGray
                DDD2.Content = "O"

                EEE2.Foreground = Brushes.DarkGray
                EEE2.Content = "O"

                FFF2.Foreground = Brushes.DarkGray
                FFF2.Content = "O"


                GGG2.Foreground = Brushes.DarkGray
                GGG2.Content = "O"

                HHH2.Foreground = Brushes.DarkGray
                HHH2.Content = "O"

                III2.Foreground = Brushes.DarkGray
                III2.Content = "O"

            Case "3"

                AAA3.Content = "O"
                AAA3.Foreground = Brushes.Azure

                BBB3.Foreground = Brushes.DarkGray
                BBB3.Content = "O"

                CCC3.Foreground = Brushes.DarkGray
                CCC3.Content = "O"

                DDD3.Foreground = Brushes.DarkGray
                DDD3.Content = "O"

                EEE3.Foreground = Brushes.DarkGray
                EEE3.Content = "O"

                FFF3.Foreground = Brushes.DarkGray
                FFF3.Content = "O"

                GGG3.Foreground = Brushes.DarkGray
                GGG3.Content = "O"

                HHH3.Foreground = Brushes.DarkGray
                HHH3.Content = "O"

                III3.Foreground = Brushes.DarkGray
                III3.Content = "O"

            ' A hit A of "4" touches only cells ending in 4. The other eight positions in every
            ' group keep what earlier blocks or calls put there.
            Case "4"

                AAA4.Content = "O"
                AAA4.Foreground = Brushes.Azure

                BBB4.Foreground = Brushes.DarkGray
                BBB4.Content = "O"

                CCC4.Foreground = Brushes.DarkGray
                CCC4.Content = "O"

                DDD4.Foreground = Brushes.DarkGray
                DDD4.Content = "O"

                EEE4.Foreground = Brushes.DarkGray
                EEE4.Content = "O"

                FFF4.Foreground = Brushes.DarkGray
                FFF4.Content = "O"

                GGG4.Foreground = Brushes.DarkGray
                GGG4.Content = "O"

                HHH4.Foreground = Brushes.DarkGray
                HHH4.Content = "O"

                III4.Foreground = Brushes.DarkGray
                III4.Content = "O"

            Case "5"

                AAA5.Content = "O"
                AAA5.Foreground = Brushes.Azure

                BBB5.Foreground = Brushes.DarkGray
                BBB5.Content = "O"

                CCC5.Foreground = Brushes.DarkGray
                CCC5.Content = "O"

                DDD5.Foreground = Brushes.DarkGray
                DDD5.Content = "O"

                EEE5.Foreground = Brushes.DarkGray
                EEE5.Content = "O"

                FFF5.Foreground = Brushes.DarkGray
                FFF5.Content = "O"

                GGG5.Foreground = Brushes.DarkGray
                GGG5.Content = "O"

                HHH5.Foreground = Brushes.DarkGray
                HHH5.Content = "O"

                III5.Foreground = Brushes.DarkGray
                III5.Content = "O"

            Case "6"

                AAA6.Content = "O"
                AAA6.Foreground = Brushes.Azure

                BBB6.Foreground = Brushes.DarkGray
                BBB6.Content = "O"

                CCC6.Foreground = Brushes.DarkGray
                CCC6.Content = "O"

                DDD6.Foreground = Brushes.DarkGray
                DDD6.Content = "O"

                EEE6.Foreground = Brushes.DarkGray
                EEE6.Content = "O"

                FFF6.Foreground = Brushes.DarkGray
                FFF6.Content = "O"

                GGG6.Foreground = Brushes.DarkGray
                GGG6.Content = "O"

                HHH6.Foreground = Brushes.DarkGray
                HHH6.Content = "O"

                III6.Foreground = Brushes.DarkGray
                III6.Content = "O"

            Case "7"

                AAA7.Content = "O"
                AAA7.Foreground = Brushes.Azure

                BBB7.Foreground = Brushes.DarkGray
                BBB7.Content = "O"

                CCC7.Foreground = Brushes.DarkGray
                CCC7.Content = "O"

                DDD7.Foreground = Brushes.DarkGray
                DDD7.Content = "O"

                EEE7.Foreground = Brushes.DarkGray
                EEE7.Content = "O"

                FFF7.Foreground = Brushes.DarkGray
                FFF7.Content = "O"

                GGG7.Foreground = Brushes.DarkGray
                GGG7.Content = "O"

                HHH7.Foreground = Brushes.DarkGray
                HHH7.Content = "O"

                III7.Foreground = Brushes.DarkGray
                III7.Content = "O"

            Case "8"

                AAA8.Content = "O"
                AAA8.Foreground = Brushes.Azure

                BBB8.Foreground = Brushes.DarkGray
                BBB8.Content = "O"

                CCC8.Foreground = Brushes.DarkGray
                CCC8.Content = "O"

                DDD8.Foreground = Brushes.DarkGray
                DDD8.Content = "O"

                EEE8.Foreground = Brushes.DarkGray
                EEE8.Content = "O"

                FFF8.Foreground = Brushes.DarkGray
                FFF8.Content = "O"

                GGG8.Foreground = Brushes.DarkGray
                GGG8.Content = "O"

                HHH8.Foreground = Brushes.DarkGray
                HHH8.Content = "O"

                III8.Foreground = Brushes.DarkGray
                III8.Content = "O"

            ' "9" is the highest position. A hit content of "0" or "10" matches no case in this or
            ' any later block.
            Case "9"

                AAA9.Content = "O"
                AAA9.Foreground = Brushes.Azure

                BBB9.Foreground = Brushes.DarkGray
                BBB9.Content = "O"

                CCC9.Foreground = Brushes.DarkGray
                CCC9.Content = "O"

                DDD9.Foreground = Brushes.DarkGray
                DDD9.Content = "O"

                EEE9.Foreground = Brushes.DarkGray
                EEE9.Content = "O"

                FFF9.Foreground = Brushes.DarkGray
                FFF9.Content = "O"

                GGG9.Foreground = Brushes.DarkGray
                GGG9.Content = "O"

                HHH9.Foreground = Brushes.DarkGray
                HHH9.Content = "O"

                III9.Foreground = Brushes.DarkGray
                III9.Content = "O"


        End Select


        ' Hit B writes X starting at BBB and never touches AAA. The first group therefore only
        ' ever shows hit A's mark, plus whatever was left there from earlier calls.
        Select Case LblHitB.Content

            Case "1"

                ' Hit A may already have written a gray O here. This line overwrites it, so on its
                ' own group the second hit always shows the second hit's mark.
                BBB1.Foreground = Brushes.Azure
                ' Hit B is the first X. Every group from BBB onward shows an X at hit B's digit,
                ' unless a later hit takes that digit.
                BBB1.Content = "X"

                CCC1.Foreground = Brushes.DarkGray
                CCC1.Content = "X"

                DDD1.Foreground = Brushes.DarkGray
                DDD1.Content = "X"

                EEE1.Foreground = Brushes.DarkGray
                EEE1.Content = "X"

                FFF1.Foreground = Brushes.DarkGray
                FFF1.Content = "X"

                GGG1.Foreground = Brushes.DarkGray
                GGG1.Content = "X"

                HHH1.Foreground = Brushes.DarkGray
                HHH1.Content = "X"

                III1.Foreground = Brushes.DarkGray
                III1.Content = "X"

            Case "2"

                ' Example: hit A "5" and hit B "2". BBB then shows a gray O at 5 and an Azure X at
                ' 2. CCC to III show a gray O at 5 and a gray X at 2 unless later hits change
                ' those cells.
                BBB2.Foreground = Brushes.Azure
                BBB2.Content = "X"

                CCC2.Foreground = Brushes.DarkGray
                CCC2.Content = "X"

                DDD2.Foreground = Brushes.DarkGray
                DDD2.Content = "X"

                EEE2.Foreground = Brushes.DarkGray
                EEE2.Content = "X"

                FFF2.Foreground = Brushes.DarkGray
                FFF2.Content = "X"

                GGG2.Foreground = Brushes.DarkGray
                GGG2.Content = "X"

                HHH2.Foreground = Brushes.DarkGray
                HHH2.Content = "X"

                III2.Foreground = Brushes.DarkGray
                III2.Content = "X"

            Case "3"

                BBB3.Foreground = Brushes.Azure
                BBB3.Content = "X"

                CCC3.Foreground = Brushes.DarkGray
                CCC3.Content = "X"

                DDD3.Foreground = Brushes.DarkGray
                DDD3.Content = "X"

                EEE3.Foreground = Brushes.DarkGray
                EEE3.Content = "X"

                FFF3.Foreground = Brushes.DarkGray
                FFF3.Content = "X"

                GGG3.Foreground = Brushes.DarkGray
                GGG3.Content = "X"

                HHH3.Foreground = Brushes.DarkGray
                HHH3.Content = "X"

                III3.Foreground = Brushes.DarkGray
                III3.Content = "X"

            Case "4"

                BBB4.Foreground = Brushes.Azure
                BBB4.Content = "X"

                CCC4.Foreground = Brushes.DarkGray
                CCC4.Content = "X"

                DDD4.Foreground = Brushes.DarkGray
                DDD4.Content = "X"

                EEE4.Foreground = Brushes.DarkGray
                EEE4.Content = "X"

                FFF4.Foreground = Brushes.DarkGray
                FFF4.Content = "X"

                GGG4.Foreground = Brushes.DarkGray
                GGG4.Content = "X"

                HHH4.Foreground = Brushes.DarkGray
                HHH4.Content = "X"

                III4.Foreground = Brushes.DarkGray
                III4.Content = "X"

            Case "5"

                ' If hit B repeats hit A's "5", BBB5 becomes Azure X and CCC5 to III5 become gray
                ' X. Hit A's O then survives only on AAA5.
                BBB5.Foreground = Brushes.Azure
                BBB5.Content = "X"

                CCC5.Foreground = Brushes.DarkGray
                CCC5.Content = "X"

                DDD5.Foreground = Brushes.DarkGray
                DDD5.Content = "X"

                EEE5.Foreground = Brushes.DarkGray
                EEE5.Content = "X"

                FFF5.Foreground = Brushes.DarkGray
                FFF5.Content = "X"

                GGG5.Foreground = Brushes.DarkGray
                GGG5.Content = "X"

                HHH5.Foreground = Brushes.DarkGray
                HHH5.Content = "X"

                III5.Foreground = Brushes.DarkGray
                III5.Content = "X"

            Case "6"

                BBB6.Foreground = Brushes.Azure
                BBB6.Content = "X"

                CCC6.Foreground = Brushes.DarkGray
                CCC6.Content = "X"

                DDD6.Foreground = Brushes.DarkGray
                DDD6.Content = "X"

                EEE6.Foreground = Brushes.DarkGray
                EEE6.Content = "X"

                FFF6.Foreground = Brushes.DarkGray
                FFF6.Content = "X"

                GGG6.Foreground = Brushes.DarkGray
                GGG6.Content = "X"

                HHH6.Foreground = Brushes.DarkGray
                HHH6.Content = "X"

                III6.Foreground = Brushes.DarkGray
                III6.Content = "X"

            Case "7"

                BBB7.Foreground = Brushes.Azure
                BBB7.Content = "X"

                CCC7.Foreground = Brushes.DarkGray
                CCC7.Content = "X"

                DDD7.Foreground = Brushes.DarkGray
                DDD7.Content = "X"

                EEE7.Foreground = Brushes.DarkGray
                EEE7.Content = "X"

                FFF7.Foreground = Brushes.DarkGray
                FFF7.Content = "X"

                GGG7.Foreground = Brushes.DarkGray
                GGG7.Content = "X"

                HHH7.Foreground = Brushes.DarkGray
                HHH7.Content = "X"

                III7.Foreground = Brushes.DarkGray
                III7.Content = "X"

            Case "8"

                BBB8.Foreground = Brushes.Azure
                BBB8.Content = "X"

                CCC8.Foreground = Brushes.DarkGray
                CCC8.Content = "X"

                DDD8.Foreground = Brushes.DarkGray
                DDD8.Content = "X"

                EEE8.Foreground = Brushes.DarkGray
                EEE8.Content = "X"

                FFF8.Foreground = Brushes.DarkGray
                FFF8.Content = "X"

                GGG8.Foreground = Brushes.DarkGray
                GGG8.Content = "X"

                HHH8.Foreground = Brushes.DarkGray
                HHH8.Content = "X"

                III8.Foreground = Brushes.DarkGray
                III8.Content = "X"

            Case "9"

                BBB9.Foreground = Brushes.Azure
                BBB9.Content = "X"

                CCC9.Foreground = Brushes.DarkGray
                CCC9.Content = "X"

                DDD9.Foreground = Brushes.DarkGray
                DDD9.Content = "X"

                EEE9.Foreground = Brushes.DarkGray
                EEE9.Content = "X"

                FFF9.Foreground = Brushes.DarkGray
                FFF9.Content = "X"

                GGG9.Foreground = Brushes.DarkGray
                GGG9.Content = "X"

                HHH9.Foreground = Brushes.DarkGray
                HHH9.Content = "X"

                III9.Foreground = Brushes.DarkGray
                ' This is the last cell B can reach. With hit B at "9", the ninth position in
                ' every group from BBB to III now holds an X.
                III9.Content = "X"

        End Select



        ' Hit C writes O over seven groups, CCC to III. It can overwrite the gray copies left by
        ' hits A and B on those groups, but never their own groups AAA and BBB.
        Select Case lblHitC.Content

            Case "1"
                ' On CCC the Azure highlight wins over any gray copy from hits A or B at the same
                ' cell, because this block runs after theirs.
                CCC1.Foreground = Brushes.Azure
                CCC1.Content = "O"

                DDD1.Foreground = Brushes.DarkGray
                DDD1.Content = "O"

                EEE1.Foreground = Brushes.DarkGray
                EEE1.Content = "O"

                FFF1.Foreground = Brushes.DarkGray
                FFF1.Content = "O"

                GGG1.Foreground = Brushes.DarkGray
                GGG1.Content = "O"

                HHH1.Foreground = Brushes.DarkGray
                HHH1.Content = "O"

                III1.Foreground = Brushes.DarkGray
                III1.Content = "O"

            Case "2"
                ' A hit C of "2" writes nothing on AAA2 or BBB2. Those two cells keep hit A's or
                ' hit B's mark, or whatever an earlier call left there.
                CCC2.Foreground = Brushes.Azure
                CCC2.Content = "O"


                DDD2.Foreground = Brushes.DarkGray
                DDD2.Content = "O"

                EEE2.Foreground = Brushes.DarkGray
                EEE2.Content = "O"

                FFF2.Foreground = Brushes.DarkGray
                FFF2.Content = "O"

                GGG2.Foreground = Brushes.DarkGray
                GGG2.Content = "O"

                HHH2.Foreground = Brushes.DarkGray
                HHH2.Content = "O"


                III2.Foreground = Brushes.DarkGray
                III2.Content = "O"

            Case "3"
                CCC3.Foreground = Brushes.Azure
                CCC3.Content = "O"

                DDD3.Foreground = Brushes.DarkGray
                DDD3.Content = "O"

                EEE3.Foreground = Brushes.DarkGray
                EEE3.Content = "O"

                FFF3.Foreground = Brushes.DarkGray
                FFF3.Content = "O"

                GGG3.Foreground = Brushes.DarkGray
                GGG3.Content = "O"

                HHH3.Foreground = Brushes.DarkGray
                HHH3.Content = "O"

                III3.Foreground = Brushes.DarkGray
                III3.Content = "O"


            Case "4"
                CCC4.Foreground = Brushes.Azure
                CCC4.Content = "O"

                DDD4.Foreground = Brushes.DarkGray
                DDD4.Content = "O"

                EEE4.Foreground = Brushes.DarkGray
                EEE4.Content = "O"

                FFF4.Foreground = Brushes.DarkGray
                FFF4.Content = "O"

                GGG4.Foreground = Brushes.DarkGray
                GGG4.Content = "O"

                HHH4.Foreground = Brushes.DarkGray
                HHH4.Content = "O"

                III4.Foreground = Brushes.DarkGray
                III4.Content = "O"


            Case "5"
                ' If hits A, B and C are all "5", AAA5 ends Azure O, BBB5 Azure X and CCC5 Azure
                ' O. DDD5 to III5 end gray O from hit C, so each of the first three groups
                ' highlights its own hit.
                CCC5.Foreground = Brushes.Azure
                CCC5.Content = "O"

                DDD5.Foreground = Brushes.DarkGray
                DDD5.Content = "O"

                EEE5.Foreground = Brushes.DarkGray
                EEE5.Content = "O"

                FFF5.Foreground = Brushes.DarkGray
                FFF5.Content = "O"

                GGG5.Foreground = Brushes.DarkGray
                GGG5.Content = "O"

                HHH5.Foreground = Brushes.DarkGray
                HHH5.Content = "O"

                III5.Foreground = Brushes.DarkGray
                III5.Content = "O"


            Case "6"
                CCC6.Foreground = Brushes.Azure
                CCC6.Content = "O"

                DDD6.Foreground = Brushes.DarkGray
                DDD6.Content = "O"

                EEE6.Foreground = Brushes.DarkGray
                EEE6.Content = "O"

                FFF6.Foreground = Brushes.DarkGray
                FFF6.Content = "O"

                GGG6.Foreground = Brushes.DarkGray
                GGG6.Content = "O"

                HHH6.Foreground = Brushes.DarkGray
                HHH6.Content = "O"

                III6.Foreground = Brushes.DarkGray
                III6.Content = "O"


            Case "7"
                CCC7.Foreground = Brushes.Azure
                CCC7.Content = "O"

                DDD7.Foreground = Brushes.DarkGray
                DDD7.Content = "O"

                EEE7.Foreground = Brushes.DarkGray
                EEE7.Content = "O"

                FFF7.Foreground = Brushes.DarkGray
                FFF7.Content = "O"

                GGG7.Foreground = Brushes.DarkGray
                GGG7.Content = "O"

                HHH7.Foreground = Brushes.DarkGray
                HHH7.Content = "O"

                III7.Foreground = Brushes.DarkGray
                III7.Content = "O"

            Case "8"
                CCC8.Foreground = Brushes.Azure
                CCC8.Content = "O"

                DDD8.Foreground = Brushes.DarkGray
                DDD8.Content = "O"

                EEE8.Foreground = Brushes.DarkGray
                EEE8.Content = "O"

                FFF8.Foreground = Brushes.DarkGray
                FFF8.Content = "O"

                GGG8.Foreground = Brushes.DarkGray
                GGG8.Content = "O"

                HHH8.Foreground = Brushes.DarkGray
                HHH8.Content = "O"

                III8.Foreground = Brushes.DarkGray
                III8.Content = "O"


            Case "9"
                ' Example: hits A "5", B "1" and C "9". On group CCC this leaves a gray O at 5
                ' from hit A, a gray X at 1 from hit B, and this Azure O at 9.
                CCC9.Foreground = Brushes.Azure
                CCC9.Content = "O"

                DDD9.Foreground = Brushes.DarkGray
                DDD9.Content = "O"

                EEE9.Foreground = Brushes.DarkGray
                EEE9.Content = "O"

                FFF9.Foreground = Brushes.DarkGray
                FFF9.Content = "O"

                GGG9.Foreground = Brushes.DarkGray
                GGG9.Content = "O"

                HHH9.Foreground = Brushes.DarkGray
                HHH9.Content = "O"

                III9.Foreground = Brushes.DarkGray
                III9.Content = "O"


        End Select




        ' Hit D writes X over six groups, DDD to III. Its gray copies replace any earlier gray
        ' copies from hits A to C at the same cell digit.
        Select Case lblHitD.Content

            Case "1"
                DDD1.Foreground = Brushes.Azure
                DDD1.Content = "X"

                EEE1.Foreground = Brushes.DarkGray
                EEE1.Content = "X"

                FFF1.Foreground = Brushes.DarkGray
                FFF1.Content = "X"

                GGG1.Foreground = Brushes.DarkGray
                GGG1.Content = "X"

                HHH1.Foreground = Brushes.DarkGray
                HHH1.Content = "X"

                III1.Foreground = Brushes.DarkGray
                III1.Content = "X"

            Case "2"
                DDD2.Foreground = Brushes.Azure
                DDD2.Content = "X"

                EEE2.Foreground = Brushes.DarkGray
                EEE2.Content = "X"

                FFF2.Foreground = Brushes.DarkGray
                FFF2.Content = "X"

                GGG2.Foreground = Brushes.DarkGray
                GGG2.Content = "X"

                HHH2.Foreground = Brushes.DarkGray
                HHH2.Content = "X"

                III2.Foreground = Brushes.DarkGray
                III2.Content = "X"

            Case "3"
                DDD3.Foreground = Brushes.Azure
                DDD3.Content = "X"

                EEE3.Foreground = Brushes.DarkGray
                EEE3.Content = "X"

                FFF3.Foreground = Brushes.DarkGray
                FFF3.Content = "X"

                GGG3.Foreground = Brushes.DarkGray
                GGG3.Content = "X"

                HHH3.Foreground = Brushes.DarkGray
                HHH3.Content = "X"

                III3.Foreground = Brushes.DarkGray
                III3.Content = "X"

            Case "4"
                ' Example: hits C and D both "4". CCC4 keeps hit C's Azure O, DDD4 becomes Azure
                ' X, and EEE4 to III4 switch from hit C's gray O to hit D's gray X.
                DDD4.Foreground = Brushes.Azure
                DDD4.Content = "X"

                EEE4.Foreground = Brushes.DarkGray
                EEE4.Content = "X"

                FFF4.Foreground = Brushes.DarkGray
                FFF4.Content = "X"

                GGG4.Foreground = Brushes.DarkGray
                GGG4.Content = "X"

                HHH4.Foreground = Brushes.DarkGray
                HHH4.Content = "X"

                III4.Foreground = Brushes.DarkGray
                III4.Content = "X"

            Case "5"
                DDD5.Foreground = Brushes.Azure
                DDD5.Content = "X"

                EEE5.Foreground = Brushes.DarkGray
                EEE5.Content = "X"

                FFF5.Foreground = Brushes.DarkGray
                FFF5.Content = "X"

                GGG5.Foreground = Brushes.DarkGray
                GGG5.Content = "X"

                HHH5.Foreground = Brushes.DarkGray
                HHH5.Content = "X"

                III5.Foreground = Brushes.DarkGray
                III5.Content = "X"

            Case "6"
                DDD6.Foreground = Brushes.Azure
                DDD6.Content = "X"

                EEE6.Foreground = Brushes.DarkGray
                EEE6.Content = "X"

                FFF6.Foreground = Brushes.DarkGray
                FFF6.Content = "X"

                GGG6.Foreground = Brushes.DarkGray
                GGG6.Content = "X"

                HHH6.Foreground = Brushes.DarkGray
                HHH6.Content = "X"

                III6.Foreground = Brushes.DarkGray
                III6.Content = "X"

            Case "7"
                DDD7.Foreground = Brushes.Azure
                DDD7.Content = "X"

                EEE7.Foreground = Brushes.DarkGray
                EEE7.Content = "X"

                FFF7.Foreground = Brushes.DarkGray
                FFF7.Content = "X"

                GGG7.Foreground = Brushes.DarkGray
                GGG7.Content = "X"

                HHH7.Foreground = Brushes.DarkGray
                HHH7.Content = "X"

                III7.Foreground = Brushes.DarkGray
                III7.Content = "X"

            Case "8"
                DDD8.Foreground = Brushes.Azure
                DDD8.Content = "X"

                EEE8.Foreground = Brushes.DarkGray
                EEE8.Content = "X"

                FFF8.Foreground = Brushes.DarkGray
                FFF8.Content = "X"

                GGG8.Foreground = Brushes.DarkGray
                GGG8.Content = "X"

                HHH8.Foreground = Brushes.DarkGray
                HHH8.Content = "X"

                III8.Foreground = Brushes.DarkGray
                III8.Content = "X"

            ' With hit D at "9", groups AAA to CCC keep their ninth cell as earlier hits left it.
            ' Only DDD onward are rewritten.
            Case "9"
                DDD9.Foreground = Brushes.Azure
                DDD9.Content = "X"

                EEE9.Foreground = Brushes.DarkGray
                EEE9.Content = "X"

                FFF9.Foreground = Brushes.DarkGray
                FFF9.Content = "X"

                GGG9.Foreground = Brushes.DarkGray
                GGG9.Content = "X"

                HHH9.Foreground = Brushes.DarkGray
                HHH9.Content = "X"

                III9.Foreground = Brushes.DarkGray
                III9.Content = "X"

        End Select


        ' Hit E writes O over five groups, EEE to III. On a repeat call with the same hit values
        ' the same cells receive the same content and colour, so the picture does not change.
        Select Case lblHitE.Content

            Case "1"
                ' If hit A or C is also "1", EEE1 already holds a gray O. Only its colour changes,
                ' to Azure, because hit E writes the same symbol.
                EEE1.Foreground = Brushes.Azure
                EEE1.Content = "O"

                FFF1.Foreground = Brushes.DarkGray
                FFF1.Content = "O"

                GGG1.Foreground = Brushes.DarkGray
                GGG1.Content = "O"

                HHH1.Foreground = Brushes.DarkGray
                HHH1.Content = "O"

                III1.Foreground = Brushes.DarkGray
                III1.Content = "O"

            Case "2"
                EEE2.Foreground = Brushes.Azure
                EEE2.Content = "O"

                FFF2.Foreground = Brushes.DarkGray
                FFF2.Content = "O"

                GGG2.Foreground = Brushes.DarkGray
                GGG2.Content = "O"

                HHH2.Foreground = Brushes.DarkGray
                HHH2.Content = "O"

                III2.Foreground = Brushes.DarkGray
                III2.Content = "O"

            Case "3"
                EEE3.Foreground = Brushes.Azure
                EEE3.Content = "O"

                FFF3.Foreground = Brushes.DarkGray
                FFF3.Content = "O"

                GGG3.Foreground = Brushes.DarkGray
                GGG3.Content = "O"

                HHH3.Foreground = Brushes.DarkGray
                HHH3.Content = "O"

                III3.Foreground = Brushes.DarkGray
                III3.Content = "O"

            Case "4"
                EEE4.Foreground = Brushes.Azure
                EEE4.Content = "O"

                FFF4.Foreground = Brushes.DarkGray
                FFF4.Content = "O"

                GGG4.Foreground = Brushes.DarkGray
                GGG4.Content = "O"

                HHH4.Foreground = Brushes.DarkGray
                HHH4.Content = "O"

                III4.Foreground = Brushes.DarkGray
                III4.Content = "O"

            Case "5"
                ' A hit E of "5" leaves AAA5 to DDD5 untouched. Those four groups show hit E's
                ' move nowhere.
                EEE5.Foreground = Brushes.Azure
                EEE5.Content = "O"

                FFF5.Foreground = Brushes.DarkGray
                FFF5.Content = "O"

                GGG5.Foreground = Brushes.DarkGray
                GGG5.Content = "O"

                HHH5.Foreground = Brushes.DarkGray
                HHH5.Content = "O"

                III5.Foreground = Brushes.DarkGray
                III5.Content = "O"

            Case "6"
                EEE6.Foreground = Brushes.Azure
                EEE6.Content = "O"

                FFF6.Foreground = Brushes.DarkGray
                FFF6.Content = "O"

                GGG6.Foreground = Brushes.DarkGray
                GGG6.Content = "O"

                HHH6.Foreground = Brushes.DarkGray
                HHH6.Content = "O"

                III6.Foreground = Brushes.DarkGray
                III6.Content = "O"

            Case "7"
                EEE7.Foreground = Brushes.Azure
                EEE7.Content = "O"

                FFF7.Foreground = Brushes.DarkGray
                FFF7.Content = "O"

                GGG7.Foreground = Brushes.DarkGray
                GGG7.Content = "O"

                HHH7.Foreground = Brushes.DarkGray
                HHH7.Content = "O"

                III7.Foreground = Brushes.DarkGray
                III7.Content = "O"

            Case "8"
                EEE8.Foreground = Brushes.Azure
                EEE8.Content = "O"

                FFF8.Foreground = Brushes.DarkGray
                FFF8.Content = "O"

                GGG8.Foreground = Brushes.DarkGray
                GGG8.Content = "O"

                HHH8.Foreground = Brushes.DarkGray
                HHH8.Content = "O"

                III8.Foreground = Brushes.DarkGray
                III8.Content = "O"

            Case "9"
                EEE9.Foreground = Brushes.Azure
                EEE9.Content = "O"

                FFF9.Foreground = Brushes.DarkGray
                FFF9.Content = "O"

                GGG9.Foreground = Brushes.DarkGray
                GGG9.Content = "O"

                HHH9.Foreground = Brushes.DarkGray
                HHH9.Content = "O"

                III9.Foreground = Brushes.DarkGray
                III9.Content = "O"


        End Select


        ' Hit F writes X over four groups, FFF to III. Any position shared with an earlier hit
        ' shows F's X from FFF onward.
        Select Case lblHitF.Content

            Case "1"
                ' This Azure mark on FFF is set after every earlier gray copy at this digit, so
                ' the current move stays highlighted on its own group.
                FFF1.Foreground = Brushes.Azure
                FFF1.Content = "X"

                GGG1.Foreground = Brushes.DarkGray
                GGG1.Content = "X"

                HHH1.Foreground = Brushes.DarkGray
                HHH1.Content = "X"

                III1.Foreground = Brushes.DarkGray
                III1.Content = "X"


            Case "2"
                ' Hit F writes only FFF to III. For a hit F of "2", cell 2 in groups AAA to EEE
                ' shows whatever earlier hits or calls left there.
                FFF2.Foreground = Brushes.Azure
                FFF2.Content = "X"

                GGG2.Foreground = Brushes.DarkGray
                GGG2.Content = "X"

                HHH2.Foreground = Brushes.DarkGray
                HHH2.Content = "X"

                III2.Foreground = Brushes.DarkGray
                III2.Content = "X"

            Case "3"
                FFF3.Foreground = Brushes.Azure
                FFF3.Content = "X"

                GGG3.Foreground = Brushes.DarkGray
                GGG3.Content = "X"

                HHH3.Foreground = Brushes.DarkGray
                HHH3.Content = "X"

                III3.Foreground = Brushes.DarkGray
                III3.Content = "X"

            Case "4"
                FFF4.Foreground = Brushes.Azure
                FFF4.Content = "X"

                GGG4.Foreground = Brushes.DarkGray
                GGG4.Content = "X"

                HHH4.Foreground = Brushes.DarkGray
                HHH4.Content = "X"

                III4.Foreground = Brushes.DarkGray
                III4.Content = "X"

            Case "5"
                FFF5.Foreground = Brushes.Azure
                FFF5.Content = "X"

                GGG5.Foreground = Brushes.DarkGray
                GGG5.Content = "X"

                HHH5.Foreground = Brushes.DarkGray
                HHH5.Content = "X"

                III5.Foreground = Brushes.DarkGray
                III5.Content = "X"

            Case "6"
                FFF6.Foreground = Brushes.Azure
                FFF6.Content = "X"

                GGG6.Foreground = Brushes.DarkGray
                GGG6.Content = "X"

                HHH6.Foreground = Brushes.DarkGray
                HHH6.Content = "X"

                III6.Foreground = Brushes.DarkGray
                ' With hits D and F both "6", hit F's gray X replaces hit D's gray X on GGG6 to
                ' III6. The cells look the same, and FFF6 turns from gray to Azure.
                III6.Content = "X"


            Case "7"
                FFF7.Foreground = Brushes.Azure
                FFF7.Content = "X"

                GGG7.Foreground = Brushes.DarkGray
                GGG7.Content = "X"

                HHH7.Foreground = Brushes.DarkGray
                HHH7.Content = "X"

                III7.Foreground = Brushes.DarkGray
                III7.Content = "X"

            Case "8"
                FFF8.Foreground = Brushes.Azure
                FFF8.Content = "X"

                GGG8.Foreground = Brushes.DarkGray
                GGG8.Content = "X"

                HHH8.Foreground = Brushes.DarkGray
                HHH8.Content = "X"

                III8.Foreground = Brushes.DarkGray
                III8.Content = "X"


            Case "9"
                FFF9.Foreground = Brushes.Azure
                FFF9.Content = "X"

                GGG9.Foreground = Brushes.DarkGray
                GGG9.Content = "X"

                HHH9.Foreground = Brushes.DarkGray
                HHH9.Content = "X"

                III9.Foreground = Brushes.DarkGray
                III9.Content = "X"


        End Select

        ' Hit G writes O over three groups, GGG to III.
        Select Case lblHitG.Content

            Case "1"
                GGG1.Foreground = Brushes.Azure
                GGG1.Content = "O"

                HHH1.Foreground = Brushes.DarkGray
                HHH1.Content = "O"

                III1.Foreground = Brushes.DarkGray
                III1.Content = "O"


            Case "2"
                GGG2.Foreground = Brushes.Azure
                GGG2.Content = "O"

                HHH2.Foreground = Brushes.DarkGray
                HHH2.Content = "O"

                III2.Foreground = Brushes.DarkGray
                III2.Content = "O"

            Case "3"
                GGG3.Foreground = Brushes.Azure
                GGG3.Content = "O"

                HHH3.Foreground = Brushes.DarkGray
                HHH3.Content = "O"

                III3.Foreground = Brushes.DarkGray
                III3.Content = "O"

            Case "4"
                GGG4.Foreground = Brushes.Azure
                GGG4.Content = "O"

                HHH4.Foreground = Brushes.DarkGray
                HHH4.Content = "O"

                III4.Foreground = Brushes.DarkGray
                III4.Content = "O"

            Case "5"
                GGG5.Foreground = Brushes.Azure
                GGG5.Content = "O"

                HHH5.Foreground = Brushes.DarkGray
                HHH5.Content = "O"

                III5.Foreground = Brushes.DarkGray
                III5.Content = "O"

            Case "6"
                GGG6.Foreground = Brushes.Azure
                GGG6.Content = "O"

                HHH6.Foreground = Brushes.DarkGray
                HHH6.Content = "O"

                III6.Foreground = Brushes.DarkGray
                III6.Content = "O"

            Case "7"
                ' Example: hits G and H both "7". GGG7 ends Azure O. HHH7 becomes Azure X in the
                ' next block, and III7 ends gray X because hit H overwrites hit G's gray O there.
                GGG7.Foreground = Brushes.Azure
                GGG7.Content = "O"

                HHH7.Foreground = Brushes.DarkGray
                HHH7.Content = "O"

                III7.Foreground = Brushes.DarkGray
                III7.Content = "O"


            Case "8"
                GGG8.Foreground = Brushes.Azure
                GGG8.Content = "O"

                HHH8.Foreground = Brushes.DarkGray
                HHH8.Content = "O"

                III8.Foreground = Brushes.DarkGray
                III8.Content = "O"

            Case "9"
                GGG9.Foreground = Brushes.Azure
                GGG9.Content = "O"

                HHH9.Foreground = Brushes.DarkGray
                HHH9.Content = "O"

                III9.Foreground = Brushes.DarkGray
                III9.Content = "O"


        End Select


        ' Hit H writes only HHH (Azure) and III (gray), using the symbol written in the lines
        ' below.
        Select Case lblHitH.Content

            Case "1"
                ' Setting HHH after hits A to G gives hit H the final say on its own group at that
                ' digit.
                HHH1.Foreground = Brushes.Azure
                HHH1.Content = "X"

                III1.Foreground = Brushes.DarkGray
                III1.Content = "X"

            Case "2"
                ' Hit H's move shows on only two groups. A digit it shares with an earlier hit
                ' shows hit H's X on HHH and III and the earlier mark on the groups before HHH.
                HHH2.Foreground = Brushes.Azure
                HHH2.Content = "X"

                III2.Foreground = Brushes.DarkGray
                III2.Content = "X"

            Case "3"
                HHH3.Foreground = Brushes.Azure
                HHH3.Content = "X"

                III3.Foreground = Brushes.DarkGray
                III3.Content = "X"

            Case "4"
                HHH4.Foreground = Brushes.Azure
                HHH4.Content = "X"

                III4.Foreground = Brushes.DarkGray
                III4.Content = "X"

            Case "5"
                HHH5.Foreground = Brushes.Azure
                HHH5.Content = "X"

                III5.Foreground = Brushes.DarkGray
                III5.Content = "X"

            Case "6"
                HHH6.Foreground = Brushes.Azure
                HHH6.Content = "X"

                III6.Foreground = Brushes.DarkGray
                III6.Content = "X"

            Case "7"
                HHH7.Foreground = Brushes.Azure
                HHH7.Content = "X"

                III7.Foreground = Brushes.DarkGray
                III7.Content = "X"

            Case "8"
                HHH8.Foreground = Brushes.Azure
                HHH8.Content = "X"

                III8.Foreground = Brushes.DarkGray
                III8.Content = "X"

            Case "9"
                HHH9.Foreground = Brushes.Azure
                HHH9.Content = "X"

                III9.Foreground = Brushes.DarkGray
                III9.Content = "X"


        End Select


        Select Case lblHitI.Content

            Case "1"
                III1.Foreground = Brushes.Azure
                III1.Content = "O"

            Case "2"
                III2.Foreground = Brushes.Azure
                III2.Content = "O"

            Case "3"
                III3.Foreground = Brushes.Azure
                III3.Content = "O"

            Case "4"
                III4.Foreground = Brushes.Azure
                III4.Content = "O"

            Case "5"
                III5.Foreground = Brushes.Azure
                III5.Content = "O"

            Case "6"
                III6.Foreground = Brushes.Azure
                III6.Content = "O"

            Case "7"
                III7.Foreground = Brushes.Azure
                III7.Content = "O"


            Case "8"
                III8.Foreground = Brushes.Azure
                III8.Content = "O"

            ' Content equal to none of "1" to "9" leaves III with gray marks only, because no
            ' other block writes Azure into III.
            Case "9"
                III9.Foreground = Brushes.Azure
                III9.Content = "O"

        End Select

        ' Spaces and colons are normalized again here, so any TimeString set while the method ran
        ' ends up in the same form as at the start.
        TimeString = TimeString.Replace(" ", "")
        TimeString = TimeString.Replace(":", "-")
        datestring = datestring.Replace("-", "-")
        ' This runs after the colon-to-dash step above, so every colon ends as an underscore. For
        ' example, "10-15-30AM" becomes "10_15_30AM". On the next call the opening replacements
        ' therefore find no colons or spaces to change.
        TimeString = TimeString.Replace("-", "_")

    End Sub

#End Region

End Class
