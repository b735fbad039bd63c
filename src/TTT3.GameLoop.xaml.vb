Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Threading
Imports System.Windows.Media.Animation
Imports Phidget22
Imports Phidget22.Events
Imports System.Runtime.InteropServices

Partial Public Class TTT3
    Inherits Page


    ''' <summary>
    ''' GameLoop takes no arguments and returns nothing. It reads shared state and controls by name
    ''' and rewrites the display from them in a fixed order: status labels, board visibility by
    ''' turn, a mirror of the nine move labels, the nine prefixed grids AAA to III, and a second
    ''' pass over TimeString. It only ever sets grid cells and never clears one. Calling it twice
    ''' with the same move labels therefore leaves the grids as the first call did. A cell that no
    ''' label names keeps whatever an earlier call or other code put there.
    ''' </summary>
    Private Sub GameLoop()

        ' datestring and TimeString must be set before the first call, because calling Replace on
        ' Nothing throws a NullReferenceException. After these lines datestring holds no slashes
        ' and TimeString no spaces or colons. Neither a slash nor a colon is allowed in a Windows
        ' file name.
        datestring = datestring.Replace("/", "-")
        ' Removing spaces before colons gives the same result as the reverse order, because
        ' neither replacement produces a character the other looks for. Worked example: "9:07 PM"
        ' becomes "9:07PM" here and "9-07PM" on the next line.
        TimeString = TimeString.Replace(" ", "")
        TimeString = TimeString.Replace(":", "-")
        ' The time part of this label comes from mytimestring, not from the TimeString cleaned
        ' just above, so those replacements do not change what the label shows. With datestring
        ' "1/2/3" the label reads "1-2-3@" followed by mytimestring as it stands.
        lblDateTimeString.Content = datestring & "@" & mytimestring


        ' QueCurrentTrial takes the current value of trial, so right after this line it matches
        ' what lbltrialnum is about to show.
        QueCurrentTrial = trial
        ' lbltrialsetting takes whatever lbltrials1 shows at this moment. Nothing here binds the
        ' two, so a later change to lbltrials1 appears here only after another call.
        lbltrialsetting.Content = lbltrials1.Content
        ' The up-down value is turned into text here, so like the stopwatch readings nearby, this
        ' label is a snapshot of NUDITI at call time.
        lblITI.Content = NUDITI.Value.ToString()
        ' ElapsedMilliseconds is read once, so the label shows the value at the moment of this
        ' call. It does not advance until GameLoop runs again.
        lblITIcounter.Content = ITIWatch.ElapsedMilliseconds
        ' subject.Text is shown as typed. Nothing here trims or checks it, so an empty box leaves
        ' the label empty.
        lblSubject.Content = subject.Text
        lbltrialnum.Content = trial
        lblturn.Content = turn
        ' lblHitCount shows turn. It is not a count of the non-empty lblHitA to lblHitI labels.
        lblHitCount.Content = turn
        ' lblvarwin shows varwin as it is now; nothing in this method changes varwin.
        lblvarwin.Content = varwin

        ' This is a single reading as well, so the latency shown is frozen until the next call.
        lblRespLat.Content = triallength.ElapsedMilliseconds

        If turn = 1 Then


        End If

        ' Each case only adds boards and never sets the whole set, so the visible boards are right
        ' only if turn passes through every value from 0 upward, one call each. Run in sequence,
        ' turn 1 shows Board1 and Board2, turn 2 adds Board3 and Board4, turn 3 adds Board5, turn
        ' 4 adds Board6 to Board8, and turn 5 adds Board9. Jumping straight from 0 to 3 would show
        ' Board5 alone. A turn outside 0 to 7 changes no visibility.
        Select Case turn
            Case 0
                ' Turn 0 hides all nine boards but leaves every mark in place. Hidden, unlike
                ' Collapsed, keeps each board's layout space, so boards shown later do not move
                ' the ones already there.
                Board1.Visibility = Visibility.Hidden
                Board2.Visibility = Visibility.Hidden
                Board3.Visibility = Visibility.Hidden
                Board4.Visibility = Visibility.Hidden
                Board5.Visibility = Visibility.Hidden
                Board6.Visibility = Visibility.Hidden
                Board7.Visibility = Visibility.Hidden
                Board8.Visibility = Visibility.Hidden
                Board9.Visibility = Visibility.Hidden
            ' Case 1 only reveals Board1 and Board2 and leaves Board3 to Board9 as the last call
            ' set them. If an earlier trial reached turn 5 and the next call arrives with turn 1,
            ' with no turn 0 call between them, all nine boards stay visible.
            Case 1
                Board1.Visibility = Visibility.Visible
                Board2.Visibility = Visibility.Visible
            ' After turns 0, 1 and 2 have run in order, four boards are visible: Board1 to Board4.
            Case 2
                Board3.Visibility = Visibility.Visible
                Board4.Visibility = Visibility.Visible
            ' After turn 3 in sequence, the running count is five boards, Board1 to Board5.
            Case 3
                Board5.Visibility = Visibility.Visible
            ' This is the only case that reveals three boards at once. After it, eight of the nine
            ' boards are visible and only Board9 is still hidden.
            Case 4
                Board6.Visibility = Visibility.Visible
                Board7.Visibility = Visibility.Visible
                Board8.Visibility = Visibility.Visible
            ' Board9 is the last board shown. No case after this one hides a board, so only a turn
            ' 0 call hides them again.
            Case 5
                Board9.Visibility = Visibility.Visible
            ' Turns 6 and 7 repeat turn 5, so they show nothing new. Once turns 1 to 5 have run in
            ' order, all nine boards stay visible through turn 7.
            Case 6
                Board9.Visibility = Visibility.Visible
            Case 7
                Board9.Visibility = Visibility.Visible
        End Select
        ' These three labels were already set above with the same values. The board Select Case
        ' between them reads turn but changes neither trial nor turn, so these writes leave the
        ' labels as they were.
        lbltrialnum.Content = trial
        lblturn.Content = turn
        lblHitCount.Content = turn
        lblHit1.Content = lblHitA.Content
        ' LblHitB and lblHitB are the same identifier, because Visual Basic names are not
        ' case-sensitive. The capital L refers to the same label that the second grid block reads.
        lblHit2.Content = LblHitB.Content
        lblHit3.Content = lblHitC.Content
        lblHit4.Content = lblHitD.Content
        lblHit5.Content = lblHitE.Content
        lblHit6.Content = lblHitF.Content
        lblHit7.Content = lblHitG.Content
        lblHit8.Content = lblHitH.Content
        ' When all nine lettered labels are empty, all nine mirrors become empty and every grid
        ' block below falls through, so such a call changes no grid cell.
        lblHit9.Content = lblHitI.Content


        ' Each block below takes a cell number from one move label and writes that mark into a
        ' chain of prefixed controls. lblHitA's number picks the suffix. That cell gets O in Azure
        ' under AAA and O in DarkGray under every later prefix, BBB to III. Each following block
        ' starts one prefix further along, so the prefix where a block starts shows that move
        ' bright and all earlier moves grey. Worked example: lblHitA = "5" and lblHitB = "1" give
        ' AAA5 = O Azure, BBB5 to III5 = O DarkGray, BBB1 = X Azure and CCC1 to III1 = X DarkGray.
        ' The BBB cells then show a grey O at 5 and a bright X at 1. Only Content equal to "1" to
        ' "9" marks anything. An empty label or any other value falls through and leaves every
        ' cell as it was.
        Select Case lblHitA.Content
            ' No other block writes to AAA, so the AAA cell set here is the only AAA mark this
            ' method writes.
            Case "1"
                ' Each case body writes only the suffix its Select value names. A match here
                ' touches nine cells, AAA to III, all with the same digit, and leaves the other
                ' eight suffixes of every prefix alone. Select Case runs at most one case, so a
                ' label marks at most one cell per prefix.
                AAA1.Content = "O"
                AAA1.Foreground = System.Windows.Media.Brushes.Azure
                ' Setting Foreground or Content first makes no difference on screen. WPF draws
                ' after the method returns, so a grey O written here and overwritten by a later
                ' block in the same call is never seen. These controls can only be set from the
                ' thread that owns them; WPF throws when they are set from another thread.
                BBB1.Foreground = System.Windows.Media.Brushes.DarkGray
                BBB1.Content = "O"
                CCC1.Foreground = System.Windows.Media.Brushes.DarkGray
                CCC1.Content = "O"
                DDD1.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD1.Content = "O"
                EEE1.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE1.Content = "O"
                FFF1.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF1.Content = "O"
                GGG1.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG1.Content = "O"
                HHH1.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH1.Content = "O"
                III1.Foreground = System.Windows.Media.Brushes.DarkGray
                III1.Content = "O"
            ' Worked example of a clash with a later X, provided no other label names cell 2:
            ' lblHitA = "2" and lblHitD = "2" leave AAA2 as Azure O, BBB2 and CCC2 as grey O, DDD2
            ' as Azure X, and EEE2 to III2 as grey X.
            Case "2"
                AAA2.Content = "O"
                AAA2.Foreground = System.Windows.Media.Brushes.Azure
                BBB2.Foreground = System.Windows.Media.Brushes.DarkGray
                BBB2.Content = "O"
                CCC2.Foreground = System.Windows.Media.Brushes.DarkGray
                CCC2.Content = "O"
                DDD2.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD2.Content = "O"
                EEE2.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE2.Content = "O"
                FFF2.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF2.Content = "O"
                GGG2.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG2.Content = "O"
                HHH2.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH2.Content = "O"
                III2.Foreground = System.Windows.Media.Brushes.DarkGray
                III2.Content = "O"
            ' Azure is written only at the prefix where a block starts, and block A starts at AAA.
            ' AAA3 is therefore the only cell this case colours bright; every other assignment
            ' here uses DarkGray.
            Case "3"
                AAA3.Content = "O"
                AAA3.Foreground = System.Windows.Media.Brushes.Azure
                BBB3.Foreground = System.Windows.Media.Brushes.DarkGray
                BBB3.Content = "O"
                CCC3.Foreground = System.Windows.Media.Brushes.DarkGray
                CCC3.Content = "O"
                DDD3.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD3.Content = "O"
                EEE3.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE3.Content = "O"
                FFF3.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF3.Content = "O"
                GGG3.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG3.Content = "O"
                HHH3.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH3.Content = "O"
                III3.Foreground = System.Windows.Media.Brushes.DarkGray
                III3.Content = "O"
            ' Across all nine blocks each case writes Azure once, giving 81 Azure lines. DarkGray
            ' lines fall from eight per case in this block to none in lblHitI's block, 324 in all.
            ' Changing the colour of earlier moves means changing every one of those DarkGray
            ' lines, because no shared setting holds the colour.
            Case "4"
                AAA4.Content = "O"
                AAA4.Foreground = System.Windows.Media.Brushes.Azure
                BBB4.Foreground = System.Windows.Media.Brushes.DarkGray
                BBB4.Content = "O"
                CCC4.Foreground = System.Windows.Media.Brushes.DarkGray
                CCC4.Content = "O"
                DDD4.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD4.Content = "O"
                EEE4.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE4.Content = "O"
                FFF4.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF4.Content = "O"
                GGG4.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG4.Content = "O"
                HHH4.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH4.Content = "O"
                III4.Foreground = System.Windows.Media.Brushes.DarkGray
                III4.Content = "O"
            ' Brushes.Azure and Brushes.DarkGray are shared frozen WPF brushes. Assigning them
            ' creates no new object, and a cell's brush cannot be altered in place through
            ' Foreground, so giving one cell another colour needs a new brush.
            Case "5"
                AAA5.Content = "O"
                AAA5.Foreground = System.Windows.Media.Brushes.Azure
                BBB5.Foreground = System.Windows.Media.Brushes.DarkGray
                BBB5.Content = "O"
                CCC5.Foreground = System.Windows.Media.Brushes.DarkGray
                CCC5.Content = "O"
                DDD5.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD5.Content = "O"
                EEE5.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE5.Content = "O"
                FFF5.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF5.Content = "O"
                GGG5.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG5.Content = "O"
                HHH5.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH5.Content = "O"
                III5.Foreground = System.Windows.Media.Brushes.DarkGray
                III5.Content = "O"
            ' When all nine labels name different cells, block A writes nine cells, block B eight,
            ' and so on down to one for lblHitI. That is 45 cells in all, each getting one Content
            ' and one Foreground assignment, so 90 property writes per call.
            Case "6"
                AAA6.Content = "O"
                AAA6.Foreground = System.Windows.Media.Brushes.Azure
                BBB6.Foreground = System.Windows.Media.Brushes.DarkGray
                BBB6.Content = "O"
                CCC6.Foreground = System.Windows.Media.Brushes.DarkGray
                CCC6.Content = "O"
                DDD6.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD6.Content = "O"
                EEE6.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE6.Content = "O"
                FFF6.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF6.Content = "O"
                GGG6.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG6.Content = "O"
                HHH6.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH6.Content = "O"
                III6.Foreground = System.Windows.Media.Brushes.DarkGray
                III6.Content = "O"
            ' Nothing in this method clears a cell, so a bright mark can outlive the move that
            ' made it. Worked example: a call with lblHitA = "7" makes AAA7 an Azure O. A later
            ' call with lblHitA = "8", and no label naming 7, makes AAA8 an Azure O and leaves
            ' AAA7 Azure as well, so AAA shows two bright marks.
            Case "7"
                AAA7.Content = "O"
                AAA7.Foreground = System.Windows.Media.Brushes.Azure
                BBB7.Foreground = System.Windows.Media.Brushes.DarkGray
                BBB7.Content = "O"
                CCC7.Foreground = System.Windows.Media.Brushes.DarkGray
                CCC7.Content = "O"
                DDD7.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD7.Content = "O"
                EEE7.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE7.Content = "O"
                FFF7.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF7.Content = "O"
                GGG7.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG7.Content = "O"
                HHH7.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH7.Content = "O"
                III7.Foreground = System.Windows.Media.Brushes.DarkGray
                III7.Content = "O"
            ' Only an exact "1" to "9" matches. A padded string such as " 8" or "8 " matches no
            ' case and falls through like an empty label.
            Case "8"
                AAA8.Content = "O"
                AAA8.Foreground = System.Windows.Media.Brushes.Azure
                BBB8.Foreground = System.Windows.Media.Brushes.DarkGray
                BBB8.Content = "O"
                CCC8.Foreground = System.Windows.Media.Brushes.DarkGray
                CCC8.Content = "O"
                DDD8.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD8.Content = "O"
                EEE8.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE8.Content = "O"
                FFF8.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF8.Content = "O"
                GGG8.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG8.Content = "O"
                HHH8.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH8.Content = "O"
                III8.Foreground = System.Windows.Media.Brushes.DarkGray
                III8.Content = "O"
            ' Prefix AAA can only receive this block's mark, while III receives a write from every
            ' block that matches. Counting AAA as 1, prefix k collects marks from the first k
            ' labels, so within one call III can show up to nine marks and AAA at most one.
            Case "9"
                AAA9.Content = "O"
                AAA9.Foreground = System.Windows.Media.Brushes.Azure
                BBB9.Foreground = System.Windows.Media.Brushes.DarkGray
                BBB9.Content = "O"
                CCC9.Foreground = System.Windows.Media.Brushes.DarkGray
                CCC9.Content = "O"
                DDD9.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD9.Content = "O"
                EEE9.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE9.Content = "O"
                FFF9.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF9.Content = "O"
                GGG9.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG9.Content = "O"
                HHH9.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH9.Content = "O"
                III9.Foreground = System.Windows.Media.Brushes.DarkGray
                III9.Content = "O"
        End Select


        ' The blocks must stay in the order A to I. When two labels name the same cell, the later
        ' block overwrites that cell's mark and colour from its own prefix onward, while earlier
        ' prefixes keep the earlier mark. If lblHitA's block ran after this one and both named
        ' cell 1, BBB1 to III1 would end as grey O instead of X. lblHitB is drawn as X.
        Select Case LblHitB.Content
            ' A match here writes eight cells, BBB to III. Worked example with lblHitA = "1" as
            ' well: AAA1 keeps its Azure O, BBB1 turns to Azure X, and CCC1 to III1 become grey X,
            ' so cell 1 switches symbol between AAA and BBB.
            Case "1"
                BBB1.Foreground = System.Windows.Media.Brushes.Azure
                BBB1.Content = "X"
                CCC1.Foreground = System.Windows.Media.Brushes.DarkGray
                CCC1.Content = "X"
                DDD1.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD1.Content = "X"
                EEE1.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE1.Content = "X"
                FFF1.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF1.Content = "X"
                GGG1.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG1.Content = "X"
                HHH1.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH1.Content = "X"
                III1.Foreground = System.Windows.Media.Brushes.DarkGray
                III1.Content = "X"
            ' Within one call, BBB cells are written only by block A and this block. BBB therefore
            ' shows this move's X bright and lblHitA's O grey, plus any marks left from earlier
            ' calls.
            Case "2"
                BBB2.Foreground = System.Windows.Media.Brushes.Azure
                BBB2.Content = "X"
                CCC2.Foreground = System.Windows.Media.Brushes.DarkGray
                CCC2.Content = "X"
                DDD2.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD2.Content = "X"
                EEE2.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE2.Content = "X"
                FFF2.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF2.Content = "X"
                GGG2.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG2.Content = "X"
                HHH2.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH2.Content = "X"
                III2.Foreground = System.Windows.Media.Brushes.DarkGray
                III2.Content = "X"
            Case "3"
                BBB3.Foreground = System.Windows.Media.Brushes.Azure
                BBB3.Content = "X"
                CCC3.Foreground = System.Windows.Media.Brushes.DarkGray
                CCC3.Content = "X"
                DDD3.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD3.Content = "X"
                EEE3.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE3.Content = "X"
                FFF3.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF3.Content = "X"
                GGG3.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG3.Content = "X"
                HHH3.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH3.Content = "X"
                III3.Foreground = System.Windows.Media.Brushes.DarkGray
                III3.Content = "X"
            ' Worked example with lblHitB = "4" and lblHitC = "4": this case sets BBB4 to III4 to
            ' X, then block C overwrites CCC4 to III4 with O. BBB4 is left as the only cell where
            ' this X survives.
            Case "4"
                BBB4.Foreground = System.Windows.Media.Brushes.Azure
                BBB4.Content = "X"
                CCC4.Foreground = System.Windows.Media.Brushes.DarkGray
                CCC4.Content = "X"
                DDD4.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD4.Content = "X"
                EEE4.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE4.Content = "X"
                FFF4.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF4.Content = "X"
                GGG4.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG4.Content = "X"
                HHH4.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH4.Content = "X"
                III4.Foreground = System.Windows.Media.Brushes.DarkGray
                III4.Content = "X"
            Case "5"
                BBB5.Foreground = System.Windows.Media.Brushes.Azure
                BBB5.Content = "X"
                CCC5.Foreground = System.Windows.Media.Brushes.DarkGray
                CCC5.Content = "X"
                DDD5.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD5.Content = "X"
                EEE5.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE5.Content = "X"
                FFF5.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF5.Content = "X"
                GGG5.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG5.Content = "X"
                HHH5.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH5.Content = "X"
                III5.Foreground = System.Windows.Media.Brushes.DarkGray
                III5.Content = "X"
            ' Each match here adds one Azure and seven DarkGray assignments, and all eight Content
            ' assignments set "X".
            Case "6"
                BBB6.Foreground = System.Windows.Media.Brushes.Azure
                BBB6.Content = "X"
                CCC6.Foreground = System.Windows.Media.Brushes.DarkGray
                CCC6.Content = "X"
                DDD6.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD6.Content = "X"
                EEE6.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE6.Content = "X"
                FFF6.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF6.Content = "X"
                GGG6.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG6.Content = "X"
                HHH6.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH6.Content = "X"
                III6.Foreground = System.Windows.Media.Brushes.DarkGray
                III6.Content = "X"
            Case "7"
                BBB7.Foreground = System.Windows.Media.Brushes.Azure
                BBB7.Content = "X"
                CCC7.Foreground = System.Windows.Media.Brushes.DarkGray
                CCC7.Content = "X"
                DDD7.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD7.Content = "X"
                EEE7.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE7.Content = "X"
                FFF7.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF7.Content = "X"
                GGG7.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG7.Content = "X"
                HHH7.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH7.Content = "X"
                III7.Foreground = System.Windows.Media.Brushes.DarkGray
                III7.Content = "X"
            Case "8"
                BBB8.Foreground = System.Windows.Media.Brushes.Azure
                BBB8.Content = "X"
                CCC8.Foreground = System.Windows.Media.Brushes.DarkGray
                CCC8.Content = "X"
                DDD8.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD8.Content = "X"
                EEE8.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE8.Content = "X"
                FFF8.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF8.Content = "X"
                GGG8.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG8.Content = "X"
                HHH8.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH8.Content = "X"
                III8.Foreground = System.Windows.Media.Brushes.DarkGray
                III8.Content = "X"
            ' This case never touches AAA9. With lblHitA = "9", AAA9 keeps its Azure O even though
            ' BBB9 onward now show X.
            Case "9"
                BBB9.Foreground = System.Windows.Media.Brushes.Azure
                BBB9.Content = "X"
                CCC9.Foreground = System.Windows.Media.Brushes.DarkGray
                CCC9.Content = "X"
                DDD9.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD9.Content = "X"
                EEE9.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE9.Content = "X"
                FFF9.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF9.Content = "X"
                GGG9.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG9.Content = "X"
                HHH9.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH9.Content = "X"
                III9.Foreground = System.Windows.Media.Brushes.DarkGray
                III9.Content = "X"
        End Select

        ' lblHitC is drawn as O and starts at CCC. AAA and BBB are never written here, so those
        ' cells never show this move.
        Select Case lblHitC.Content
            ' A match writes seven cells, CCC to III. With lblHitA = "1" and lblHitC = "1", both
            ' O, and lblHitB naming another cell, the symbol at cell 1 is the same at every prefix
            ' and only the colour shows the overlap: AAA1 Azure, BBB1 grey, CCC1 Azure, DDD1 to
            ' III1 grey.
            Case "1"
                CCC1.Foreground = System.Windows.Media.Brushes.Azure
                CCC1.Content = "O"
                DDD1.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD1.Content = "O"
                EEE1.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE1.Content = "O"
                FFF1.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF1.Content = "O"
                GGG1.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG1.Content = "O"
                HHH1.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH1.Content = "O"
                III1.Foreground = System.Windows.Media.Brushes.DarkGray
                III1.Content = "O"
            Case "2"
                CCC2.Foreground = System.Windows.Media.Brushes.Azure
                CCC2.Content = "O"
                DDD2.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD2.Content = "O"
                EEE2.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE2.Content = "O"
                FFF2.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF2.Content = "O"
                GGG2.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG2.Content = "O"
                HHH2.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH2.Content = "O"
                III2.Foreground = System.Windows.Media.Brushes.DarkGray
                III2.Content = "O"
            Case "3"
                CCC3.Foreground = System.Windows.Media.Brushes.Azure
                CCC3.Content = "O"
                DDD3.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD3.Content = "O"
                EEE3.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE3.Content = "O"
                FFF3.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF3.Content = "O"
                GGG3.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG3.Content = "O"
                HHH3.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH3.Content = "O"
                III3.Foreground = System.Windows.Media.Brushes.DarkGray
                III3.Content = "O"
            Case "4"
                CCC4.Foreground = System.Windows.Media.Brushes.Azure
                CCC4.Content = "O"
                DDD4.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD4.Content = "O"
                EEE4.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE4.Content = "O"
                FFF4.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF4.Content = "O"
                GGG4.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG4.Content = "O"
                HHH4.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH4.Content = "O"
                III4.Foreground = System.Windows.Media.Brushes.DarkGray
                III4.Content = "O"
            Case "5"
                CCC5.Foreground = System.Windows.Media.Brushes.Azure
                CCC5.Content = "O"
                DDD5.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD5.Content = "O"
                EEE5.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE5.Content = "O"
                FFF5.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF5.Content = "O"
                GGG5.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG5.Content = "O"
                HHH5.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH5.Content = "O"
                III5.Foreground = System.Windows.Media.Brushes.DarkGray
                III5.Content = "O"
            Case "6"
                CCC6.Foreground = System.Windows.Media.Brushes.Azure
                CCC6.Content = "O"
                DDD6.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD6.Content = "O"
                EEE6.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE6.Content = "O"
                FFF6.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF6.Content = "O"
                GGG6.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG6.Content = "O"
                HHH6.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH6.Content = "O"
                III6.Foreground = System.Windows.Media.Brushes.DarkGray
                III6.Content = "O"
            Case "7"
                CCC7.Foreground = System.Windows.Media.Brushes.Azure
                CCC7.Content = "O"
                DDD7.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD7.Content = "O"
                EEE7.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE7.Content = "O"
                FFF7.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF7.Content = "O"
                GGG7.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG7.Content = "O"
                HHH7.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH7.Content = "O"
                III7.Foreground = System.Windows.Media.Brushes.DarkGray
                III7.Content = "O"
            Case "8"
                CCC8.Foreground = System.Windows.Media.Brushes.Azure
                CCC8.Content = "O"
                DDD8.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD8.Content = "O"
                EEE8.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE8.Content = "O"
                FFF8.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF8.Content = "O"
                GGG8.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG8.Content = "O"
                HHH8.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH8.Content = "O"
                III8.Foreground = System.Windows.Media.Brushes.DarkGray
                III8.Content = "O"
            ' Worked example with lblHitA = "5", lblHitB = "1" and lblHitC = "9": CCC5 is a grey
            ' O, CCC1 a grey X and CCC9 an Azure O. CCC shows three marks with only this newest
            ' one bright.
            Case "9"
                CCC9.Foreground = System.Windows.Media.Brushes.Azure
                CCC9.Content = "O"
                DDD9.Foreground = System.Windows.Media.Brushes.DarkGray
                DDD9.Content = "O"
                EEE9.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE9.Content = "O"
                FFF9.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF9.Content = "O"
                GGG9.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG9.Content = "O"
                HHH9.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH9.Content = "O"
                III9.Foreground = System.Windows.Media.Brushes.DarkGray
                III9.Content = "O"
        End Select


        ' lblHitD is drawn as X and starts at DDD. AAA to CCC are left as they are.
        Select Case lblHitD.Content
            ' A match writes six cells, DDD to III. Worked example with lblHitC = "1" and lblHitD
            ' = "1": CCC1 keeps its Azure O from block C, DDD1 turns to Azure X, and EEE1 to III1
            ' become grey X.
            Case "1"
                DDD1.Foreground = System.Windows.Media.Brushes.Azure
                DDD1.Content = "X"
                EEE1.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE1.Content = "X"
                FFF1.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF1.Content = "X"
                GGG1.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG1.Content = "X"
                HHH1.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH1.Content = "X"
                III1.Foreground = System.Windows.Media.Brushes.DarkGray
                III1.Content = "X"
            Case "2"
                DDD2.Foreground = System.Windows.Media.Brushes.Azure
                DDD2.Content = "X"
                EEE2.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE2.Content = "X"
                FFF2.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF2.Content = "X"
                GGG2.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG2.Content = "X"
                HHH2.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH2.Content = "X"
                III2.Foreground = System.Windows.Media.Brushes.DarkGray
                III2.Content = "X"
            Case "3"
                DDD3.Foreground = System.Windows.Media.Brushes.Azure
                DDD3.Content = "X"
                EEE3.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE3.Content = "X"
                FFF3.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF3.Content = "X"
                GGG3.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG3.Content = "X"
                HHH3.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH3.Content = "X"
                III3.Foreground = System.Windows.Media.Brushes.DarkGray
                III3.Content = "X"
            Case "4"
                DDD4.Foreground = System.Windows.Media.Brushes.Azure
                DDD4.Content = "X"
                EEE4.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE4.Content = "X"
                FFF4.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF4.Content = "X"
                GGG4.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG4.Content = "X"
                HHH4.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH4.Content = "X"
                III4.Foreground = System.Windows.Media.Brushes.DarkGray
                III4.Content = "X"
            ' DDD cells are written by blocks A to D in one call. When four different cells are
            ' named, DDD shows three grey marks and this bright X.
            Case "5"
                DDD5.Foreground = System.Windows.Media.Brushes.Azure
                DDD5.Content = "X"
                EEE5.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE5.Content = "X"
                FFF5.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF5.Content = "X"
                GGG5.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG5.Content = "X"
                HHH5.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH5.Content = "X"
                III5.Foreground = System.Windows.Media.Brushes.DarkGray
                III5.Content = "X"
            Case "6"
                DDD6.Foreground = System.Windows.Media.Brushes.Azure
                DDD6.Content = "X"
                EEE6.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE6.Content = "X"
                FFF6.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF6.Content = "X"
                GGG6.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG6.Content = "X"
                HHH6.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH6.Content = "X"
                III6.Foreground = System.Windows.Media.Brushes.DarkGray
                III6.Content = "X"
            Case "7"
                DDD7.Foreground = System.Windows.Media.Brushes.Azure
                DDD7.Content = "X"
                EEE7.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE7.Content = "X"
                FFF7.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF7.Content = "X"
                GGG7.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG7.Content = "X"
                HHH7.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH7.Content = "X"
                III7.Foreground = System.Windows.Media.Brushes.DarkGray
                III7.Content = "X"
            Case "8"
                DDD8.Foreground = System.Windows.Media.Brushes.Azure
                DDD8.Content = "X"
                EEE8.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE8.Content = "X"
                FFF8.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF8.Content = "X"
                GGG8.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG8.Content = "X"
                HHH8.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH8.Content = "X"
                III8.Foreground = System.Windows.Media.Brushes.DarkGray
                III8.Content = "X"
            ' Only this block writes Azure at DDD. If lblHitD is empty, DDD cells still show
            ' lblHitA to lblHitC's marks in grey, and no DDD cell is made bright by this call.
            Case "9"
                DDD9.Foreground = System.Windows.Media.Brushes.Azure
                DDD9.Content = "X"
                EEE9.Foreground = System.Windows.Media.Brushes.DarkGray
                EEE9.Content = "X"
                FFF9.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF9.Content = "X"
                GGG9.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG9.Content = "X"
                HHH9.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH9.Content = "X"
                III9.Foreground = System.Windows.Media.Brushes.DarkGray
                III9.Content = "X"
        End Select

        ' lblHitE is drawn as O and starts at EEE, writing five prefixes per match.
        Select Case lblHitE.Content
            ' Worked example with lblHitB = "1" and lblHitE = "1", when lblHitC and lblHitD name
            ' other cells: BBB1 is an Azure X, CCC1 and DDD1 are grey X, EEE1 becomes an Azure O,
            ' and FFF1 to III1 become grey O. Cell 1 shows X through DDD and O from EEE on.
            Case "1"
                EEE1.Foreground = System.Windows.Media.Brushes.Azure
                EEE1.Content = "O"
                FFF1.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF1.Content = "O"
                GGG1.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG1.Content = "O"
                HHH1.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH1.Content = "O"
                III1.Foreground = System.Windows.Media.Brushes.DarkGray
                III1.Content = "O"
            Case "2"
                EEE2.Foreground = System.Windows.Media.Brushes.Azure
                EEE2.Content = "O"
                FFF2.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF2.Content = "O"
                GGG2.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG2.Content = "O"
                HHH2.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH2.Content = "O"
                III2.Foreground = System.Windows.Media.Brushes.DarkGray
                III2.Content = "O"
            Case "3"
                EEE3.Foreground = System.Windows.Media.Brushes.Azure
                EEE3.Content = "O"
                FFF3.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF3.Content = "O"
                GGG3.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG3.Content = "O"
                HHH3.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH3.Content = "O"
                III3.Foreground = System.Windows.Media.Brushes.DarkGray
                III3.Content = "O"
            Case "4"
                EEE4.Foreground = System.Windows.Media.Brushes.Azure
                EEE4.Content = "O"
                FFF4.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF4.Content = "O"
                GGG4.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG4.Content = "O"
                HHH4.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH4.Content = "O"
                III4.Foreground = System.Windows.Media.Brushes.DarkGray
                III4.Content = "O"
            ' EEE is written by blocks A to E. When five different cells are named, EEE shows four
            ' grey marks and this Azure O, and its other four cells are not written by this call.
            Case "5"
                EEE5.Foreground = System.Windows.Media.Brushes.Azure
                EEE5.Content = "O"
                FFF5.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF5.Content = "O"
                GGG5.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG5.Content = "O"
                HHH5.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH5.Content = "O"
                III5.Foreground = System.Windows.Media.Brushes.DarkGray
                III5.Content = "O"
            Case "6"
                EEE6.Foreground = System.Windows.Media.Brushes.Azure
                EEE6.Content = "O"
                FFF6.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF6.Content = "O"
                GGG6.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG6.Content = "O"
                HHH6.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH6.Content = "O"
                III6.Foreground = System.Windows.Media.Brushes.DarkGray
                III6.Content = "O"
            Case "7"
                EEE7.Foreground = System.Windows.Media.Brushes.Azure
                EEE7.Content = "O"
                FFF7.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF7.Content = "O"
                GGG7.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG7.Content = "O"
                HHH7.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH7.Content = "O"
                III7.Foreground = System.Windows.Media.Brushes.DarkGray
                III7.Content = "O"
            Case "8"
                EEE8.Foreground = System.Windows.Media.Brushes.Azure
                EEE8.Content = "O"
                FFF8.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF8.Content = "O"
                GGG8.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG8.Content = "O"
                HHH8.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH8.Content = "O"
                III8.Foreground = System.Windows.Media.Brushes.DarkGray
                III8.Content = "O"
            Case "9"
                EEE9.Foreground = System.Windows.Media.Brushes.Azure
                EEE9.Content = "O"
                FFF9.Foreground = System.Windows.Media.Brushes.DarkGray
                FFF9.Content = "O"
                GGG9.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG9.Content = "O"
                HHH9.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH9.Content = "O"
                III9.Foreground = System.Windows.Media.Brushes.DarkGray
                III9.Content = "O"
        End Select

        ' lblHitF is drawn as X and starts at FFF, writing four prefixes per match.
        Select Case lblHitF.Content
            ' Worked example with lblHitE = "1" and lblHitF = "1": EEE1 stays an Azure O, FFF1
            ' turns to Azure X, and GGG1 to III1 become grey X. Each shared cell shows a label's
            ' mark only from that label's start prefix up to the next label naming the same cell.
            Case "1"
                FFF1.Foreground = System.Windows.Media.Brushes.Azure
                FFF1.Content = "X"
                GGG1.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG1.Content = "X"
                HHH1.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH1.Content = "X"
                III1.Foreground = System.Windows.Media.Brushes.DarkGray
                III1.Content = "X"
            Case "2"
                FFF2.Foreground = System.Windows.Media.Brushes.Azure
                FFF2.Content = "X"
                GGG2.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG2.Content = "X"
                HHH2.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH2.Content = "X"
                III2.Foreground = System.Windows.Media.Brushes.DarkGray
                III2.Content = "X"
            Case "3"
                FFF3.Foreground = System.Windows.Media.Brushes.Azure
                FFF3.Content = "X"
                GGG3.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG3.Content = "X"
                HHH3.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH3.Content = "X"
                III3.Foreground = System.Windows.Media.Brushes.DarkGray
                III3.Content = "X"
            Case "4"
                FFF4.Foreground = System.Windows.Media.Brushes.Azure
                FFF4.Content = "X"
                GGG4.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG4.Content = "X"
                HHH4.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH4.Content = "X"
                III4.Foreground = System.Windows.Media.Brushes.DarkGray
                III4.Content = "X"
            Case "5"
                FFF5.Foreground = System.Windows.Media.Brushes.Azure
                FFF5.Content = "X"
                GGG5.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG5.Content = "X"
                HHH5.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH5.Content = "X"
                III5.Foreground = System.Windows.Media.Brushes.DarkGray
                III5.Content = "X"
            Case "6"
                FFF6.Foreground = System.Windows.Media.Brushes.Azure
                FFF6.Content = "X"
                GGG6.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG6.Content = "X"
                HHH6.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH6.Content = "X"
                III6.Foreground = System.Windows.Media.Brushes.DarkGray
                III6.Content = "X"
            Case "7"
                FFF7.Foreground = System.Windows.Media.Brushes.Azure
                FFF7.Content = "X"
                GGG7.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG7.Content = "X"
                HHH7.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH7.Content = "X"
                III7.Foreground = System.Windows.Media.Brushes.DarkGray
                III7.Content = "X"
            Case "8"
                FFF8.Foreground = System.Windows.Media.Brushes.Azure
                FFF8.Content = "X"
                GGG8.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG8.Content = "X"
                HHH8.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH8.Content = "X"
                III8.Foreground = System.Windows.Media.Brushes.DarkGray
                III8.Content = "X"
            ' FFF is written only by blocks A to F. When six different cells are named, FFF shows
            ' five grey marks and this Azure X.
            Case "9"
                FFF9.Foreground = System.Windows.Media.Brushes.Azure
                FFF9.Content = "X"
                GGG9.Foreground = System.Windows.Media.Brushes.DarkGray
                GGG9.Content = "X"
                HHH9.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH9.Content = "X"
                III9.Foreground = System.Windows.Media.Brushes.DarkGray
                III9.Content = "X"
        End Select


        ' lblHitG is drawn as O and writes only GGG, HHH and III.
        Select Case lblHitG.Content
            ' Worked example with lblHitA = "1" and lblHitG = "1", and no other label naming 1:
            ' AAA1 is an Azure O, BBB1 to FFF1 are grey O, GGG1 is an Azure O, and HHH1 and III1
            ' are grey O.
            Case "1"
                GGG1.Foreground = System.Windows.Media.Brushes.Azure
                GGG1.Content = "O"
                HHH1.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH1.Content = "O"
                III1.Foreground = System.Windows.Media.Brushes.DarkGray
                III1.Content = "O"
            Case "2"
                GGG2.Foreground = System.Windows.Media.Brushes.Azure
                GGG2.Content = "O"
                HHH2.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH2.Content = "O"
                III2.Foreground = System.Windows.Media.Brushes.DarkGray
                III2.Content = "O"
            Case "3"
                GGG3.Foreground = System.Windows.Media.Brushes.Azure
                GGG3.Content = "O"
                HHH3.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH3.Content = "O"
                III3.Foreground = System.Windows.Media.Brushes.DarkGray
                III3.Content = "O"
            Case "4"
                GGG4.Foreground = System.Windows.Media.Brushes.Azure
                GGG4.Content = "O"
                HHH4.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH4.Content = "O"
                III4.Foreground = System.Windows.Media.Brushes.DarkGray
                III4.Content = "O"
            Case "5"
                GGG5.Foreground = System.Windows.Media.Brushes.Azure
                GGG5.Content = "O"
                HHH5.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH5.Content = "O"
                III5.Foreground = System.Windows.Media.Brushes.DarkGray
                III5.Content = "O"
            Case "6"
                GGG6.Foreground = System.Windows.Media.Brushes.Azure
                GGG6.Content = "O"
                HHH6.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH6.Content = "O"
                III6.Foreground = System.Windows.Media.Brushes.DarkGray
                III6.Content = "O"
            Case "7"
                GGG7.Foreground = System.Windows.Media.Brushes.Azure
                GGG7.Content = "O"
                HHH7.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH7.Content = "O"
                III7.Foreground = System.Windows.Media.Brushes.DarkGray
                III7.Content = "O"
            Case "8"
                GGG8.Foreground = System.Windows.Media.Brushes.Azure
                GGG8.Content = "O"
                HHH8.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH8.Content = "O"
                III8.Foreground = System.Windows.Media.Brushes.DarkGray
                III8.Content = "O"
            ' GGG can hold seven marks from one call. When lblHitA to lblHitG all name different
            ' cells, two of its nine cells stay unwritten.
            Case "9"
                GGG9.Foreground = System.Windows.Media.Brushes.Azure
                GGG9.Content = "O"
                HHH9.Foreground = System.Windows.Media.Brushes.DarkGray
                HHH9.Content = "O"
                III9.Foreground = System.Windows.Media.Brushes.DarkGray
                III9.Content = "O"
        End Select

        ' lblHitH is drawn as X and writes only HHH and III, so a match changes exactly two cells.
        Select Case lblHitH.Content
            ' Worked example with lblHitG = "1" and lblHitH = "1": GGG1 stays an Azure O, HHH1
            ' becomes an Azure X, and III1 becomes a grey X.
            Case "1"
                HHH1.Foreground = System.Windows.Media.Brushes.Azure
                HHH1.Content = "X"
                III1.Foreground = System.Windows.Media.Brushes.DarkGray
                III1.Content = "X"
            Case "2"
                HHH2.Foreground = System.Windows.Media.Brushes.Azure
                HHH2.Content = "X"
                III2.Foreground = System.Windows.Media.Brushes.DarkGray
                III2.Content = "X"
            Case "3"
                HHH3.Foreground = System.Windows.Media.Brushes.Azure
                HHH3.Content = "X"
                III3.Foreground = System.Windows.Media.Brushes.DarkGray
                III3.Content = "X"
            Case "4"
                HHH4.Foreground = System.Windows.Media.Brushes.Azure
                HHH4.Content = "X"
                III4.Foreground = System.Windows.Media.Brushes.DarkGray
                III4.Content = "X"
            Case "5"
                HHH5.Foreground = System.Windows.Media.Brushes.Azure
                HHH5.Content = "X"
                III5.Foreground = System.Windows.Media.Brushes.DarkGray
                III5.Content = "X"
            Case "6"
                HHH6.Foreground = System.Windows.Media.Brushes.Azure
                HHH6.Content = "X"
                III6.Foreground = System.Windows.Media.Brushes.DarkGray
                III6.Content = "X"
            Case "7"
                HHH7.Foreground = System.Windows.Media.Brushes.Azure
                HHH7.Content = "X"
                III7.Foreground = System.Windows.Media.Brushes.DarkGray
                III7.Content = "X"
            Case "8"
                HHH8.Foreground = System.Windows.Media.Brushes.Azure
                HHH8.Content = "X"
                III8.Foreground = System.Windows.Media.Brushes.DarkGray
                III8.Content = "X"
            ' When eight different cells are named, HHH shows seven grey marks and this Azure X,
            ' and only one HHH cell stays unwritten by this call.
            Case "9"
                HHH9.Foreground = System.Windows.Media.Brushes.Azure
                HHH9.Content = "X"
                III9.Foreground = System.Windows.Media.Brushes.DarkGray
                III9.Content = "X"
        End Select


        ' lblHitI is drawn as O and writes only to III, always in Azure. When the other eight
        ' labels name different cells, the III cells show all nine marks with only this one
        ' bright.
        Select Case lblHitI.Content
            ' This block runs last and writes only III, so its Azure mark wins any clash at III.
            ' Worked example with lblHitH = "1" and lblHitI = "1": HHH1 keeps its Azure X, and
            ' III1 changes from grey X to Azure O.
            Case "1"
                III1.Foreground = System.Windows.Media.Brushes.Azure
                III1.Content = "O"
            Case "2"
                III2.Foreground = System.Windows.Media.Brushes.Azure
                III2.Content = "O"
            Case "3"
                III3.Foreground = System.Windows.Media.Brushes.Azure
                III3.Content = "O"
            Case "4"
                III4.Foreground = System.Windows.Media.Brushes.Azure
                III4.Content = "O"
            Case "5"
                III5.Foreground = System.Windows.Media.Brushes.Azure
                III5.Content = "O"
            Case "6"
                III6.Foreground = System.Windows.Media.Brushes.Azure
                III6.Content = "O"
            Case "7"
                III7.Foreground = System.Windows.Media.Brushes.Azure
                III7.Content = "O"
            Case "8"
                III8.Foreground = System.Windows.Media.Brushes.Azure
                III8.Content = "O"
            ' When all nine labels name different cells, every III cell is written: eight grey and
            ' this one Azure. If two labels share a cell, one III cell is left unwritten by this
            ' call, and III shows the later label's mark at the shared cell.
            Case "9"
                III9.Foreground = System.Windows.Media.Brushes.Azure
                III9.Content = "O"
        End Select

        ' This repeats the clean-up from the top and then turns hyphens into underscores. Worked
        ' example: "10:05:30 AM" becomes "10:05:30AM", then "10-05-30AM", then "10_05_30AM". On
        ' later calls no spaces, colons or hyphens remain, so every replacement here and at the
        ' top leaves the string unchanged.
        TimeString = TimeString.Replace(" ", "")
        TimeString = TimeString.Replace(":", "-")
        datestring = datestring.Replace("-", "-")
        ' Hyphens become underscores only here. While the grids are drawn TimeString holds the
        ' hyphens put in at the top, and after return it holds underscores; nothing in between
        ' reads it. datestring gets no such step and keeps its hyphens.
        TimeString = TimeString.Replace("-", "_")



    End Sub



End Class
