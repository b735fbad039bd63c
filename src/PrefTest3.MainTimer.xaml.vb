' Keeps a test page's status labels and stimulus layout in step with its operator controls, once
' per main timer tick. A single routine reads combo boxes, radio buttons and divider check boxes.
' It writes derived values into shared page fields (ITI, bezel, stateindex, AB5shuffle), into the
' pt3_ABProduct user setting, and into the visibility of borders and connector lines. Every value
' is recomputed from the current control state on each call, so repeated ticks with unchanged
' controls leave the fields the same. The trial counter and stopwatches it displays are advanced
' by other code in the class; this routine only reports them and copies the trial number into
' QueCurrentTrial.
Imports System.ComponentModel '(INotifyPropertyChanged)
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports Phidget22
Imports Phidget22.Events
Imports MahApps.Metro.Controls.Dialogs
Imports Microsoft.Expression.Shapes
Imports System.Windows.Interop


Partial Public Class PrefTest3
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' Reads and writes WPF controls directly, so it has to run on the UI thread. It has no early
    ''' exits, so every block below runs on each tick and in this order. The stateindex switch
    ''' further down depends on the radio-button blocks having already run in the same call.
    ''' </summary>
    Private Sub maintimer()
        ' updates the items at whatever the main timer tic is set at.
        lblITIcounter.Content = feedticks * 100
        lblrecipient.Content = cb_pt3_RecID.Text
        ' Read before the stateindex switch further down rewrites pt3_ABProduct. After the
        ' position or divider controls change, this label shows the previous tick's count and
        ' catches up on the next tick.
        lblpt3ABProduct.Content = My.Settings.pt3_ABProduct
        lblSubject.Content = subject.Text
        lbltrialnum.Content = trial
        QueCurrentTrial = trial ' this is set so it can communicate with the arduino
        ' Each reaction-time label updates only while its stopwatch is running. Once the watch
        ' stops, the label keeps the value from the last tick it ran, not the exact stop time.
        If ResponseWatch.IsRunning Then lblFirstRT.Content = ResponseWatch.ElapsedMilliseconds
        If ResponseWatch2.IsRunning Then lblSecondRT.Content = ResponseWatch2.ElapsedMilliseconds
        ' Maps the list position to ITI as (index + 3) × 10, and the label shows ITI × 100. For
        ' example, index 4 gives ITI 70 and a label of 7000. An index outside 0 to 17, such as -1
        ' when nothing is selected, matches no case, so ITI and the label keep their last values.
        ' A new list entry needs a matching case here.
        Select Case cb_pt3_ITI.SelectedIndex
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
        ' set bezel size based on reward ellipse size.
        Select Case Dot.Width
            ' Sets bezel to half the Dot width for the eight listed widths; a width of 300 gives
            ' 150. Width is a Double compared for exact equality, so any other width (325, or NaN
            ' when the width is left to layout) leaves bezel at its previous value.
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
        ' will change the state upon click.
        If (RB_PT3_1.IsChecked = True) Then
            ' One position means no dividers apply. All three divider boxes are cleared as well as
            ' disabled, so a later switch to more positions starts with none of them checked.
            stateindex = "A"
            Line12.Visibility = Visibility.Hidden
            Line23.Visibility = Visibility.Hidden
            Line34.Visibility = Visibility.Hidden
            CB12_Divider.IsEnabled = False
            CB23_Divider.IsEnabled = False
            CB34_Divider.IsEnabled = False
            CB12_Divider.IsChecked = False
            CB23_Divider.IsChecked = False
            CB34_Divider.IsChecked = False
            ' The "A" case below writes this same value again, so this assignment does not change
            ' the outcome of the tick.
            My.Settings.pt3_ABProduct = 1
            ' Each mode shows exactly one of the four PT3_Border elements, matching the number of
            ' positions selected.
            PT3_Border1.Visibility = Visibility.Visible
            PT3_Border2.Visibility = Visibility.Hidden
            PT3_Border3.Visibility = Visibility.Hidden
            PT3_Border4.Visibility = Visibility.Hidden

        End If
        ' Two positions means only the 1-2 divider is usable. Unlike mode one, CB12_Divider is not
        ' cleared here, so any earlier checked state carries over.
        If (RB_PT3_2.IsChecked = True) Then
            Line23.Visibility = Visibility.Hidden
            Line34.Visibility = Visibility.Hidden
            CB12_Divider.IsEnabled = True
            CB23_Divider.IsEnabled = False
            CB34_Divider.IsEnabled = False
            CB23_Divider.IsChecked = False
            CB34_Divider.IsChecked = False

            PT3_Border1.Visibility = Visibility.Hidden
            PT3_Border2.Visibility = Visibility.Visible
            PT3_Border3.Visibility = Visibility.Hidden
            PT3_Border4.Visibility = Visibility.Hidden
            ' IsChecked is a nullable Boolean, so an indeterminate (Nothing) value falls to the
            ' Else branch and gives state B.
            If CB12_Divider.IsChecked Then
                Line12.Visibility = Visibility.Visible
                stateindex = "C"

            Else
                Line12.Visibility = Visibility.Hidden
                stateindex = "B"


            End If
        End If
        ' Three positions means dividers 1-2 and 2-3 are usable and 3-4 is cleared. The two usable
        ' boxes give four combinations, mapped to D through G.
        If (RB_PT3_3.IsChecked = True) Then
            Line34.Visibility = Visibility.Hidden

            PT3_Border1.Visibility = Visibility.Hidden
            PT3_Border2.Visibility = Visibility.Hidden
            PT3_Border3.Visibility = Visibility.Visible
            PT3_Border4.Visibility = Visibility.Hidden
            CB12_Divider.IsEnabled = True
            CB23_Divider.IsEnabled = True
            CB34_Divider.IsEnabled = False
            CB34_Divider.IsChecked = False
            If CB12_Divider.IsChecked Then
                Line12.Visibility = Visibility.Visible
            Else
                Line12.Visibility = Visibility.Hidden
            End If
            If CB23_Divider.IsChecked Then
                Line23.Visibility = Visibility.Visible
            Else
                Line23.Visibility = Visibility.Hidden
            End If
            ' These four tests are mutually exclusive, so at most one of them assigns stateindex.
            ' They compare nullable values with = True and = False; if a box were indeterminate,
            ' none would match and stateindex would keep its earlier value.
            If CB12_Divider.IsChecked = False And CB23_Divider.IsChecked = False Then
                stateindex = "D"
            End If
            If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = False Then
                stateindex = "E"
            End If
            If CB12_Divider.IsChecked = False And CB23_Divider.IsChecked = True Then
                stateindex = "F"
            End If
            If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = True Then
                stateindex = "G"
            End If
        End If
        ' Four positions means all three dividers are usable and none is cleared, which gives
        ' eight combinations mapped to H through O.
        If (RB_PT3_4.IsChecked = True) Then
            PT3_Border1.Visibility = Visibility.Hidden
            PT3_Border2.Visibility = Visibility.Hidden
            PT3_Border3.Visibility = Visibility.Hidden
            PT3_Border4.Visibility = Visibility.Visible
            CB12_Divider.IsEnabled = True
            CB23_Divider.IsEnabled = True
            CB34_Divider.IsEnabled = True
            If CB12_Divider.IsChecked Then
                Line12.Visibility = Visibility.Visible
            Else
                Line12.Visibility = Visibility.Hidden
            End If
            If CB23_Divider.IsChecked Then
                Line23.Visibility = Visibility.Visible
            Else
                Line23.Visibility = Visibility.Hidden
            End If
            If CB34_Divider.IsChecked Then
                Line34.Visibility = Visibility.Visible
            Else
                Line34.Visibility = Visibility.Hidden
            End If
            ' Letter order: H has no dividers; I, J and K have one divider each (1-2, 2-3, 3-4);
            ' L, M and N have two; O has all three.
            If CB12_Divider.IsChecked = False And CB23_Divider.IsChecked = False And CB34_Divider.IsChecked = False Then
                stateindex = "H"
            End If
            If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = False And CB34_Divider.IsChecked = False Then
                stateindex = "I"
            End If
            If CB12_Divider.IsChecked = False And CB23_Divider.IsChecked = True And CB34_Divider.IsChecked = False Then
                stateindex = "J"
            End If
            If CB12_Divider.IsChecked = False And CB23_Divider.IsChecked = False And CB34_Divider.IsChecked = True Then
                stateindex = "K"
            End If
            If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = True And CB34_Divider.IsChecked = False Then
                stateindex = "L"
            End If

            If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = False And CB34_Divider.IsChecked = True Then
                stateindex = "M"
            End If
            If CB12_Divider.IsChecked = False And CB23_Divider.IsChecked = True And CB34_Divider.IsChecked = True Then
                stateindex = "N"
            End If
            If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = True And CB34_Divider.IsChecked = True Then
                stateindex = "O"
            End If

        End If


        ' Each radio block is tested on its own. If none is checked, stateindex keeps last tick's
        ' value; if several were checked, the last block tested wins. Each letter fixes which A
        ' item may pair with which B item. The dividers split the positions into groups, and Ai
        ' may pair with Bj only when i and j are in the same group. The pair count stored in
        ' pt3_ABProduct is therefore the sum of the squared group sizes. Each LineAiBj is visible
        ' exactly when its pair is in AB5shuffle.
        Select Case stateindex
            Case "A"
                My.Settings.pt3_ABProduct = 1
                ' A new array is assigned to AB5shuffle on every tick, replacing the array it held
                ' before. Each entry has the form "A<i>B<j>.", including the trailing period.
                AB5shuffle = New String() {"A1B1."}

                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Hidden
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden
                LineA2B1.Visibility = Visibility.Hidden
                LineA2B2.Visibility = Visibility.Hidden
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden
                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Hidden
                LineA3B4.Visibility = Visibility.Hidden
                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Hidden
            Case "B"
                My.Settings.pt3_ABProduct = 4
                ' State B is two positions with no divider, which is one group {1,2}. That gives
                ' 2² = 4 pairs, and all four lines from A1 and A2 to B1 and B2 are shown.
                AB5shuffle = New String() {"A1B1.", "A1B2.", "A2B1.", "A2B2."}

                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Visible
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden
                LineA2B1.Visibility = Visibility.Visible
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden
                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Hidden
                LineA3B4.Visibility = Visibility.Hidden
                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Hidden
            Case "C"
                My.Settings.pt3_ABProduct = 2
                ' State C uses the 1-2 divider, which splits the positions into {1} and {2}. Only
                ' the matching pairs remain: 1 + 1 = 2.
                AB5shuffle = New String() {"A1B1.", "A2B2."}

                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Hidden
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden
                LineA2B1.Visibility = Visibility.Hidden
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden
                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Hidden
                LineA3B4.Visibility = Visibility.Hidden
                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Hidden
            Case "D"
                My.Settings.pt3_ABProduct = 9
                ' State D is three positions in one group, giving 3² = 9 pairs. Every line that
                ' touches position 4 stays hidden.
                AB5shuffle = New String() {"A1B1.", "A1B2.", "A1B3.", "A2B1.", "A2B2.", "A2B3.", "A3B1.", "A3B2.", "A3B3."}

                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Visible
                LineA1B3.Visibility = Visibility.Visible
                LineA1B4.Visibility = Visibility.Hidden
                LineA2B1.Visibility = Visibility.Visible
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Visible
                LineA2B4.Visibility = Visibility.Hidden
                LineA3B1.Visibility = Visibility.Visible
                LineA3B2.Visibility = Visibility.Visible
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Hidden
                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Hidden
            Case "E"
                My.Settings.pt3_ABProduct = 5
                ' State E is the worked case: the 1-2 divider gives groups {1} and {2,3}, so 1 + 4
                ' = 5 pairs.
                AB5shuffle = New String() {"A1B1.", "A2B2.", "A2B3.", "A3B2.", "A3B3."}

                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Hidden
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden
                LineA2B1.Visibility = Visibility.Hidden
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Visible
                LineA2B4.Visibility = Visibility.Hidden
                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Visible
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Hidden
                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Hidden
            Case "F"
                My.Settings.pt3_ABProduct = 5
                ' State F uses the 2-3 divider, giving groups {1,2} and {3} and 4 + 1 = 5 pairs.
                ' That is the same count as E with different pairs, so pt3_ABProduct alone does
                ' not identify the layout.
                AB5shuffle = New String() {"A1B1.", "A1B2.", "A2B1.", "A2B2.", "A3B3."}

                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Visible
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden
                LineA2B1.Visibility = Visibility.Visible
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden
                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Hidden
                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Hidden
            Case "G"
                My.Settings.pt3_ABProduct = 3
                ' State G has both dividers, which makes three single-position groups. Only the
                ' diagonal pairs remain, 3 in all.
                AB5shuffle = New String() {"A1B1.", "A2B2.", "A3B3."}

                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Hidden
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden
                LineA2B1.Visibility = Visibility.Hidden
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden
                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Hidden
                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Hidden
            Case "H"
                My.Settings.pt3_ABProduct = 16
                ' State H is four positions with no divider: 4² = 16 pairs, and every line is
                ' shown.
                AB5shuffle = New String() {"A1B1.", "A1B2.", "A1B3.", "A1B4.", "A2B1.", "A2B2.", "A2B3.", "A2B4.", "A3B1.", "A3B2.", "A3B3.", "A3B4.", "A4B1.", "A4B2.", "A4B3.", "A4B4."}

                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Visible
                LineA1B3.Visibility = Visibility.Visible
                LineA1B4.Visibility = Visibility.Visible
                LineA2B1.Visibility = Visibility.Visible
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Visible
                LineA2B4.Visibility = Visibility.Visible
                LineA3B1.Visibility = Visibility.Visible
                LineA3B2.Visibility = Visibility.Visible
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Visible
                LineA4B1.Visibility = Visibility.Visible
                LineA4B2.Visibility = Visibility.Visible
                LineA4B3.Visibility = Visibility.Visible
                LineA4B4.Visibility = Visibility.Visible
            Case "I"
                My.Settings.pt3_ABProduct = 10
                AB5shuffle = New String() {"A1B1.", "A2B2.", "A2B3.", "A2B4.", "A3B2.", "A3B3.", "A3B4.", "A4B2.", "A4B3.", "A4B4."}

                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Hidden
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden
                LineA2B1.Visibility = Visibility.Hidden
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Visible
                LineA2B4.Visibility = Visibility.Visible
                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Visible
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Visible
                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Visible
                LineA4B3.Visibility = Visibility.Visible
                LineA4B4.Visibility = Visibility.Visible
            Case "J"
                My.Settings.pt3_ABProduct = 8
                ' State J has groups {1,2} and {3,4}, giving 4 + 4 = 8 pairs.
                AB5shuffle = New String() {"A1B1.", "A1B2.", "A2B1.", "A2B2.", "A3B3.", "A3B4.", "A4B3.", "A4B4."}

                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Visible
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden
                LineA2B1.Visibility = Visibility.Visible
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden
                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Visible
                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Visible
                LineA4B4.Visibility = Visibility.Visible
            Case "K"
                My.Settings.pt3_ABProduct = 10
                ' State K has groups {1,2,3} and {4}, giving 9 + 1 = 10 pairs. That matches I's
                ' count with the split on the other side.
                AB5shuffle = New String() {"A1B1.", "A1B2.", "A1B3.", "A2B1.", "A2B2.", "A2B3.", "A3B1.", "A3B2.", "A3B3.", "A4B4."}

                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Visible
                LineA1B3.Visibility = Visibility.Visible
                LineA1B4.Visibility = Visibility.Hidden
                LineA2B1.Visibility = Visibility.Visible
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Visible
                LineA2B4.Visibility = Visibility.Hidden
                LineA3B1.Visibility = Visibility.Visible
                LineA3B2.Visibility = Visibility.Visible
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Hidden
                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Visible
            Case "L"
                My.Settings.pt3_ABProduct = 6
                ' State L has groups {1}, {2} and {3,4}, giving 1 + 1 + 4 = 6 pairs.
                AB5shuffle = New String() {"A1B1.", "A2B2.", "A3B3.", "A3B4.", "A4B3.", "A4B4."}

                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Hidden
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden
                LineA2B1.Visibility = Visibility.Hidden
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden
                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Visible
                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Visible
                LineA4B4.Visibility = Visibility.Visible
            Case "M"
                My.Settings.pt3_ABProduct = 6
                ' State M has groups {1}, {2,3} and {4}. That is also 6 pairs, with the group of
                ' two in the middle.
                AB5shuffle = New String() {"A1B1.", "A2B2.", "A2B3.", "A3B2.", "A3B3.", "A4B4."}

                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Hidden
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden
                LineA2B1.Visibility = Visibility.Hidden
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Visible
                LineA2B4.Visibility = Visibility.Hidden
                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Visible
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Hidden
                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Visible
            Case "N"
                My.Settings.pt3_ABProduct = 6
                ' State N has groups {1,2}, {3} and {4}. That is also 6 pairs, with the group of
                ' two first.
                AB5shuffle = New String() {"A1B1.", "A1B2.", "A2B1.", "A2B2.", "A3B3.", "A4B4."}

                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Visible
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden
                LineA2B1.Visibility = Visibility.Visible
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden
                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Hidden
                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Visible
            Case "O"
                My.Settings.pt3_ABProduct = 4
                ' State O has four single-position groups, so only the four diagonal pairs remain.
                AB5shuffle = New String() {"A1B1.", "A2B2.", "A3B3.", "A4B4."}

                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Hidden
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden
                LineA2B1.Visibility = Visibility.Hidden
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden
                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Hidden
                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Visible
        End Select

        ' change background color. Fill color of the reward ellipse so it sets it consistently.
        Select Case cb_PT3_Back.SelectedIndex
            ' Handles background indexes 0 to 2. The same brush goes to the screen background and
            ' to Rectangle2, so the rectangle always matches the background it sits on. Any other
            ' index keeps the previous colours and label text.
            Case 0
                HumanScreen.Background = Brushes.Black
                Rectangle2.Fill = Brushes.Black
                lblback.Content = "Black"
            Case 1
                HumanScreen.Background = Brushes.White
                Rectangle2.Fill = Brushes.White
                lblback.Content = "White"
            Case 2
                HumanScreen.Background = Brushes.Gray
                Rectangle2.Fill = Brushes.Gray
                lblback.Content = "Gray"
        End Select
        ' Both labels are derived from the trial field on every tick. The "next" value is simply
        ' trial + 1.
        lblcomnxttrial.Content = trial + 1
        lblcomcurtrial.Content = trial

        ' This chunk will assign values to the date string.
        mydate = Now()

        ' mydate and mytime come from two separate Now() calls. Only the date part of the first
        ' and the time part of the second are used below.
        mytime = Now()
        ' These are .NET custom date patterns, where "MM" means month and "mm" means minutes. The
        ' time pattern uses hyphens, so it contains no colons or slashes.
        datestring = Format(mydate, "MM/dd/yyyy")
        mytimestring = Format(mytime, "HH-mm-ss")

        ' the '/' cause the message file to skip to next line and this screws up
        ' the format for processing, so I'm changing them to dash for now. 
        ' This might be a problem when creating the folder because "/"
        ' implies a subdirectory.
        datestring = datestring.Replace("/", "-")
        ' Builds the label as month-day-year, then "@", then hour-minute-second, all separated by
        ' dashes. It must come after the Replace above because it reads the rewritten datestring.
        lblDateTimeString.Content = datestring & "@" & mytimestring
    End Sub

End Class
