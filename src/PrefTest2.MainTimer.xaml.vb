' Refreshes the page's status labels and stimulus layout from the current control settings, and
' ends a trial once its time limit runs out. maintimer first copies stopwatch readings, subject
' and trial values into labels. It then stops the response and limit stopwatches and calls
' TrialFinish when the whole-second count reaches the limit chosen in cb_MTL. Next it maps the
' interval box to ITI, the dot width to bezel, and the panel radio buttons plus divider check
' boxes to a one-letter stateindex. That letter decides which of the sixteen A-to-B lines are
' visible, what AB5shuffle holds and the count saved in My.Settings.pt2_ABProduct; the background
' colour and a date-time stamp are applied last.
Imports System.Windows.Media

Partial Public Class PrefTest2
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' Each call rebuilds the display from the controls and shared fields, not from its own earlier
    ''' results. The exception is any value that no branch matches: an unmatched combo index, an
    ''' unmatched dot width or no checked radio button keeps the ITI, bezel, stateindex or colour
    ''' from the previous call.
    ''' </summary>
    Private Sub maintimer()
        ' These labels are filled before stateindex is worked out further down. lblpt2ABProduct
        ' therefore shows the pt2_ABProduct saved by the previous call, and a divider change
        ' reaches it one call later. ITIwatch is only read here, so its milliseconds appear
        ' whether or not it is running.
        lblITIcounter.Content = ITIwatch.ElapsedMilliseconds
        'Read in the product value
        lblpt2ABProduct.Content = My.Settings.pt2_ABProduct
        'Read in Subject Number
        lblSubject.Content = subject.Text
        'Read in trial number
        lbltrialnum.Content = trial
        ' QueCurrentTrial is overwritten with trial on every call, so it holds the trial number as
        ' of the latest refresh.
        QueCurrentTrial = trial
        ' lblMTL takes the raw text of cb_MTL: either "None", which turns the limit off, or a
        ' number that is compared below with the whole-second count.
        lblMTL.Content = cb_MTL.Text


        ' A reaction time is shown only while its stopwatch runs. Once the watch is stopped, the
        ' label keeps whatever the last call wrote, until the limit branch below rewrites it.
        If ResponseWatch.IsRunning = True Then
            lblFirstRT.Content = ResponseWatch.ElapsedMilliseconds
        End If


        ' Same rule for the second response: the label follows ResponseWatch2 only while it runs,
        ' so the two reaction times update on their own.
        If ResponseWatch2.IsRunning = True Then
            lblSecondRT.Content = ResponseWatch2.ElapsedMilliseconds
        End If


        ' Math.Floor turns the elapsed time into completed seconds, e.g. 4.9 s shows as 4. A limit
        ' is therefore met only after that full second has passed.
        lblMTLcounter.Content = Math.Floor(MTLWatch.Elapsed.TotalSeconds)

        ' With "None" selected this whole block is skipped, so a trial is never ended by time and
        ' the counter background is not touched.
        If lblMTL.Content <> "None" Then
            ' Reaching the limit exactly counts as expired: with a limit of 5, the trial ends on
            ' the first call after at least 5.0 s, when the floored count first reads 5.
            If lblMTLcounter.Content >= lblMTL.Content Then
                ' Each response watch is stopped and reset only if it is still running. A watch
                ' stopped earlier, for a response already given, keeps its elapsed time.
                If ResponseWatch.IsRunning = True Then
                    ResponseWatch.Stop()
                    ResponseWatch.Reset()
                End If
                If ResponseWatch2.IsRunning = True Then
                    ResponseWatch2.Stop()
                    ResponseWatch2.Reset()
                End If

                ' MTLWatch is reset so the next trial counts from zero. It is not restarted here,
                ' so the counter stays at 0 until something else starts it.
                MTLWatch.Stop()
                MTLWatch.Reset()
                ' These are written after the resets. A watch that was still running now reads 0,
                ' while one stopped earlier still shows its recorded time.
                lblFirstRT.Content = ResponseWatch.ElapsedMilliseconds
                lblSecondRT.Content = ResponseWatch2.ElapsedMilliseconds
                ' Both dots are made transparent rather than removed, so they keep their size and
                ' place (and Dot.Width, used below for bezel) while unseen.
                Dot.Fill = Brushes.Transparent
                Dot2.Fill = Brushes.Transparent
                ' After TrialFinish returns, the rest of this method still runs. The interval,
                ' layout, colours and timestamp are refreshed in the same call as the trial ends.
                TrialFinish()
            Else
                ' While the limit has not been reached, the counter background is cleared to
                ' transparent on every call.
                lblMTLcounter.Background = Brushes.Transparent
            End If

        End If


        'ITI, interval 1000 ms
        Select Case cb_pt2_ITI.SelectedIndex
            ' Index n of cb_pt2_ITI gives ITI = 30 + 10n and a label of 3000 + 1000n, so in every
            ' case ITI is the label value divided by 100; e.g. index 4 gives 70 and 7000. An index
            ' outside 0 to 17, such as -1 with nothing selected, matches no case and leaves both
            ' unchanged.
            Case 0
                ITI = 30
                lblITI.Content = 3000
            Case 1
                ITI = 40
                lblITI.Content = 4000
            Case 2
                ITI = 50
                lblITI.Content = 5000
            Case 3
                ITI = 60
                lblITI.Content = 6000
            Case 4
                ITI = 70
                lblITI.Content = 7000
            Case 5
                ITI = 80
                lblITI.Content = 8000
            Case 6
                ITI = 90
                lblITI.Content = 9000
            Case 7
                ITI = 100
                lblITI.Content = 10000
            Case 8
                ITI = 110
                lblITI.Content = 11000
            Case 9
                ITI = 120
                lblITI.Content = 12000
            Case 10
                ITI = 130
                lblITI.Content = 13000
            Case 11
                ITI = 140
                lblITI.Content = 14000
            Case 12
                ITI = 150
                lblITI.Content = 15000
            Case 13
                ITI = 160
                lblITI.Content = 16000
            Case 14
                ITI = 170
                lblITI.Content = 17000
            Case 15
                ITI = 180
                lblITI.Content = 18000
            Case 16
                ITI = 190
                lblITI.Content = 19000
            Case 17
                ITI = 200
                lblITI.Content = 20000
        End Select


        '80% of the screen = 450 / 2 = 225
        '70% of the screen = 400 / 2 = 200
        '60% of the screen = 350 / 2 = 175
        '50% of the screen = 300 / 2 = 150
        '40% of the screen = 250 / 2 = 125
        '30% of the screen = 200 / 2 = 100
        '20% of the screen = 150 / 2 = 75
        '10% of the screen = 100 / 2 = 50

        Select Case Dot.Width
            ' Dot.Width must equal one of the eight listed widths exactly. Any other width, a
            ' fractional one included, matches no case and leaves bezel at its previous value.
            Case 450
                bezel = 225
            Case 400
                bezel = 200
            Case 350
                bezel = 175
            Case 300
                bezel = 150
            Case 250
                bezel = 125
            Case 200
                bezel = 100
            Case 150
                bezel = 75
            Case 100
                bezel = 50
        End Select


        ' The radio buttons choose which one of PT2_Border1 to PT2_Border4 is shown and how many
        ' dividers can be used. The four blocks run in order, so if more than one button were
        ' checked, the last block would decide stateindex and the line states.
        If RB_PT2_1.IsChecked = True Then
            'StateIndex will start equaling A here 
            'and here itis because being initially empty causes file writing problems early
            stateindex = "A"

            ' With the first option there is nothing to divide, so all three divider lines are
            ' hidden whatever the boxes held.
            Line12.Visibility = Windows.Visibility.Hidden
            Line23.Visibility = Windows.Visibility.Hidden
            Line34.Visibility = Windows.Visibility.Hidden

            ' The dividers are disabled and also unchecked. A check left over from a larger
            ' setting cannot then carry into the state letter when a larger setting is picked
            ' again.
            CB12_Divider.IsEnabled = False
            CB23_Divider.IsEnabled = False
            CB34_Divider.IsEnabled = False

            CB12_Divider.IsChecked = False
            CB23_Divider.IsChecked = False
            CB34_Divider.IsChecked = False

            ' The same value is written again by case "A" below, so both paths leave pt2_ABProduct
            ' at 1.
            My.Settings.pt2_ABProduct = 1

            ' Only the border that matches the chosen option is visible; the other three are
            ' hidden. The same holds in every radio block below.
            PT2_Border1.Visibility = Windows.Visibility.Visible
            PT2_Border2.Visibility = Windows.Visibility.Hidden
            PT2_Border3.Visibility = Windows.Visibility.Hidden
            PT2_Border4.Visibility = Windows.Visibility.Hidden
        End If


        ' Only CB12_Divider is usable here. The other two boxes are disabled and cleared, and
        ' their lines are hidden, so only positions 1 and 2 take part.
        If RB_PT2_2.IsChecked = True Then
            Line23.Visibility = Windows.Visibility.Hidden
            Line34.Visibility = Windows.Visibility.Hidden

            CB12_Divider.IsEnabled = True
            CB23_Divider.IsEnabled = False
            CB34_Divider.IsEnabled = False

            CB23_Divider.IsChecked = False
            CB34_Divider.IsChecked = False

            PT2_Border1.Visibility = Windows.Visibility.Hidden
            PT2_Border2.Visibility = Windows.Visibility.Visible
            PT2_Border3.Visibility = Windows.Visibility.Hidden
            PT2_Border4.Visibility = Windows.Visibility.Hidden

            ' A checked box shows Line12 and splits positions 1 and 2 apart (state C). An
            ' unchecked box leaves them in one group (state B).
            If CB12_Divider.IsChecked = True Then
                Line12.Visibility = Windows.Visibility.Visible
                stateindex = "C"
            Else
                Line12.Visibility = Windows.Visibility.Hidden
                stateindex = "B"
            End If

        End If


        ' Positions 1 to 3 are in use: CB12 and CB23 are live, while CB34 is disabled and cleared
        ' and Line34 stays hidden.
        If RB_PT2_3.IsChecked = True Then
            Line34.Visibility = Windows.Visibility.Hidden

            PT2_Border1.Visibility = Windows.Visibility.Hidden
            PT2_Border2.Visibility = Windows.Visibility.Hidden
            PT2_Border3.Visibility = Windows.Visibility.Visible
            PT2_Border4.Visibility = Windows.Visibility.Hidden

            ' CB12 and CB23 are enabled but keep their current checks, so going from the second
            ' option to this one keeps the 1-2 divider choice.
            CB12_Divider.IsEnabled = True
            CB23_Divider.IsEnabled = True
            CB34_Divider.IsEnabled = False

            CB34_Divider.IsChecked = False

            If CB12_Divider.IsChecked = True Then
                Line12.Visibility = Windows.Visibility.Visible
            Else
                Line12.Visibility = Windows.Visibility.Hidden
            End If


            If CB23_Divider.IsChecked = True Then
                Line23.Visibility = Windows.Visibility.Visible
            Else
                Line23.Visibility = Windows.Visibility.Hidden
            End If


            ' The four tests below cover every pairing of the two boxes, so one letter from D to G
            ' is chosen as long as each box is plainly checked or unchecked. Here no divider is
            ' set, so positions 1, 2 and 3 form one group.
            If (CB12_Divider.IsChecked = False) And (CB23_Divider.IsChecked = False) Then
                '4 possible states
                'A line was removed from 1-2 and 2-3, select bezel D
                stateindex = "D"
            End If

            ' Divider 1-2 only: the groups are {1} and {2,3}.
            If (CB12_Divider.IsChecked = True) And (CB23_Divider.IsChecked = False) Then
                '4 possible states
                stateindex = "E"
            End If

            ' Divider 2-3 only: the groups are {1,2} and {3}.
            If (CB12_Divider.IsChecked = False) And (CB23_Divider.IsChecked = True) Then
                '4 possible states
                stateindex = "F"
            End If

            ' Both dividers are set, so each of the three positions is its own group.
            If (CB12_Divider.IsChecked = True) And (CB23_Divider.IsChecked = True) Then
                '4 possible states
                stateindex = "G"
            End If


        End If


        ' All three dividers are enabled, and each line follows its box. Nothing is unchecked
        ' here, so every earlier check stays in force.
        If RB_PT2_4.IsChecked = True Then
            PT2_Border1.Visibility = Windows.Visibility.Hidden
            PT2_Border2.Visibility = Windows.Visibility.Hidden
            PT2_Border3.Visibility = Windows.Visibility.Hidden
            PT2_Border4.Visibility = Windows.Visibility.Visible

            ' Enabling all boxes without clearing them means any checks made under the third
            ' option carry straight into the H to O letter.
            CB12_Divider.IsEnabled = True
            CB23_Divider.IsEnabled = True
            CB34_Divider.IsEnabled = True

            If CB12_Divider.IsChecked = True Then
                Line12.Visibility = Windows.Visibility.Visible
            Else
                Line12.Visibility = Windows.Visibility.Hidden
            End If

            If CB23_Divider.IsChecked = True Then
                Line23.Visibility = Windows.Visibility.Visible
            Else
                Line23.Visibility = Windows.Visibility.Hidden
            End If

            If CB34_Divider.IsChecked = True Then
                Line34.Visibility = Windows.Visibility.Visible
            Else
                Line34.Visibility = Windows.Visibility.Hidden
            End If

            ' The eight tests cover every combination of the three boxes, one letter each from H
            ' to O. With no divider set, all four positions form one group.
            If (CB12_Divider.IsChecked = False) And (CB23_Divider.IsChecked = False) And (CB34_Divider.IsChecked = False) Then
                'All lines are removed, one possible state
                stateindex = "H"
            End If

            ' Divider 1-2 only: the groups are {1} and {2,3,4}.
            If (CB12_Divider.IsChecked = True) And (CB23_Divider.IsChecked = False) And (CB34_Divider.IsChecked = False) Then
                stateindex = "I"
            End If

            ' Divider 2-3 only: the groups are {1,2} and {3,4}.
            If (CB12_Divider.IsChecked = False) And (CB23_Divider.IsChecked = True) And (CB34_Divider.IsChecked = False) Then
                stateindex = "J"
            End If

            ' Divider 3-4 only: the groups are {1,2,3} and {4}.
            If (CB12_Divider.IsChecked = False) And (CB23_Divider.IsChecked = False) And (CB34_Divider.IsChecked = True) Then
                stateindex = "K"
            End If

            ' Dividers 1-2 and 2-3: the groups are {1}, {2} and {3,4}.
            If (CB12_Divider.IsChecked = True) And (CB23_Divider.IsChecked = True) And (CB34_Divider.IsChecked = False) Then
                stateindex = "L"
            End If

            ' Dividers 1-2 and 3-4: the groups are {1}, {2,3} and {4}.
            If (CB12_Divider.IsChecked = True) And (CB23_Divider.IsChecked = False) And (CB34_Divider.IsChecked = True) Then
                stateindex = "M"
            End If

            ' Dividers 2-3 and 3-4: the groups are {1,2}, {3} and {4}.
            If (CB12_Divider.IsChecked = False) And (CB23_Divider.IsChecked = True) And (CB34_Divider.IsChecked = True) Then
                stateindex = "N"
            End If

            ' All three dividers are set, so every position stands alone.
            If (CB12_Divider.IsChecked = True) And (CB23_Divider.IsChecked = True) And (CB34_Divider.IsChecked = True) Then
                stateindex = "O"
            End If
        End If


        Select Case stateindex
            ' In every case, line AiBj is visible exactly when i and j fall in the same group, and
            ' AB5shuffle lists those same pairs in row order. pt2_ABProduct stores their count,
            ' which is the sum of the squared group sizes; e.g. K has groups {1,2,3} and {4},
            ' giving 9 + 1 = 10. A stateindex outside A to O matches nothing and leaves the lines,
            ' list and count as they were.
            Case "A"
                'Set up what's gonna happen with each state in terms of which lines disappear
                'One state
                My.Settings.pt2_ABProduct = 1
                ' A single position gives one pair, so AB5shuffle has one entry and the other
                ' fifteen lines are hidden.
                AB5shuffle = New String() {"A1B1."}
                LineA1B1.Visibility = Windows.Visibility.Visible
                LineA1B2.Visibility = Windows.Visibility.Hidden
                LineA1B3.Visibility = Windows.Visibility.Hidden
                LineA1B4.Visibility = Windows.Visibility.Hidden
                LineA2B1.Visibility = Windows.Visibility.Hidden
                LineA2B2.Visibility = Windows.Visibility.Hidden
                LineA2B3.Visibility = Windows.Visibility.Hidden
                LineA2B4.Visibility = Windows.Visibility.Hidden
                LineA3B1.Visibility = Windows.Visibility.Hidden
                LineA3B2.Visibility = Windows.Visibility.Hidden
                LineA3B3.Visibility = Windows.Visibility.Hidden
                LineA3B4.Visibility = Windows.Visibility.Hidden
                LineA4B1.Visibility = Windows.Visibility.Hidden
                LineA4B2.Visibility = Windows.Visibility.Hidden
                LineA4B3.Visibility = Windows.Visibility.Hidden
                LineA4B4.Visibility = Windows.Visibility.Hidden

            Case "B"
                My.Settings.pt2_ABProduct = 4
                ' One group {1,2} gives 2 x 2 = 4 pairs: every link among A1, A2, B1 and B2.
                AB5shuffle = New String() {"A1B1.", "A1B2.", "A2B1.", "A2B2."}
                LineA1B1.Visibility = Windows.Visibility.Visible
                LineA1B2.Visibility = Windows.Visibility.Visible
                LineA1B3.Visibility = Windows.Visibility.Hidden
                LineA1B4.Visibility = Windows.Visibility.Hidden
                LineA2B1.Visibility = Windows.Visibility.Visible
                LineA2B2.Visibility = Windows.Visibility.Visible
                LineA2B3.Visibility = Windows.Visibility.Hidden
                LineA2B4.Visibility = Windows.Visibility.Hidden
                LineA3B1.Visibility = Windows.Visibility.Hidden
                LineA3B2.Visibility = Windows.Visibility.Hidden
                LineA3B3.Visibility = Windows.Visibility.Hidden
                LineA3B4.Visibility = Windows.Visibility.Hidden
                LineA4B1.Visibility = Windows.Visibility.Hidden
                LineA4B2.Visibility = Windows.Visibility.Hidden
                LineA4B3.Visibility = Windows.Visibility.Hidden
                LineA4B4.Visibility = Windows.Visibility.Hidden

            Case "C"
                My.Settings.pt2_ABProduct = 2
                ' Groups {1} and {2} give 1 + 1 = 2 pairs, only the diagonal links.
                AB5shuffle = New String() {"A1B1.", "A2B2."}
                LineA1B1.Visibility = Windows.Visibility.Visible
                LineA1B2.Visibility = Windows.Visibility.Hidden
                LineA1B3.Visibility = Windows.Visibility.Hidden
                LineA1B4.Visibility = Windows.Visibility.Hidden
                LineA2B1.Visibility = Windows.Visibility.Hidden
                LineA2B2.Visibility = Windows.Visibility.Visible
                LineA2B3.Visibility = Windows.Visibility.Hidden
                LineA2B4.Visibility = Windows.Visibility.Hidden
                LineA3B1.Visibility = Windows.Visibility.Hidden
                LineA3B2.Visibility = Windows.Visibility.Hidden
                LineA3B3.Visibility = Windows.Visibility.Hidden
                LineA3B4.Visibility = Windows.Visibility.Hidden
                LineA4B1.Visibility = Windows.Visibility.Hidden
                LineA4B2.Visibility = Windows.Visibility.Hidden
                LineA4B3.Visibility = Windows.Visibility.Hidden
                LineA4B4.Visibility = Windows.Visibility.Hidden

            Case "D"
                My.Settings.pt2_ABProduct = 9
                ' One group {1,2,3} gives 3 x 3 = 9 pairs. Row A4 and column B4 stay hidden
                ' because position 4 is not in use.
                AB5shuffle = New String() {"A1B1.", "A1B2.", "A1B3.", "A2B1.", "A2B2.", "A2B3.", "A3B1.", "A3B2.", "A3B3."}
                LineA1B1.Visibility = Windows.Visibility.Visible
                LineA1B2.Visibility = Windows.Visibility.Visible
                LineA1B3.Visibility = Windows.Visibility.Visible
                LineA1B4.Visibility = Windows.Visibility.Hidden
                LineA2B1.Visibility = Windows.Visibility.Visible
                LineA2B2.Visibility = Windows.Visibility.Visible
                LineA2B3.Visibility = Windows.Visibility.Visible
                LineA2B4.Visibility = Windows.Visibility.Hidden
                LineA3B1.Visibility = Windows.Visibility.Visible
                LineA3B2.Visibility = Windows.Visibility.Visible
                LineA3B3.Visibility = Windows.Visibility.Visible
                LineA3B4.Visibility = Windows.Visibility.Hidden
                LineA4B1.Visibility = Windows.Visibility.Hidden
                LineA4B2.Visibility = Windows.Visibility.Hidden
                LineA4B3.Visibility = Windows.Visibility.Hidden
                LineA4B4.Visibility = Windows.Visibility.Hidden

            Case "E"
                'Five Betas A2..A3
                My.Settings.pt2_ABProduct = 5
                ' Groups {1} and {2,3} give 1 + 4 = 5 pairs. A1 links only to B1, and A2 and A3
                ' cross-link with B2 and B3.
                AB5shuffle = New String() {"A1B1.", "A2B2.", "A2B3.", "A3B2.", "A3B3."}
                LineA1B1.Visibility = Windows.Visibility.Visible
                LineA1B2.Visibility = Windows.Visibility.Hidden
                LineA1B3.Visibility = Windows.Visibility.Hidden
                LineA1B4.Visibility = Windows.Visibility.Hidden

                LineA2B1.Visibility = Windows.Visibility.Hidden
                LineA2B2.Visibility = Windows.Visibility.Visible
                LineA2B3.Visibility = Windows.Visibility.Visible
                LineA2B4.Visibility = Windows.Visibility.Hidden

                LineA3B1.Visibility = Windows.Visibility.Hidden
                LineA3B2.Visibility = Windows.Visibility.Visible
                LineA3B3.Visibility = Windows.Visibility.Visible
                LineA3B4.Visibility = Windows.Visibility.Hidden

                LineA4B1.Visibility = Windows.Visibility.Hidden
                LineA4B2.Visibility = Windows.Visibility.Hidden
                LineA4B3.Visibility = Windows.Visibility.Hidden
                LineA4B4.Visibility = Windows.Visibility.Hidden

            Case "F"
                'Five Betas A3..A2
                My.Settings.pt2_ABProduct = 5
                ' Groups {1,2} and {3} give 4 + 1 = 5 pairs. The count matches E, but the pair set
                ' is mirrored, so pt2_ABProduct alone cannot tell E from F.
                AB5shuffle = New String() {"A1B1.", "A1B2.", "A2B1.", "A2B2.", "A3B3."}
                LineA1B1.Visibility = Windows.Visibility.Visible
                LineA1B2.Visibility = Windows.Visibility.Visible
                LineA1B3.Visibility = Windows.Visibility.Hidden
                LineA1B4.Visibility = Windows.Visibility.Hidden

                LineA2B1.Visibility = Windows.Visibility.Visible
                LineA2B2.Visibility = Windows.Visibility.Visible
                LineA2B3.Visibility = Windows.Visibility.Hidden
                LineA2B4.Visibility = Windows.Visibility.Hidden

                LineA3B1.Visibility = Windows.Visibility.Hidden
                LineA3B2.Visibility = Windows.Visibility.Hidden
                LineA3B3.Visibility = Windows.Visibility.Visible
                LineA3B4.Visibility = Windows.Visibility.Hidden

                LineA4B1.Visibility = Windows.Visibility.Hidden
                LineA4B2.Visibility = Windows.Visibility.Hidden
                LineA4B3.Visibility = Windows.Visibility.Hidden
                LineA4B4.Visibility = Windows.Visibility.Hidden

            Case "G"
                My.Settings.pt2_ABProduct = 3
                ' Three single groups give 1 + 1 + 1 = 3 pairs, the diagonal of the first three
                ' positions.
                AB5shuffle = New String() {"A1B1.", "A2B2.", "A3B3."}
                LineA1B1.Visibility = Windows.Visibility.Visible
                LineA1B2.Visibility = Windows.Visibility.Hidden
                LineA1B3.Visibility = Windows.Visibility.Hidden
                LineA1B4.Visibility = Windows.Visibility.Hidden
                LineA2B1.Visibility = Windows.Visibility.Hidden
                LineA2B2.Visibility = Windows.Visibility.Visible
                LineA2B3.Visibility = Windows.Visibility.Hidden
                LineA2B4.Visibility = Windows.Visibility.Hidden
                LineA3B1.Visibility = Windows.Visibility.Hidden
                LineA3B2.Visibility = Windows.Visibility.Hidden
                LineA3B3.Visibility = Windows.Visibility.Visible
                LineA3B4.Visibility = Windows.Visibility.Hidden
                LineA4B1.Visibility = Windows.Visibility.Hidden
                LineA4B2.Visibility = Windows.Visibility.Hidden
                LineA4B3.Visibility = Windows.Visibility.Hidden
                LineA4B4.Visibility = Windows.Visibility.Hidden

            Case "H"
                '16 Products (Universal Set)
                My.Settings.pt2_ABProduct = 16
                ' One group of four gives 4 x 4 = 16 pairs, so every line is visible and the list
                ' holds all sixteen combinations.
                AB5shuffle = New String() {"A1B1.", "A1B2.", "A1B3.", "A1B4.", "A2B1.", "A2B2.", "A2B3.", "A2B4.", "A3B1.", "A3B2.", "A3B3.",
                "A3B4.", "A4B1.", "A4B2.", "A4B3.", "A4B4."}
                LineA1B1.Visibility = Windows.Visibility.Visible
                LineA1B2.Visibility = Windows.Visibility.Visible
                LineA1B3.Visibility = Windows.Visibility.Visible
                LineA1B4.Visibility = Windows.Visibility.Visible
                LineA2B1.Visibility = Windows.Visibility.Visible
                LineA2B2.Visibility = Windows.Visibility.Visible
                LineA2B3.Visibility = Windows.Visibility.Visible
                LineA2B4.Visibility = Windows.Visibility.Visible
                LineA3B1.Visibility = Windows.Visibility.Visible
                LineA3B2.Visibility = Windows.Visibility.Visible
                LineA3B3.Visibility = Windows.Visibility.Visible
                LineA3B4.Visibility = Windows.Visibility.Visible
                LineA4B1.Visibility = Windows.Visibility.Visible
                LineA4B2.Visibility = Windows.Visibility.Visible
                LineA4B3.Visibility = Windows.Visibility.Visible
                LineA4B4.Visibility = Windows.Visibility.Visible

            Case "I"
                My.Settings.pt2_ABProduct = 10
                ' Groups {1} and {2,3,4} give 1 + 9 = 10 pairs, the same count as K with the
                ' blocks swapped.
                AB5shuffle = New String() {"A1B1.", "A2B2.", "A2B3.", "A2B4.", "A3B2.", "A3B3.", "A3B4.", "A4B2.", "A4B3.", "A4B4."}
                LineA1B1.Visibility = Windows.Visibility.Visible
                LineA1B2.Visibility = Windows.Visibility.Hidden
                LineA1B3.Visibility = Windows.Visibility.Hidden
                LineA1B4.Visibility = Windows.Visibility.Hidden
                LineA2B1.Visibility = Windows.Visibility.Hidden
                LineA2B2.Visibility = Windows.Visibility.Visible
                LineA2B3.Visibility = Windows.Visibility.Visible
                LineA2B4.Visibility = Windows.Visibility.Visible
                LineA3B1.Visibility = Windows.Visibility.Hidden
                LineA3B2.Visibility = Windows.Visibility.Visible
                LineA3B3.Visibility = Windows.Visibility.Visible
                LineA3B4.Visibility = Windows.Visibility.Visible
                LineA4B1.Visibility = Windows.Visibility.Hidden
                LineA4B2.Visibility = Windows.Visibility.Visible
                LineA4B3.Visibility = Windows.Visibility.Visible
                LineA4B4.Visibility = Windows.Visibility.Visible

            Case "J"
                My.Settings.pt2_ABProduct = 8 '50% of all
                ' Groups {1,2} and {3,4} give 4 + 4 = 8 pairs, two 2 x 2 blocks on the diagonal.
                AB5shuffle = New String() {"A1B1.", "A1B2.", "A2B1.", "A2B2.", "A3B3.", "A3B4.", "A4B3.", "A4B4."}
                LineA1B1.Visibility = Windows.Visibility.Visible
                LineA1B2.Visibility = Windows.Visibility.Visible
                LineA1B3.Visibility = Windows.Visibility.Hidden
                LineA1B4.Visibility = Windows.Visibility.Hidden
                LineA2B1.Visibility = Windows.Visibility.Visible
                LineA2B2.Visibility = Windows.Visibility.Visible
                LineA2B3.Visibility = Windows.Visibility.Hidden
                LineA2B4.Visibility = Windows.Visibility.Hidden
                LineA3B1.Visibility = Windows.Visibility.Hidden
                LineA3B2.Visibility = Windows.Visibility.Hidden
                LineA3B3.Visibility = Windows.Visibility.Visible
                LineA3B4.Visibility = Windows.Visibility.Visible
                LineA4B1.Visibility = Windows.Visibility.Hidden
                LineA4B2.Visibility = Windows.Visibility.Hidden
                LineA4B3.Visibility = Windows.Visibility.Visible
                LineA4B4.Visibility = Windows.Visibility.Visible

            Case "K"
                My.Settings.pt2_ABProduct = 10
                ' Groups {1,2,3} and {4} give 9 + 1 = 10 pairs: a 3 x 3 block plus A4B4.
                AB5shuffle = New String() {"A1B1.", "A1B2.", "A1B3.", "A2B1.", "A2B2.", "A2B3.", "A3B1.", "A3B2.", "A3B3.", "A4B4."}
                LineA1B1.Visibility = Windows.Visibility.Visible
                LineA1B2.Visibility = Windows.Visibility.Visible
                LineA1B3.Visibility = Windows.Visibility.Visible
                LineA1B4.Visibility = Windows.Visibility.Hidden
                LineA2B1.Visibility = Windows.Visibility.Visible
                LineA2B2.Visibility = Windows.Visibility.Visible
                LineA2B3.Visibility = Windows.Visibility.Visible
                LineA2B4.Visibility = Windows.Visibility.Hidden
                LineA3B1.Visibility = Windows.Visibility.Visible
                LineA3B2.Visibility = Windows.Visibility.Visible
                LineA3B3.Visibility = Windows.Visibility.Visible
                LineA3B4.Visibility = Windows.Visibility.Hidden
                LineA4B1.Visibility = Windows.Visibility.Hidden
                LineA4B2.Visibility = Windows.Visibility.Hidden
                LineA4B3.Visibility = Windows.Visibility.Hidden
                LineA4B4.Visibility = Windows.Visibility.Visible

            Case "L"
                My.Settings.pt2_ABProduct = 6
                ' Groups {1}, {2} and {3,4} give 1 + 1 + 4 = 6 pairs.
                AB5shuffle = New String() {"A1B1.", "A2B2.", "A3B3.", "A3B4.", "A4B3.", "A4B4."}
                LineA1B1.Visibility = Windows.Visibility.Visible
                LineA1B2.Visibility = Windows.Visibility.Hidden
                LineA1B3.Visibility = Windows.Visibility.Hidden
                LineA1B4.Visibility = Windows.Visibility.Hidden
                LineA2B1.Visibility = Windows.Visibility.Hidden
                LineA2B2.Visibility = Windows.Visibility.Visible
                LineA2B3.Visibility = Windows.Visibility.Hidden
                LineA2B4.Visibility = Windows.Visibility.Hidden
                LineA3B1.Visibility = Windows.Visibility.Hidden
                LineA3B2.Visibility = Windows.Visibility.Hidden
                LineA3B3.Visibility = Windows.Visibility.Visible
                LineA3B4.Visibility = Windows.Visibility.Visible
                LineA4B1.Visibility = Windows.Visibility.Hidden
                LineA4B2.Visibility = Windows.Visibility.Hidden
                LineA4B3.Visibility = Windows.Visibility.Visible
                LineA4B4.Visibility = Windows.Visibility.Visible

            Case "M"
                My.Settings.pt2_ABProduct = 6
                ' Groups {1}, {2,3} and {4} give 1 + 4 + 1 = 6 pairs. L, M and N all store 6, so
                ' only AB5shuffle and the visible lines set them apart.
                AB5shuffle = New String() {"A1B1.", "A2B2.", "A2B3.", "A3B2.", "A3B3.", "A4B4."}
                LineA1B1.Visibility = Windows.Visibility.Visible
                LineA1B2.Visibility = Windows.Visibility.Hidden
                LineA1B3.Visibility = Windows.Visibility.Hidden
                LineA1B4.Visibility = Windows.Visibility.Hidden
                LineA2B1.Visibility = Windows.Visibility.Hidden
                LineA2B2.Visibility = Windows.Visibility.Visible
                LineA2B3.Visibility = Windows.Visibility.Visible
                LineA2B4.Visibility = Windows.Visibility.Hidden
                LineA3B1.Visibility = Windows.Visibility.Hidden
                LineA3B2.Visibility = Windows.Visibility.Visible
                LineA3B3.Visibility = Windows.Visibility.Visible
                LineA3B4.Visibility = Windows.Visibility.Hidden
                LineA4B1.Visibility = Windows.Visibility.Hidden
                LineA4B2.Visibility = Windows.Visibility.Hidden
                LineA4B3.Visibility = Windows.Visibility.Hidden
                LineA4B4.Visibility = Windows.Visibility.Visible

            Case "N"
                My.Settings.pt2_ABProduct = 6
                ' Groups {1,2}, {3} and {4} give 4 + 1 + 1 = 6 pairs.
                AB5shuffle = New String() {"A1B1.", "A1B2.", "A2B1.", "A2B2.", "A3B3.", "A4B4."}
                LineA1B1.Visibility = Windows.Visibility.Visible
                LineA1B2.Visibility = Windows.Visibility.Visible
                LineA1B3.Visibility = Windows.Visibility.Hidden
                LineA1B4.Visibility = Windows.Visibility.Hidden
                LineA2B1.Visibility = Windows.Visibility.Visible
                LineA2B2.Visibility = Windows.Visibility.Visible
                LineA2B3.Visibility = Windows.Visibility.Hidden
                LineA2B4.Visibility = Windows.Visibility.Hidden
                LineA3B1.Visibility = Windows.Visibility.Hidden
                LineA3B2.Visibility = Windows.Visibility.Hidden
                LineA3B3.Visibility = Windows.Visibility.Visible
                LineA3B4.Visibility = Windows.Visibility.Hidden
                LineA4B1.Visibility = Windows.Visibility.Hidden
                LineA4B2.Visibility = Windows.Visibility.Hidden
                LineA4B3.Visibility = Windows.Visibility.Hidden
                LineA4B4.Visibility = Windows.Visibility.Visible

            Case "O"
                My.Settings.pt2_ABProduct = 4
                ' Four single groups give 4 pairs, the same count as B but only the diagonal.
                AB5shuffle = New String() {"A1B1.", "A2B2.", "A3B3.", "A4B4."}
                LineA1B1.Visibility = Windows.Visibility.Visible
                LineA1B2.Visibility = Windows.Visibility.Hidden
                LineA1B3.Visibility = Windows.Visibility.Hidden
                LineA1B4.Visibility = Windows.Visibility.Hidden
                LineA2B1.Visibility = Windows.Visibility.Hidden
                LineA2B2.Visibility = Windows.Visibility.Visible
                LineA2B3.Visibility = Windows.Visibility.Hidden
                LineA2B4.Visibility = Windows.Visibility.Hidden
                LineA3B1.Visibility = Windows.Visibility.Hidden
                LineA3B2.Visibility = Windows.Visibility.Hidden
                LineA3B3.Visibility = Windows.Visibility.Visible
                LineA3B4.Visibility = Windows.Visibility.Hidden
                LineA4B1.Visibility = Windows.Visibility.Hidden
                LineA4B2.Visibility = Windows.Visibility.Hidden
                LineA4B3.Visibility = Windows.Visibility.Hidden
                LineA4B4.Visibility = Windows.Visibility.Visible

        End Select

        ' Index 0, 1 or 2 sets HumanScreen, Rectangle2 and lblback together to one colour. Any
        ' other index, -1 included, leaves all three as they were.
        Select Case cb_PT2_Back.SelectedIndex
            Case 0
                'Black
                HumanScreen.Background = Brushes.Black
                Rectangle2.Fill = Brushes.Black
                lblback.Content = "Black"
            Case 1
                'White
                HumanScreen.Background = Brushes.White
                Rectangle2.Fill = Brushes.White
                lblback.Content = "White"
            Case 2
                'Gray
                HumanScreen.Background = Brushes.Gray
                Rectangle2.Fill = Brushes.Gray
                lblback.Content = "Gray"
        End Select


        ' Both trial labels come from the same trial value on each call, so the next-trial label
        ' is one more than the current-trial label.
        lblcomnxttrial.Content = trial + 1

        lblcomcurtrial.Content = trial

        ' Now() is read twice. Only the date part of mydate and the time part of mytime are used
        ' in the stamp.
        mydate = Now()
        mytime = Now()

        ' The date uses month/day/year order and the time a 24-hour clock with hyphens. The
        ' Replace below turns the slashes into hyphens, so the stamp has no slashes or colons.
        datestring = Format(mydate, "MM/dd/yyyy")
        mytimestring = Format(mytime, "HH-mm-ss")
        datestring = datestring.Replace("/", "-")

        ' The stamp joins the hyphenated date and time with "@", and it is rebuilt on every call,
        ' so it shows the time of the latest refresh.
        lblDateTimeString.Content = datestring & "@" & mytimestring



    End Sub
End Class
