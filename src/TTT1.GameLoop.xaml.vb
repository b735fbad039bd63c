Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Partial Public Class TTT1
    Inherits Page

    ''' <summary>
    ''' GameLoop refreshes the status labels, reveals the boards for the current turn, and replays
    ''' every recorded touch onto the cell grid. It only ever overwrites and never clears a cell. A
    ''' mark left from an earlier pass stays until a later hit with the same digit writes over it.
    ''' </summary>
    Private Sub GameLoop()

        ' The "/" separators in datestring become "-" before the value is joined with "@" and
        ' mytimestring, so "a/b/c" is shown as "a-b-c".
        datestring = datestring.Replace("/", "-")
        ' TimeString is written back with every space dropped and then every colon turned into a
        ' dash, so "a:b c" becomes "a-bc". Running both steps again on that result changes
        ' nothing, so repeated passes leave it as it is.
        TimeString = TimeString.Replace(" ", "")
        ' Neither replacement adds a character that the other one removes, so these two lines give
        ' the same result in either order.
        TimeString = TimeString.Replace(":", "-")

        ' The date part is the datestring cleaned above. The time part is mytimestring, which the
        ' TimeString lines do not touch. If mytimestring is Nothing, string concatenation treats
        ' it as empty and the label ends with "@".
        lblDateTimeString.Content = datestring + "@" + mytimestring

        ' QueCurrentTrial is overwritten with trial on each pass, so it matches trial only as of
        ' the latest GameLoop call.
        QueCurrentTrial = trial


        ' lbltrials1.Content is read once here. lbltrialsetting keeps this value until the next
        ' pass, even if lbltrials1 changes in between.
        lbltrialsetting.Content = lbltrials1.Content

        ' The spin box value is turned into text at this moment only, so lblITI lags any later
        ' edit of NUDITI until GameLoop runs again.
        lblITI.Content = NUDITI.Value.ToString

        ' This is the elapsed time in milliseconds at the moment the pass runs. The label changes
        ' only on the next pass, not continuously.
        lblITIcounter.Content = ITIWatch.ElapsedMilliseconds

        ' lblSubject takes subject.Text as it is now, empty text included. Nothing here checks
        ' that a subject was entered.
        lblSubject.Content = subject.Text

        ' lbltrialnum and QueCurrentTrial read trial in the same pass, so after GameLoop returns
        ' they show the same number.
        lbltrialnum.Content = trial

        ' lblturn and lblHitCount both show the same turn value.
        lblturn.Content = turn
        lblHitCount.Content = turn
        ' The lblHit labels list the sources in the same order the grid rows are written below:
        ' first hit, PHSet, second hit, AlgoResp2, third, fourth, seventh, eighth and ninth. When
        ' a source is added or moved, keep both orders in step.
        lblHit1.Content = lblFirstHit.Content
        ' Going by ellipse_hit, lblHitN ends up holding the Nth mark placed on the board, with the
        ' subject's touches and the computer's replies alternating. The names drift from that
        ' count: lblThirdHit is the fifth mark and lblFourthHit the sixth, which is why they feed
        ' lblHit5 and lblHit6.
        lblHit2.Content = PHSet.Content
        lblHit3.Content = lblSecondHit.Content
        lblHit4.Content = AlgoResp2.Content
        lblHit5.Content = lblThirdHit.Content
        ' ellipse_hit fills lblFourthHit from nextcell only after awaiting Delay, so a pass that
        ' runs during that wait copies whatever the label held before.
        lblHit6.Content = lblFourthHit.Content
        ' lblSeventhHit is the subject's touch made when six cells are marked, so the jump from
        ' Fourth to Seventh in the names skips no mark.
        lblHit7.Content = lblSeventhHit.Content
        ' lblEighthHit is the computer's answer to that touch. It is again taken from nextcell
        ' after the wait, and only if gameover reported no result.
        lblHit8.Content = lblEighthHit.Content
        ' lblNInthHit is written when eight cells are marked, so it is the subject's touch on the
        ' one cell left.
        lblHit9.Content = lblNInthHit.Content
        ' Response latency is also a millisecond snapshot taken at this point in the pass. It is
        ' read after the labels above are set and before the grid is redrawn.
        lblRespLat.Content = triallength.ElapsedMilliseconds

        ' Boards are revealed cumulatively. Each turn shows only its own new boards and never
        ' hides earlier ones. Seeing Boards 1 through 5 at turn 3 therefore depends on passes at
        ' turns 1 and 2 having run first. Turns above 7, and negative turns, match no case and
        ' leave visibility unchanged.
        Select Case turn

            ' ellipse_hit sets turn to 1 after the first exchange and 2 after the second. It sets
            ' 3 and 4 around the fifth and sixth marks, 5 and 6 around the seventh and eighth, and
            ' 7 with the ninth.
            Case 0

                ' Hidden, unlike Collapsed, keeps each board's layout space, so the page does not
                ' reflow when the boards reappear. Only board visibility is reset here; the cell
                ' marks from the previous pass are left in place.
                Board1.Visibility = Visibility.Hidden
                Board2.Visibility = Visibility.Hidden
                Board3.Visibility = Visibility.Hidden
                Board4.Visibility = Visibility.Hidden
                Board5.Visibility = Visibility.Hidden
                Board6.Visibility = Visibility.Hidden
                Board7.Visibility = Visibility.Hidden
                Board8.Visibility = Visibility.Hidden
                Board9.Visibility = Visibility.Hidden

            ' Turn 1 covers two marks, because ellipse_hit places the subject's first cell and the
            ' computer's PHSet cell in one call before setting turn. That is why Boards 1 and 2
            ' appear together.
            Case 1

                ' addfirstx runs once per pass, and only on turns 1, 2 and 3. It is called before
                ' that turn's boards become visible.
                addfirstx()
                ' Board N goes with mark N. Board1 goes with lblFirstHit and Board2 with PHSet,
                ' the same sources whose Azure marks land in rows AA and BB below.
                Board1.Visibility = Visibility.Visible
                Board2.Visibility = Visibility.Visible


            ' Turn 2 again covers two marks placed in one call, the second touch and the AlgoResp2
            ' reply, so Boards 3 and 4 appear together.
            Case 2

                addfirstx()
                Board3.Visibility = Visibility.Visible
                Board4.Visibility = Visibility.Visible

            ' From here on, ellipse_hit sets turn once before awaiting Delay and once after the
            ' computer replies. A pass during the wait therefore shows Board5 alone, and the
            ' reply's Board6 waits for turn 4.
            Case 3

                addfirstx()
                ' Board5 goes with lblThirdHit, which is the fifth mark.
                Board5.Visibility = Visibility.Visible

            Case 4

                ' From turn 4 on, each turn reveals a single board and makes no addfirstx call.
                Board6.Visibility = Visibility.Visible

            ' Turn 5 is set as soon as the subject's seventh-mark touch lands, before the wait for
            ' the computer's reply. Board7 can therefore show while Board8 is still hidden.
            Case 5

                Board7.Visibility = Visibility.Visible

            ' Turn 6 is reached only if gameover found no result after the seventh mark. A trial
            ' that ends there stays at turn 5 and never shows Board8 or Board9.
            Case 6

                Board8.Visibility = Visibility.Visible

            ' ellipse_hit sets turn 7 on the ninth touch and then calls gameover, so Board9 is the
            ' last board revealed in a trial.
            Case 7

                Board9.Visibility = Visibility.Visible

        End Select

        ' The nine Select blocks below must stay in this order. Each block writes its mark in
        ' Azure into its own row (AA, BB, CCC, DDD, EEE, GGG, HHH, III, JJJ) and copies the same
        ' mark in DarkGray into every later row, so each later row also shows all earlier touches.
        ' A later block overwrites the same cell from its own row onward. For example, lblFirstHit
        ' "5" followed by PHSet "5" leaves AA5 as an Azure O, BB5 as an Azure X, and CCC5 through
        ' JJJ5 as DarkGray X.
        Select Case lblFirstHit.Content
            ' Only content equal to one of the texts "1" to "9" matches a case. The digit picks
            ' the cell column, which is the numeric suffix in each row's names. Empty content,
            ' Nothing or any other text falls through, and the grid stays as it was for this hit.
            Case "1"
                ' A running trace follows through the blocks below. With lblFirstHit "1", AA1
                ' becomes an Azure O, and BB1 to JJJ1, eight labels, become DarkGray O. Cells 2 to
                ' 9 of every row keep what they showed before this pass.
                AA1.Content = "O"
                ' Here Foreground follows Content, the reverse of the other labels. The order
                ' makes no visible difference, because GameLoop finishes on the UI thread before
                ' WPF draws the next frame.
                AA1.Foreground = Brushes.Azure
                ' Brushes.Azure and Brushes.DarkGray are frozen shared brushes, so the same
                ' instance can go to every label and no label can change it for the others.
                BB1.Foreground = Brushes.DarkGray
                BB1.Content = "O"
                CCC1.Foreground = Brushes.DarkGray
                CCC1.Content = "O"
                DDD1.Foreground = Brushes.DarkGray
                DDD1.Content = "O"
                EEE1.Foreground = Brushes.DarkGray
                EEE1.Content = "O"
                GGG1.Foreground = Brushes.DarkGray
                GGG1.Content = "O"
                HHH1.Foreground = Brushes.DarkGray
                HHH1.Content = "O"
                III1.Foreground = Brushes.DarkGray
                III1.Content = "O"
                JJJ1.Foreground = Brushes.DarkGray
                JJJ1.Content = "O"

            ' Digit 2 is the cell that setstim puts at row 0, column 2 and tags with 2.
            ' ellipse_hit stores that tag as the hit, so the digit here names the same cell the
            ' subject touched.
            Case "2"
                AA2.Content = "O"
                AA2.Foreground = Brushes.Azure
                BB2.Foreground = Brushes.DarkGray
                BB2.Content = "O"
                CCC2.Foreground = Brushes.DarkGray
                CCC2.Content = "O"
                DDD2.Foreground = Brushes.DarkGray
                DDD2.Content = "O"
                EEE2.Foreground = Brushes.DarkGray
                EEE2.Content = "O"
                GGG2.Foreground = Brushes.DarkGray
                GGG2.Content = "O"
                HHH2.Foreground = Brushes.DarkGray
                HHH2.Content = "O"
                III2.Foreground = Brushes.DarkGray
                III2.Content = "O"
                JJJ2.Foreground = Brushes.DarkGray
                JJJ2.Content = "O"

            Case "3"
                ' Row AA is written by this block alone. If lblFirstHit changes between passes
                ' with no reset of the grid, the earlier O stays in AA next to the new one.
                AA3.Content = "O"
                AA3.Foreground = Brushes.Azure
                BB3.Foreground = Brushes.DarkGray
                BB3.Content = "O"
                CCC3.Foreground = Brushes.DarkGray
                CCC3.Content = "O"
                DDD3.Foreground = Brushes.DarkGray
                DDD3.Content = "O"
                EEE3.Foreground = Brushes.DarkGray
                EEE3.Content = "O"
                GGG3.Foreground = Brushes.DarkGray
                GGG3.Content = "O"
                HHH3.Foreground = Brushes.DarkGray
                HHH3.Content = "O"
                III3.Foreground = Brushes.DarkGray
                III3.Content = "O"
                JJJ3.Foreground = Brushes.DarkGray
                JJJ3.Content = "O"
            ' Digit 4 is the first cell that setstim places in row 1.
            Case "4"
                AA4.Content = "O"
                AA4.Foreground = Brushes.Azure
                BB4.Foreground = Brushes.DarkGray
                BB4.Content = "O"
                CCC4.Foreground = Brushes.DarkGray
                CCC4.Content = "O"
                DDD4.Foreground = Brushes.DarkGray
                DDD4.Content = "O"
                EEE4.Foreground = Brushes.DarkGray
                EEE4.Content = "O"
                GGG4.Foreground = Brushes.DarkGray
                GGG4.Content = "O"
                HHH4.Foreground = Brushes.DarkGray
                HHH4.Content = "O"
                III4.Foreground = Brushes.DarkGray
                III4.Content = "O"
                JJJ4.Foreground = Brushes.DarkGray
                JJJ4.Content = "O"
            ' Digit 5 is setstim's row 1, column 2 cell. It is the one shared by the middle row,
            ' the middle column and both diagonals that appearbrushes checks.
            Case "5"
                AA5.Content = "O"
                AA5.Foreground = Brushes.Azure
                BB5.Foreground = Brushes.DarkGray
                BB5.Content = "O"
                CCC5.Foreground = Brushes.DarkGray
                CCC5.Content = "O"
                DDD5.Foreground = Brushes.DarkGray
                DDD5.Content = "O"
                EEE5.Foreground = Brushes.DarkGray
                EEE5.Content = "O"
                GGG5.Foreground = Brushes.DarkGray
                GGG5.Content = "O"
                HHH5.Foreground = Brushes.DarkGray
                HHH5.Content = "O"
                III5.Foreground = Brushes.DarkGray
                III5.Content = "O"
                JJJ5.Foreground = Brushes.DarkGray
                JJJ5.Content = "O"
            Case "6"
                AA6.Content = "O"
                AA6.Foreground = Brushes.Azure
                BB6.Foreground = Brushes.DarkGray
                BB6.Content = "O"
                CCC6.Foreground = Brushes.DarkGray
                CCC6.Content = "O"
                DDD6.Foreground = Brushes.DarkGray
                DDD6.Content = "O"
                EEE6.Foreground = Brushes.DarkGray
                EEE6.Content = "O"
                GGG6.Foreground = Brushes.DarkGray
                GGG6.Content = "O"
                HHH6.Foreground = Brushes.DarkGray
                HHH6.Content = "O"
                III6.Foreground = Brushes.DarkGray
                III6.Content = "O"
                JJJ6.Foreground = Brushes.DarkGray
                JJJ6.Content = "O"
            ' Digit 7 opens setstim's row 2 and lies on the 3-5-7 diagonal, which appearbrushes
            ' ties to DD1.
            Case "7"
                AA7.Content = "O"
                AA7.Foreground = Brushes.Azure
                BB7.Foreground = Brushes.DarkGray
                BB7.Content = "O"
                CCC7.Foreground = Brushes.DarkGray
                CCC7.Content = "O"
                DDD7.Foreground = Brushes.DarkGray
                DDD7.Content = "O"
                EEE7.Foreground = Brushes.DarkGray
                EEE7.Content = "O"
                GGG7.Foreground = Brushes.DarkGray
                GGG7.Content = "O"
                HHH7.Foreground = Brushes.DarkGray
                HHH7.Content = "O"
                III7.Foreground = Brushes.DarkGray
                III7.Content = "O"
                JJJ7.Foreground = Brushes.DarkGray
                JJJ7.Content = "O"
            Case "8"
                AA8.Content = "O"
                AA8.Foreground = Brushes.Azure
                BB8.Foreground = Brushes.DarkGray
                BB8.Content = "O"
                CCC8.Foreground = Brushes.DarkGray
                CCC8.Content = "O"
                DDD8.Foreground = Brushes.DarkGray
                DDD8.Content = "O"
                EEE8.Foreground = Brushes.DarkGray
                EEE8.Content = "O"
                GGG8.Foreground = Brushes.DarkGray
                GGG8.Content = "O"
                HHH8.Foreground = Brushes.DarkGray
                HHH8.Content = "O"
                III8.Foreground = Brushes.DarkGray
                III8.Content = "O"
                JJJ8.Foreground = Brushes.DarkGray
                JJJ8.Content = "O"
            Case "9"
                AA9.Content = "O"
                AA9.Foreground = Brushes.Azure
                BB9.Foreground = Brushes.DarkGray
                BB9.Content = "O"
                CCC9.Foreground = Brushes.DarkGray
                CCC9.Content = "O"
                DDD9.Foreground = Brushes.DarkGray
                DDD9.Content = "O"
                EEE9.Foreground = Brushes.DarkGray
                EEE9.Content = "O"
                GGG9.Foreground = Brushes.DarkGray
                GGG9.Content = "O"
                HHH9.Foreground = Brushes.DarkGray
                HHH9.Content = "O"
                III9.Foreground = Brushes.DarkGray
                III9.Content = "O"
                JJJ9.Foreground = Brushes.DarkGray
                JJJ9.Content = "O"
        End Select

        ' The computer's moves (PHSet, AlgoResp2, the fourth and eighth hits) write X and the
        ' subject's write O. This block starts at BB, one row after AA, so it never touches the AA
        ' cells set by the first hit.
        Select Case PHSet.Content
            ' PHSet is the computer's first reply, chosen by ellipse_hit from the cells listed as
            ' free after the subject's first touch is marked. When its digit differs from
            ' lblFirstHit, row BB ends with two marks: the DarkGray O carried from AA and this
            ' Azure X.
            Case "1"
                ' BB1 loses the O from the first block only when both sources name cell 1. In that
                ' case BB1 and every later row show X in that cell.
                BB1.Foreground = Brushes.Azure
                BB1.Content = "X"
                CCC1.Foreground = Brushes.DarkGray
                CCC1.Content = "X"
                DDD1.Foreground = Brushes.DarkGray
                DDD1.Content = "X"
                EEE1.Foreground = Brushes.DarkGray
                EEE1.Content = "X"
                GGG1.Foreground = Brushes.DarkGray
                GGG1.Content = "X"
                HHH1.Foreground = Brushes.DarkGray
                HHH1.Content = "X"
                III1.Foreground = Brushes.DarkGray
                III1.Content = "X"
                JJJ1.Foreground = Brushes.DarkGray
                JJJ1.Content = "X"
            Case "2"
                BB2.Foreground = Brushes.Azure
                BB2.Content = "X"
                CCC2.Foreground = Brushes.DarkGray
                CCC2.Content = "X"
                DDD2.Foreground = Brushes.DarkGray
                DDD2.Content = "X"
                EEE2.Foreground = Brushes.DarkGray
                EEE2.Content = "X"
                GGG2.Foreground = Brushes.DarkGray
                GGG2.Content = "X"
                HHH2.Foreground = Brushes.DarkGray
                HHH2.Content = "X"
                III2.Foreground = Brushes.DarkGray
                III2.Content = "X"
                JJJ2.Foreground = Brushes.DarkGray
                JJJ2.Content = "X"
            Case "3"
                BB3.Foreground = Brushes.Azure
                BB3.Content = "X"
                CCC3.Foreground = Brushes.DarkGray
                CCC3.Content = "X"
                DDD3.Foreground = Brushes.DarkGray
                DDD3.Content = "X"
                EEE3.Foreground = Brushes.DarkGray
                EEE3.Content = "X"
                GGG3.Foreground = Brushes.DarkGray
                GGG3.Content = "X"
                HHH3.Foreground = Brushes.DarkGray
                HHH3.Content = "X"
                III3.Foreground = Brushes.DarkGray
                III3.Content = "X"
                JJJ3.Foreground = Brushes.DarkGray
                JJJ3.Content = "X"
            Case "4"
                BB4.Foreground = Brushes.Azure
                BB4.Content = "X"
                CCC4.Foreground = Brushes.DarkGray
                CCC4.Content = "X"
                DDD4.Foreground = Brushes.DarkGray
                DDD4.Content = "X"
                EEE4.Foreground = Brushes.DarkGray
                EEE4.Content = "X"
                GGG4.Foreground = Brushes.DarkGray
                GGG4.Content = "X"
                HHH4.Foreground = Brushes.DarkGray
                HHH4.Content = "X"
                III4.Foreground = Brushes.DarkGray
                III4.Content = "X"
                JJJ4.Foreground = Brushes.DarkGray
                JJJ4.Content = "X"
            ' Trace continued with PHSet "5": BB1 stays a DarkGray O, BB5 becomes the Azure X, and
            ' CCC5 to JJJ5 become DarkGray X.
            Case "5"
                BB5.Foreground = Brushes.Azure
                BB5.Content = "X"
                CCC5.Foreground = Brushes.DarkGray
                CCC5.Content = "X"
                DDD5.Foreground = Brushes.DarkGray
                DDD5.Content = "X"
                EEE5.Foreground = Brushes.DarkGray
                EEE5.Content = "X"
                GGG5.Foreground = Brushes.DarkGray
                GGG5.Content = "X"
                HHH5.Foreground = Brushes.DarkGray
                HHH5.Content = "X"
                III5.Foreground = Brushes.DarkGray
                III5.Content = "X"
                JJJ5.Foreground = Brushes.DarkGray
                JJJ5.Content = "X"
            Case "6"
                BB6.Foreground = Brushes.Azure
                BB6.Content = "X"
                CCC6.Foreground = Brushes.DarkGray
                CCC6.Content = "X"
                DDD6.Foreground = Brushes.DarkGray
                DDD6.Content = "X"
                EEE6.Foreground = Brushes.DarkGray
                EEE6.Content = "X"
                GGG6.Foreground = Brushes.DarkGray
                GGG6.Content = "X"
                HHH6.Foreground = Brushes.DarkGray
                HHH6.Content = "X"
                III6.Foreground = Brushes.DarkGray
                III6.Content = "X"
                JJJ6.Foreground = Brushes.DarkGray
                JJJ6.Content = "X"
            Case "7"
                BB7.Foreground = Brushes.Azure
                BB7.Content = "X"
                CCC7.Foreground = Brushes.DarkGray
                CCC7.Content = "X"
                DDD7.Foreground = Brushes.DarkGray
                DDD7.Content = "X"
                EEE7.Foreground = Brushes.DarkGray
                EEE7.Content = "X"
                GGG7.Foreground = Brushes.DarkGray
                GGG7.Content = "X"
                HHH7.Foreground = Brushes.DarkGray
                HHH7.Content = "X"
                III7.Foreground = Brushes.DarkGray
                III7.Content = "X"
                JJJ7.Foreground = Brushes.DarkGray
                JJJ7.Content = "X"
            Case "8"
                BB8.Foreground = Brushes.Azure
                BB8.Content = "X"
                CCC8.Foreground = Brushes.DarkGray
                CCC8.Content = "X"
                DDD8.Foreground = Brushes.DarkGray
                DDD8.Content = "X"
                EEE8.Foreground = Brushes.DarkGray
                EEE8.Content = "X"
                GGG8.Foreground = Brushes.DarkGray
                GGG8.Content = "X"
                HHH8.Foreground = Brushes.DarkGray
                HHH8.Content = "X"
                III8.Foreground = Brushes.DarkGray
                III8.Content = "X"
                JJJ8.Foreground = Brushes.DarkGray
                JJJ8.Content = "X"
            Case "9"
                BB9.Foreground = Brushes.Azure
                BB9.Content = "X"
                CCC9.Foreground = Brushes.DarkGray
                CCC9.Content = "X"
                DDD9.Foreground = Brushes.DarkGray
                DDD9.Content = "X"
                EEE9.Foreground = Brushes.DarkGray
                EEE9.Content = "X"
                GGG9.Foreground = Brushes.DarkGray
                GGG9.Content = "X"
                HHH9.Foreground = Brushes.DarkGray
                HHH9.Content = "X"
                III9.Foreground = Brushes.DarkGray
                III9.Content = "X"
                JJJ9.Foreground = Brushes.DarkGray
                JJJ9.Content = "X"
        End Select

        ' The second hit starts at CCC, so rows AA and BB keep the marks written by the two blocks
        ' above.
        Select Case lblSecondHit.Content
            ' lblSecondHit is the subject's touch made when two cells are marked. Right after it,
            ' ellipse_hit shuffles the cells still free into the second order that AlgoResp2 and
            ' nextcell draw from.
            Case "1"
                ' Each row keeps one rule as long as the sources name different cells: the row for
                ' mark N shows the first N marks, with only mark N in Azure.
                CCC1.Foreground = Brushes.Azure
                CCC1.Content = "O"
                DDD1.Foreground = Brushes.DarkGray
                DDD1.Content = "O"
                EEE1.Foreground = Brushes.DarkGray
                EEE1.Content = "O"
                GGG1.Foreground = Brushes.DarkGray
                GGG1.Content = "O"
                HHH1.Foreground = Brushes.DarkGray
                HHH1.Content = "O"
                III1.Foreground = Brushes.DarkGray
                III1.Content = "O"
                JJJ1.Foreground = Brushes.DarkGray
                JJJ1.Content = "O"
            Case "2"
                CCC2.Foreground = Brushes.Azure
                CCC2.Content = "O"
                DDD2.Foreground = Brushes.DarkGray
                DDD2.Content = "O"
                EEE2.Foreground = Brushes.DarkGray
                EEE2.Content = "O"
                GGG2.Foreground = Brushes.DarkGray
                GGG2.Content = "O"
                HHH2.Foreground = Brushes.DarkGray
                HHH2.Content = "O"
                III2.Foreground = Brushes.DarkGray
                III2.Content = "O"
                JJJ2.Foreground = Brushes.DarkGray
                JJJ2.Content = "O"
            Case "3"
                CCC3.Foreground = Brushes.Azure
                CCC3.Content = "O"
                DDD3.Foreground = Brushes.DarkGray
                DDD3.Content = "O"
                EEE3.Foreground = Brushes.DarkGray
                EEE3.Content = "O"
                GGG3.Foreground = Brushes.DarkGray
                GGG3.Content = "O"
                HHH3.Foreground = Brushes.DarkGray
                HHH3.Content = "O"
                III3.Foreground = Brushes.DarkGray
                III3.Content = "O"
                JJJ3.Foreground = Brushes.DarkGray
                JJJ3.Content = "O"
            Case "4"
                CCC4.Foreground = Brushes.Azure
                CCC4.Content = "O"
                DDD4.Foreground = Brushes.DarkGray
                DDD4.Content = "O"
                EEE4.Foreground = Brushes.DarkGray
                EEE4.Content = "O"
                GGG4.Foreground = Brushes.DarkGray
                GGG4.Content = "O"
                HHH4.Foreground = Brushes.DarkGray
                HHH4.Content = "O"
                III4.Foreground = Brushes.DarkGray
                III4.Content = "O"
                JJJ4.Foreground = Brushes.DarkGray
                JJJ4.Content = "O"
            Case "5"
                CCC5.Foreground = Brushes.Azure
                CCC5.Content = "O"
                DDD5.Foreground = Brushes.DarkGray
                DDD5.Content = "O"
                EEE5.Foreground = Brushes.DarkGray
                EEE5.Content = "O"
                GGG5.Foreground = Brushes.DarkGray
                GGG5.Content = "O"
                HHH5.Foreground = Brushes.DarkGray
                HHH5.Content = "O"
                III5.Foreground = Brushes.DarkGray
                III5.Content = "O"
                JJJ5.Foreground = Brushes.DarkGray
                JJJ5.Content = "O"
            Case "6"
                CCC6.Foreground = Brushes.Azure
                CCC6.Content = "O"
                DDD6.Foreground = Brushes.DarkGray
                DDD6.Content = "O"
                EEE6.Foreground = Brushes.DarkGray
                EEE6.Content = "O"
                GGG6.Foreground = Brushes.DarkGray
                GGG6.Content = "O"
                HHH6.Foreground = Brushes.DarkGray
                HHH6.Content = "O"
                III6.Foreground = Brushes.DarkGray
                III6.Content = "O"
                JJJ6.Foreground = Brushes.DarkGray
                JJJ6.Content = "O"
            Case "7"
                CCC7.Foreground = Brushes.Azure
                CCC7.Content = "O"
                DDD7.Foreground = Brushes.DarkGray
                DDD7.Content = "O"
                EEE7.Foreground = Brushes.DarkGray
                EEE7.Content = "O"
                GGG7.Foreground = Brushes.DarkGray
                GGG7.Content = "O"
                HHH7.Foreground = Brushes.DarkGray
                HHH7.Content = "O"
                III7.Foreground = Brushes.DarkGray
                III7.Content = "O"
                JJJ7.Foreground = Brushes.DarkGray
                JJJ7.Content = "O"
            Case "8"
                CCC8.Foreground = Brushes.Azure
                CCC8.Content = "O"
                DDD8.Foreground = Brushes.DarkGray
                DDD8.Content = "O"
                EEE8.Foreground = Brushes.DarkGray
                EEE8.Content = "O"
                GGG8.Foreground = Brushes.DarkGray
                GGG8.Content = "O"
                HHH8.Foreground = Brushes.DarkGray
                HHH8.Content = "O"
                III8.Foreground = Brushes.DarkGray
                III8.Content = "O"
                JJJ8.Foreground = Brushes.DarkGray
                JJJ8.Content = "O"
            ' Trace continued with lblSecondHit "9": CCC1 is a DarkGray O, CCC5 a DarkGray X and
            ' CCC9 the Azure O. That is three marks, with only the newest in Azure.
            Case "9"
                CCC9.Foreground = Brushes.Azure
                CCC9.Content = "O"
                DDD9.Foreground = Brushes.DarkGray
                DDD9.Content = "O"
                EEE9.Foreground = Brushes.DarkGray
                EEE9.Content = "O"
                GGG9.Foreground = Brushes.DarkGray
                GGG9.Content = "O"
                HHH9.Foreground = Brushes.DarkGray
                HHH9.Content = "O"
                III9.Foreground = Brushes.DarkGray
                III9.Content = "O"
                JJJ9.Foreground = Brushes.DarkGray
                JJJ9.Content = "O"
        End Select

        ' The AlgoResp2 X starts at DDD and carries into EEE and every later row.
        Select Case AlgoResp2.Content
            ' AlgoResp2 is the computer's second reply and the fourth mark. Its block starts at
            ' row DDD, so rows AA to CCC never show it.
            Case "1"
                DDD1.Foreground = Brushes.Azure
                DDD1.Content = "X"
                EEE1.Foreground = Brushes.DarkGray
                EEE1.Content = "X"
                GGG1.Foreground = Brushes.DarkGray
                GGG1.Content = "X"
                HHH1.Foreground = Brushes.DarkGray
                HHH1.Content = "X"
                III1.Foreground = Brushes.DarkGray
                III1.Content = "X"
                JJJ1.Foreground = Brushes.DarkGray
                JJJ1.Content = "X"
            Case "2"
                DDD2.Foreground = Brushes.Azure
                DDD2.Content = "X"
                EEE2.Foreground = Brushes.DarkGray
                EEE2.Content = "X"
                GGG2.Foreground = Brushes.DarkGray
                GGG2.Content = "X"
                HHH2.Foreground = Brushes.DarkGray
                HHH2.Content = "X"
                III2.Foreground = Brushes.DarkGray
                III2.Content = "X"
                JJJ2.Foreground = Brushes.DarkGray
                JJJ2.Content = "X"
            ' Trace continued with AlgoResp2 "3": DDD1 and DDD9 are DarkGray O, DDD5 is a DarkGray
            ' X, and DDD3 is the Azure X, four marks in all.
            Case "3"
                DDD3.Foreground = Brushes.Azure
                DDD3.Content = "X"
                EEE3.Foreground = Brushes.DarkGray
                EEE3.Content = "X"
                GGG3.Foreground = Brushes.DarkGray
                GGG3.Content = "X"
                HHH3.Foreground = Brushes.DarkGray
                HHH3.Content = "X"
                III3.Foreground = Brushes.DarkGray
                III3.Content = "X"
                JJJ3.Foreground = Brushes.DarkGray
                JJJ3.Content = "X"
            Case "4"
                DDD4.Foreground = Brushes.Azure
                DDD4.Content = "X"
                EEE4.Foreground = Brushes.DarkGray
                EEE4.Content = "X"
                GGG4.Foreground = Brushes.DarkGray
                GGG4.Content = "X"
                HHH4.Foreground = Brushes.DarkGray
                HHH4.Content = "X"
                III4.Foreground = Brushes.DarkGray
                III4.Content = "X"
                JJJ4.Foreground = Brushes.DarkGray
                JJJ4.Content = "X"
            Case "5"
                DDD5.Foreground = Brushes.Azure
                DDD5.Content = "X"
                EEE5.Foreground = Brushes.DarkGray
                EEE5.Content = "X"
                GGG5.Foreground = Brushes.DarkGray
                GGG5.Content = "X"
                HHH5.Foreground = Brushes.DarkGray
                HHH5.Content = "X"
                III5.Foreground = Brushes.DarkGray
                III5.Content = "X"
                JJJ5.Foreground = Brushes.DarkGray
                JJJ5.Content = "X"
            Case "6"
                DDD6.Foreground = Brushes.Azure
                DDD6.Content = "X"
                EEE6.Foreground = Brushes.DarkGray
                EEE6.Content = "X"
                GGG6.Foreground = Brushes.DarkGray
                GGG6.Content = "X"
                HHH6.Foreground = Brushes.DarkGray
                HHH6.Content = "X"
                III6.Foreground = Brushes.DarkGray
                III6.Content = "X"
                JJJ6.Foreground = Brushes.DarkGray
                JJJ6.Content = "X"
            Case "7"
                DDD7.Foreground = Brushes.Azure
                DDD7.Content = "X"
                EEE7.Foreground = Brushes.DarkGray
                EEE7.Content = "X"
                GGG7.Foreground = Brushes.DarkGray
                GGG7.Content = "X"
                HHH7.Foreground = Brushes.DarkGray
                HHH7.Content = "X"
                III7.Foreground = Brushes.DarkGray
                III7.Content = "X"
                JJJ7.Foreground = Brushes.DarkGray
                JJJ7.Content = "X"
            Case "8"
                DDD8.Foreground = Brushes.Azure
                DDD8.Content = "X"
                EEE8.Foreground = Brushes.DarkGray
                EEE8.Content = "X"
                GGG8.Foreground = Brushes.DarkGray
                GGG8.Content = "X"
                HHH8.Foreground = Brushes.DarkGray
                HHH8.Content = "X"
                III8.Foreground = Brushes.DarkGray
                III8.Content = "X"
                JJJ8.Foreground = Brushes.DarkGray
                JJJ8.Content = "X"
            Case "9"
                DDD9.Foreground = Brushes.Azure
                DDD9.Content = "X"
                EEE9.Foreground = Brushes.DarkGray
                EEE9.Content = "X"
                GGG9.Foreground = Brushes.DarkGray
                GGG9.Content = "X"
                HHH9.Foreground = Brushes.DarkGray
                HHH9.Content = "X"
                III9.Foreground = Brushes.DarkGray
                III9.Content = "X"
                JJJ9.Foreground = Brushes.DarkGray
                JJJ9.Content = "X"
        End Select

        ' The third hit starts at EEE. The next row this method writes after EEE is GGG.
        Select Case lblThirdHit.Content
            ' lblThirdHit is the fifth mark, the subject's touch made when four cells are marked.
            ' It is the first touch whose reply comes after the Delay wait rather than in the same
            ' call.
            Case "1"
                EEE1.Foreground = Brushes.Azure
                EEE1.Content = "O"
                GGG1.Foreground = Brushes.DarkGray
                GGG1.Content = "O"
                HHH1.Foreground = Brushes.DarkGray
                HHH1.Content = "O"
                III1.Foreground = Brushes.DarkGray
                III1.Content = "O"
                JJJ1.Foreground = Brushes.DarkGray
                JJJ1.Content = "O"
            ' Trace continued with lblThirdHit "2": EEE2 is the Azure O beside DarkGray marks in
            ' cells 1, 3, 5 and 9.
            Case "2"
                EEE2.Foreground = Brushes.Azure
                EEE2.Content = "O"
                GGG2.Foreground = Brushes.DarkGray
                GGG2.Content = "O"
                HHH2.Foreground = Brushes.DarkGray
                HHH2.Content = "O"
                III2.Foreground = Brushes.DarkGray
                III2.Content = "O"
                JJJ2.Foreground = Brushes.DarkGray
                JJJ2.Content = "O"
            Case "3"
                EEE3.Foreground = Brushes.Azure
                EEE3.Content = "O"
                GGG3.Foreground = Brushes.DarkGray
                GGG3.Content = "O"
                HHH3.Foreground = Brushes.DarkGray
                HHH3.Content = "O"
                III3.Foreground = Brushes.DarkGray
                III3.Content = "O"
                JJJ3.Foreground = Brushes.DarkGray
                JJJ3.Content = "O"
            Case "4"
                EEE4.Foreground = Brushes.Azure
                EEE4.Content = "O"
                GGG4.Foreground = Brushes.DarkGray
                GGG4.Content = "O"
                HHH4.Foreground = Brushes.DarkGray
                HHH4.Content = "O"
                III4.Foreground = Brushes.DarkGray
                III4.Content = "O"
                JJJ4.Foreground = Brushes.DarkGray
                JJJ4.Content = "O"
            Case "5"
                EEE5.Foreground = Brushes.Azure
                EEE5.Content = "O"
                GGG5.Foreground = Brushes.DarkGray
                GGG5.Content = "O"
                HHH5.Foreground = Brushes.DarkGray
                HHH5.Content = "O"
                III5.Foreground = Brushes.DarkGray
                III5.Content = "O"
                JJJ5.Foreground = Brushes.DarkGray
                JJJ5.Content = "O"
            Case "6"
                EEE6.Foreground = Brushes.Azure
                EEE6.Content = "O"
                GGG6.Foreground = Brushes.DarkGray
                GGG6.Content = "O"
                HHH6.Foreground = Brushes.DarkGray
                HHH6.Content = "O"
                III6.Foreground = Brushes.DarkGray
                III6.Content = "O"
                JJJ6.Foreground = Brushes.DarkGray
                JJJ6.Content = "O"
            Case "7"
                EEE7.Foreground = Brushes.Azure
                EEE7.Content = "O"
                GGG7.Foreground = Brushes.DarkGray
                GGG7.Content = "O"
                HHH7.Foreground = Brushes.DarkGray
                HHH7.Content = "O"
                III7.Foreground = Brushes.DarkGray
                III7.Content = "O"
                JJJ7.Foreground = Brushes.DarkGray
                JJJ7.Content = "O"
            Case "8"
                EEE8.Foreground = Brushes.Azure
                EEE8.Content = "O"
                GGG8.Foreground = Brushes.DarkGray
                GGG8.Content = "O"
                HHH8.Foreground = Brushes.DarkGray
                HHH8.Content = "O"
                III8.Foreground = Brushes.DarkGray
                III8.Content = "O"
                JJJ8.Foreground = Brushes.DarkGray
                JJJ8.Content = "O"
            Case "9"
                EEE9.Foreground = Brushes.Azure
                EEE9.Content = "O"
                GGG9.Foreground = Brushes.DarkGray
                GGG9.Content = "O"
                HHH9.Foreground = Brushes.DarkGray
                HHH9.Content = "O"
                III9.Foreground = Brushes.DarkGray
                III9.Content = "O"
                JJJ9.Foreground = Brushes.DarkGray
                JJJ9.Content = "O"
        End Select

        ' The fourth hit starts at GGG and carries into HHH, III and JJJ.
        Select Case lblFourthHit.Content
            ' lblFourthHit comes from nextcell, which walks the second shuffle and returns the
            ' first cell whose x name is still "x" and its digit. When none is left it returns an
            ' empty string, which matches no case here, so GGG to JJJ get no X from this block.
            Case "1"
                GGG1.Foreground = Brushes.Azure
                GGG1.Content = "X"
                HHH1.Foreground = Brushes.DarkGray
                HHH1.Content = "X"
                III1.Foreground = Brushes.DarkGray
                III1.Content = "X"
                JJJ1.Foreground = Brushes.DarkGray
                JJJ1.Content = "X"
            Case "2"
                GGG2.Foreground = Brushes.Azure
                GGG2.Content = "X"
                HHH2.Foreground = Brushes.DarkGray
                HHH2.Content = "X"
                III2.Foreground = Brushes.DarkGray
                III2.Content = "X"
                JJJ2.Foreground = Brushes.DarkGray
                JJJ2.Content = "X"
            Case "3"
                GGG3.Foreground = Brushes.Azure
                GGG3.Content = "X"
                HHH3.Foreground = Brushes.DarkGray
                HHH3.Content = "X"
                III3.Foreground = Brushes.DarkGray
                III3.Content = "X"
                JJJ3.Foreground = Brushes.DarkGray
                JJJ3.Content = "X"
            ' Trace continued with lblFourthHit "4": GGG4 becomes the Azure X beside DarkGray
            ' marks in cells 1, 2, 3, 5 and 9, six marks in all.
            Case "4"
                GGG4.Foreground = Brushes.Azure
                GGG4.Content = "X"
                HHH4.Foreground = Brushes.DarkGray
                HHH4.Content = "X"
                III4.Foreground = Brushes.DarkGray
                III4.Content = "X"
                JJJ4.Foreground = Brushes.DarkGray
                JJJ4.Content = "X"
            Case "5"
                GGG5.Foreground = Brushes.Azure
                GGG5.Content = "X"
                HHH5.Foreground = Brushes.DarkGray
                HHH5.Content = "X"
                III5.Foreground = Brushes.DarkGray
                III5.Content = "X"
                JJJ5.Foreground = Brushes.DarkGray
                JJJ5.Content = "X"
            Case "6"
                GGG6.Foreground = Brushes.Azure
                GGG6.Content = "X"
                HHH6.Foreground = Brushes.DarkGray
                HHH6.Content = "X"
                III6.Foreground = Brushes.DarkGray
                III6.Content = "X"
                JJJ6.Foreground = Brushes.DarkGray
                JJJ6.Content = "X"
            Case "7"
                GGG7.Foreground = Brushes.Azure
                GGG7.Content = "X"
                HHH7.Foreground = Brushes.DarkGray
                HHH7.Content = "X"
                III7.Foreground = Brushes.DarkGray
                III7.Content = "X"
                JJJ7.Foreground = Brushes.DarkGray
                JJJ7.Content = "X"
            Case "8"
                GGG8.Foreground = Brushes.Azure
                GGG8.Content = "X"
                HHH8.Foreground = Brushes.DarkGray
                HHH8.Content = "X"
                III8.Foreground = Brushes.DarkGray
                III8.Content = "X"
                JJJ8.Foreground = Brushes.DarkGray
                JJJ8.Content = "X"
            Case "9"
                GGG9.Foreground = Brushes.Azure
                GGG9.Content = "X"
                HHH9.Foreground = Brushes.DarkGray
                HHH9.Content = "X"
                III9.Foreground = Brushes.DarkGray
                III9.Content = "X"
                JJJ9.Foreground = Brushes.DarkGray
                JJJ9.Content = "X"
        End Select

        ' lblSeventhHit is the seventh source in this sequence. Its mark starts at HHH, the
        ' seventh row written.
        Select Case lblSeventhHit.Content
            ' This block starts at HHH, so rows AA to GGG never show the seventh mark, however
            ' often GameLoop runs.
            Case "1"
                HHH1.Foreground = Brushes.Azure
                HHH1.Content = "O"
                III1.Foreground = Brushes.DarkGray
                III1.Content = "O"
                JJJ1.Foreground = Brushes.DarkGray
                JJJ1.Content = "O"
            Case "2"
                HHH2.Foreground = Brushes.Azure
                HHH2.Content = "O"
                III2.Foreground = Brushes.DarkGray
                III2.Content = "O"
                JJJ2.Foreground = Brushes.DarkGray
                JJJ2.Content = "O"
            Case "3"
                HHH3.Foreground = Brushes.Azure
                HHH3.Content = "O"
                III3.Foreground = Brushes.DarkGray
                III3.Content = "O"
                JJJ3.Foreground = Brushes.DarkGray
                JJJ3.Content = "O"
            Case "4"
                HHH4.Foreground = Brushes.Azure
                HHH4.Content = "O"
                III4.Foreground = Brushes.DarkGray
                III4.Content = "O"
                JJJ4.Foreground = Brushes.DarkGray
                JJJ4.Content = "O"
            Case "5"
                HHH5.Foreground = Brushes.Azure
                HHH5.Content = "O"
                III5.Foreground = Brushes.DarkGray
                III5.Content = "O"
                JJJ5.Foreground = Brushes.DarkGray
                JJJ5.Content = "O"
            ' Trace continued with lblSeventhHit "6": HHH6 is the Azure O and cells 1 to 5 and 9
            ' of HHH are DarkGray. That is seven marks, with nothing written to cells 7 and 8 yet.
            Case "6"
                HHH6.Foreground = Brushes.Azure
                HHH6.Content = "O"
                III6.Foreground = Brushes.DarkGray
                III6.Content = "O"
                JJJ6.Foreground = Brushes.DarkGray
                JJJ6.Content = "O"
            Case "7"
                HHH7.Foreground = Brushes.Azure
                HHH7.Content = "O"
                III7.Foreground = Brushes.DarkGray
                III7.Content = "O"
                JJJ7.Foreground = Brushes.DarkGray
                JJJ7.Content = "O"
            Case "8"
                HHH8.Foreground = Brushes.Azure
                HHH8.Content = "O"
                III8.Foreground = Brushes.DarkGray
                III8.Content = "O"
                JJJ8.Foreground = Brushes.DarkGray
                JJJ8.Content = "O"
            Case "9"
                HHH9.Foreground = Brushes.Azure
                HHH9.Content = "O"
                III9.Foreground = Brushes.DarkGray
                III9.Content = "O"
                JJJ9.Foreground = Brushes.DarkGray
                JJJ9.Content = "O"
        End Select

        ' The eighth hit writes III in Azure and copies the mark into JJJ only.
        Select Case lblEighthHit.Content
            ' lblEighthHit is the computer's answer to the seventh mark, taken from nextcell like
            ' lblFourthHit. ellipse_hit sets it only if gameover reported no result after the
            ' seventh mark.
            Case "1"
                III1.Foreground = Brushes.Azure
                III1.Content = "X"
                JJJ1.Foreground = Brushes.DarkGray
                JJJ1.Content = "X"
            Case "2"
                III2.Foreground = Brushes.Azure
                III2.Content = "X"
                JJJ2.Foreground = Brushes.DarkGray
                JJJ2.Content = "X"
            Case "3"
                III3.Foreground = Brushes.Azure
                III3.Content = "X"
                JJJ3.Foreground = Brushes.DarkGray
                JJJ3.Content = "X"
            Case "4"
                III4.Foreground = Brushes.Azure
                III4.Content = "X"
                JJJ4.Foreground = Brushes.DarkGray
                JJJ4.Content = "X"
            Case "5"
                III5.Foreground = Brushes.Azure
                III5.Content = "X"
                JJJ5.Foreground = Brushes.DarkGray
                JJJ5.Content = "X"
            Case "6"
                III6.Foreground = Brushes.Azure
                III6.Content = "X"
                JJJ6.Foreground = Brushes.DarkGray
                JJJ6.Content = "X"
            ' Like each block after the first, this one never writes above its starting row, so an
            ' eighth-hit value cannot disturb rows AA to HHH.
            Case "7"
                III7.Foreground = Brushes.Azure
                III7.Content = "X"
                JJJ7.Foreground = Brushes.DarkGray
                JJJ7.Content = "X"
            ' Trace continued with lblEighthHit "8": III8 becomes the Azure X, and III holds eight
            ' marks with nothing written to cell 7. No line is full yet, since X holds 3, 4, 5 and
            ' 8 and O holds 1, 2, 6 and 9.
            Case "8"
                III8.Foreground = Brushes.Azure
                III8.Content = "X"
                JJJ8.Foreground = Brushes.DarkGray
                JJJ8.Content = "X"
            Case "9"
                III9.Foreground = Brushes.Azure
                III9.Content = "X"
                JJJ9.Foreground = Brushes.DarkGray
                JJJ9.Content = "X"
        End Select


        ' The last source writes only JJJ. No later row exists, so it has no DarkGray copy.
        Select Case lblNInthHit.Content
            ' lblNInthHit is the ninth mark, the subject's touch on the last free cell. After it,
            ' ellipse_hit sets turn 7 and calls gameover.
            Case "1"
                JJJ1.Foreground = Brushes.Azure
                JJJ1.Content = "O"
            Case "2"
                JJJ2.Foreground = Brushes.Azure
                JJJ2.Content = "O"
            Case "3"
                JJJ3.Foreground = Brushes.Azure
                JJJ3.Content = "O"
            Case "4"
                JJJ4.Foreground = Brushes.Azure
                JJJ4.Content = "O"
            Case "5"
                JJJ5.Foreground = Brushes.Azure
                JJJ5.Content = "O"
            Case "6"
                JJJ6.Foreground = Brushes.Azure
                JJJ6.Content = "O"
            ' Trace finished with lblNInthHit "7": JJJ7 is the Azure O, and JJJ holds all nine
            ' marks, O in 1, 2, 6, 7 and 9 and X in 3, 4, 5 and 8. No line is all O or all X,
            ' which is the draw case in gameover.
            Case "7"
                JJJ7.Foreground = Brushes.Azure
                JJJ7.Content = "O"
            Case "8"
                JJJ8.Foreground = Brushes.Azure
                JJJ8.Content = "O"
            Case "9"
                JJJ9.Foreground = Brushes.Azure
                JJJ9.Content = "O"
        End Select

    End Sub


End Class
