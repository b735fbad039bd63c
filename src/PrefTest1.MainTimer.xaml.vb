' Refreshes the PrefTest1 page's status labels and derived settings from its controls each time
' maintimer runs, and ends the current trial once the response time limit is reached. Data flows
' one way. The stopwatches, combo boxes, radio buttons and divider check boxes are read, and the
' results go to shared fields (ITI, bezel, stateindex, AB5shuffle, QueCurrentTrial), to
' My.Settings.pt1_ABProduct and to display labels for other members of the class to use. Order
' inside maintimer matters: the radio-button blocks must set stateindex before the Select Case on
' stateindex turns it into a pair list and line visibility. ResponseWatch and ResponseWatch2 are
' only read here, except on a timeout, when both are stopped and reset before TrialFinish is
' called.
Imports System.IO.Ports
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Threading
Imports MahApps.Metro.Controls
Imports Phidget22

Partial Public Class PrefTest1
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' Holds no state of its own; every call recomputes the labels and fields from the current
    ''' controls, so running it again with unchanged controls gives the same result, apart from the
    ''' stopwatch readings and the date/time string.
    ''' </summary>
    Private Sub maintimer()
        lblITIcounter.Content = ITIwatch.ElapsedMilliseconds
        ' Shows the setting as it stands before this pass; the setting is rewritten further down,
        ' so after a change of radio button or divider this label shows the new count only from
        ' the next call onward.
        lblpt1ABProduct.Content = My.Settings.pt1_ABProduct
        lblSubject.Content = subject.Text

        lbltrialnum.Content = trial ' displays trial number
        ' Keeps QueCurrentTrial equal to trial on every pass, so it never lags the trial counter
        ' by more than one call.
        QueCurrentTrial = trial

        lblMTL.Content = cb_MTL.Text


        ' Each reaction-time label is updated only while its watch runs; once a watch stops, the
        ' label keeps its last reading until the timeout branch below writes zero.
        If ResponseWatch.IsRunning Then lblFirstRT.Content = ResponseWatch.ElapsedMilliseconds
        If ResponseWatch2.IsRunning Then lblSecondRT.Content = ResponseWatch2.ElapsedMilliseconds

        ' Whole seconds of the first response watch, rounded down: 4.7 s shows 4. This is computed
        ' even when the limit is "None", and reads 0 after the watch is reset.
        lblMTLcounter.Content = Math.Floor(ResponseWatch.Elapsed.TotalSeconds)

        ' "None" disables the time limit entirely; any other combo box text is compared
        ' numerically against the seconds counter.
        If lblMTL.Content <> "None" Then
            ' Both sides are Object label contents, so Visual Basic compares them late-bound,
            ' converting the limit text to a number. With a limit of "5", the counter reaches 5
            ' after five full seconds and 5 >= 5 ends the trial.
            If lblMTLcounter.Content >= lblMTL.Content Then 'nothing has been clicked so the mtl has been exceeded

                ' Both watches are stopped and reset before TrialFinish. The reset drops the
                ' counter to 0 on the next pass, so the limit check does not fire again for the
                ' same trial. A limit of "0" is the exception: 0 >= 0 holds on every pass.
                ResponseWatch.Stop()
                ResponseWatch.Reset()
                ResponseWatch2.Stop()
                ResponseWatch2.Reset()
                ' The watches were just reset, so these labels show 0 rather than the last running
                ' reading.
                lblFirstRT.Content = ResponseWatch.ElapsedMilliseconds
                lblSecondRT.Content = ResponseWatch2.ElapsedMilliseconds
                ' Both dots are made transparent before TrialFinish runs, so the stimuli vanish at
                ' the timeout whatever TrialFinish does afterwards.
                Dot.Fill = Brushes.Transparent
                Dot2.Fill = Brushes.Transparent
                TrialFinish()

            Else
                ' Runs only when a limit is set but not yet reached; with "None" selected the
                ' counter background is left untouched.
                lblMTLcounter.Background = Brushes.Transparent
            End If
        End If

        ' Maps the inter-trial interval choice linearly: ITI = 30 + 10 × index and the label =
        ' 3000 + 1000 × index. For example, index 7 gives ITI 100 and label 10000, so the label is
        ' always ITI × 100. Any index outside 0 to 17, such as -1 with nothing selected, leaves
        ' both unchanged.
        Select Case cb_pt1_ITI.SelectedIndex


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


        ' bezel is half the dot width for widths 100 to 450 in steps of 50, for example 300 gives
        ' 150. Width is a Double matched exactly, so any other width, including fractional ones,
        ' keeps the previous bezel.
        Select Case Dot.Width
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

        ' One position: the only layout with a fixed state. All three dividers are disabled and
        ' cleared, so leftover checks from a wider layout cannot affect a later switch back.
        If RB_PT1_1.IsChecked = True Then
            stateindex = "A"
            Line12.Visibility = Windows.Visibility.Hidden
            Line23.Visibility = Windows.Visibility.Hidden
            Line34.Visibility = Windows.Visibility.Hidden

            CB12_Divider.IsEnabled = False
            CB23_Divider.IsEnabled = False
            CB34_Divider.IsEnabled = False


            CB12_Divider.IsChecked = False
            CB23_Divider.IsChecked = False
            CB34_Divider.IsChecked = False

            ' Written here and again in Case "A" below, both times with 1.
            My.Settings.pt1_ABProduct = 1
            PT1_Border1.Visibility = Windows.Visibility.Visible
            PT1_Border2.Visibility = Windows.Visibility.Hidden
            PT1_Border3.Visibility = Windows.Visibility.Hidden
            PT1_Border4.Visibility = Windows.Visibility.Hidden

        End If

        ' Two positions: only the 1–2 divider is usable, and the higher dividers are cleared.
        ' Unchecked gives state B, with both positions in one group; checked gives C, with them
        ' split.
        If RB_PT1_2.IsChecked = True Then
            Line23.Visibility = Windows.Visibility.Hidden
            Line34.Visibility = Windows.Visibility.Hidden

            ' The 1–2 divider stays checked if it was checked under a wider layout, because only
            ' the higher dividers are cleared here.
            CB12_Divider.IsEnabled = True
            CB23_Divider.IsEnabled = False
            CB34_Divider.IsEnabled = False

            CB23_Divider.IsChecked = False
            CB34_Divider.IsChecked = False

            PT1_Border1.Visibility = Windows.Visibility.Hidden
            PT1_Border2.Visibility = Windows.Visibility.Visible
            PT1_Border3.Visibility = Windows.Visibility.Hidden
            PT1_Border4.Visibility = Windows.Visibility.Hidden

            If CB12_Divider.IsChecked = True Then
                Line12.Visibility = Windows.Visibility.Visible
                stateindex = "C"
            Else
                Line12.Visibility = Windows.Visibility.Hidden
                stateindex = "B"
            End If

        End If

        ' Three positions: the 1–2 and 2–3 dividers are usable, giving four states, D (no divider)
        ' through G (both dividers).
        If RB_PT1_3.IsChecked = True Then
            Line34.Visibility = Windows.Visibility.Hidden

            PT1_Border1.Visibility = Windows.Visibility.Hidden
            PT1_Border2.Visibility = Windows.Visibility.Hidden
            PT1_Border3.Visibility = Windows.Visibility.Visible
            PT1_Border4.Visibility = Windows.Visibility.Hidden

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


            ' IsChecked is a nullable Boolean and "Not True" is False, so each test compares
            ' against False. If a box ever reported Nothing, every comparison would yield Nothing,
            ' no branch would match and stateindex would keep its previous letter.
            If CB12_Divider.IsChecked = Not True And CB23_Divider.IsChecked = Not True Then
                stateindex = "D"
            End If

            If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = Not True Then
                stateindex = "E"
            End If

            If CB12_Divider.IsChecked = Not True And CB23_Divider.IsChecked = True Then
                stateindex = "F"
            End If

            If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = True Then
                stateindex = "G"
            End If


        End If


        ' Four positions: all three dividers are usable. The eight checked/unchecked combinations
        ' map to H through O, each test covering exactly one combination.
        If RB_PT1_4.IsChecked = True Then

            PT1_Border1.Visibility = Windows.Visibility.Hidden
            PT1_Border2.Visibility = Windows.Visibility.Hidden
            PT1_Border3.Visibility = Windows.Visibility.Hidden
            PT1_Border4.Visibility = Windows.Visibility.Visible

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

            ' No dividers checked: all four positions form one group.
            If CB12_Divider.IsChecked = Not True And CB23_Divider.IsChecked = Not True And CB34_Divider.IsChecked = Not True Then
                stateindex = "H"
            End If

            If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = Not True And CB34_Divider.IsChecked = Not True Then
                stateindex = "I"
            End If


            If CB12_Divider.IsChecked = Not True And CB23_Divider.IsChecked = True And CB34_Divider.IsChecked = Not True Then
                stateindex = "J"
            End If

            If CB12_Divider.IsChecked = Not True And CB23_Divider.IsChecked = Not True And CB34_Divider.IsChecked = True Then
                stateindex = "K"
            End If

            If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = True And CB34_Divider.IsChecked = Not True Then
                stateindex = "L"
            End If


            ' Dividers 1–2 and 3–4 checked, 2–3 unchecked: groups {1}, {2,3} and {4}.
            If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = Not True And CB34_Divider.IsChecked = True Then
                stateindex = "M"
            End If

            If CB12_Divider.IsChecked = Not True And CB23_Divider.IsChecked = True And CB34_Divider.IsChecked = True Then
                stateindex = "N"
            End If

            If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = True And CB34_Divider.IsChecked = True Then
                stateindex = "O"
            End If

        End If

        ' Turns the state letter into the allowed pairs. Dividers split positions into groups, and
        ' only pairs inside one group are kept, so the count is the sum of the squared group
        ' sizes. For example, E (three positions, divider 1–2) has groups {1} and {2,3}, giving 1
        ' + 4 = 5. In every case, pt1_ABProduct equals the length of AB5shuffle, and the visible
        ' lines are exactly the pairs listed.
        Select Case stateindex
            Case "A"
                My.Settings.pt1_ABProduct = 1
                ' Each entry names an A index and a B index and ends with a period; the array is
                ' replaced wholesale on every pass, not modified in place.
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

            ' Two positions, one group: 2² = 4 pairs.
            Case "B"
                My.Settings.pt1_ABProduct = 4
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

            ' Two positions split into {1} and {2}: 1 + 1 = 2 pairs, only the matching indices.
            Case "C"
                My.Settings.pt1_ABProduct = 2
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

            ' Three positions, no divider: 3² = 9 pairs.
            Case "D"
                My.Settings.pt1_ABProduct = 9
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
                My.Settings.pt1_ABProduct = 5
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

            ' Divider 2–3 gives groups {1,2} and {3}: 4 + 1 = 5 pairs.
            Case "F"
                My.Settings.pt1_ABProduct = 5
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

            ' Both dividers split three positions into singletons: 1 + 1 + 1 = 3 pairs.
            Case "G"
                My.Settings.pt1_ABProduct = 3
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


            ' Four positions, one group: all 16 pairs and all 16 lines are shown.
            Case "H"
                My.Settings.pt1_ABProduct = 16
                AB5shuffle = New String() {"A1B1.", "A1B2.", "A1B3.", "A1B4.", "A2B1.", "A2B2.", "A2B3.", "A2B4.", "A3B1.", "A3B2.", "A3B3.", "A3B4.", "A4B1.", "A4B2.", "A4B3.", "A4B4."}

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

            ' Divider 1–2 gives {1} and {2,3,4}: 1 + 9 = 10 pairs.
            Case "I"
                My.Settings.pt1_ABProduct = 10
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
            ' Divider 2–3 gives {1,2} and {3,4}: 4 + 4 = 8 pairs.
            Case "J"
                My.Settings.pt1_ABProduct = 8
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
                My.Settings.pt1_ABProduct = 10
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
            ' Dividers 1–2 and 2–3 give {1}, {2} and {3,4}: 1 + 1 + 4 = 6 pairs.
            Case "L"
                My.Settings.pt1_ABProduct = 6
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
                My.Settings.pt1_ABProduct = 6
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

            ' Dividers 2–3 and 3–4 give {1,2}, {3} and {4}: 4 + 1 + 1 = 6 pairs.
            Case "N"
                My.Settings.pt1_ABProduct = 6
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

            ' All three dividers give four singletons: only the matching indices, 4 pairs.
            Case "O"
                My.Settings.pt1_ABProduct = 4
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

        ' The screen background and Rectangle2 always get the same brush, and lblback records its
        ' name. An index outside 0 to 2 leaves all three as they were.
        Select Case cb_PT1_Back.SelectedIndex
            Case 0 'black
                HumanScreen.Background = Brushes.Black
                Rectangle2.Fill = Brushes.Black
                lblback.Content = "Black"
            Case 1 'white
                HumanScreen.Background = Brushes.White
                Rectangle2.Fill = Brushes.White
                lblback.Content = "White"
            Case 2 'gray
                HumanScreen.Background = Brushes.Gray
                Rectangle2.Fill = Brushes.Gray
                lblback.Content = "Gray"
        End Select

        ' The next-trial label is derived from trial, not tracked separately, so it is always one
        ' more than the current-trial label.
        lblcomnxttrial.Content = trial + 1
        lblcomcurtrial.Content = trial


        ' Now is read twice, once for the date part and once for the time part.
        mydate = Now()
        mytime = Now()
        datestring = Format(mydate, "MM/dd/yyyy")
        ' Hours use the 24-hour format, and hyphens join the parts instead of colons.
        mytimestring = Format(mytime, "HH-mm-ss")
        ' Hyphens replace slashes in the date, so the label reads month-day-year, an @ sign, then
        ' hour-minute-second, all separated by hyphens.
        datestring = datestring.Replace("/", "-")
        lblDateTimeString.Content = datestring & "@" & mytimestring


    End Sub
End Class
