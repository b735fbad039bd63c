' Builds the per-trial reinforcement pattern for the page and shows it in textboxre as a string of
' '1' and '0' characters, one character per trial. Both combo box handlers send control to
' partialreupdate, which rebuilds the whole string from scratch each time. That method acts only
' while the shared seqactive flag is True, and it takes the trial count from the content of
' lbltrialsetting. The index chosen in cb_Reinforcement sets a divisor that marks the trials to
' reinforce. When cb_ReinforcementType has index 1, the finished string is passed through
' ShuffleString before it is shown.
Imports System.Windows.Controls
Imports Phidget22
Imports Phidget22.Events
Imports System.Timers
Imports VB = Microsoft.VisualBasic

Partial Public Class PrefTest5
    Inherits System.Windows.Controls.Page

#Region "Reinforcement Condition"

    ''' <summary>
    ''' The handler does no work of its own. Any change to the schedule choice reruns the full
    ''' build, so the textbox always matches the current pair of selections instead of being edited
    ''' piece by piece.
    ''' </summary>
    Private Sub cb_Reinforcement_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_Reinforcement.SelectionChanged
        'while active, these scripts updates see text string
        Call partialreupdate()
    End Sub
    ''' <summary>
    ''' Switching between output types also reruns the full build instead of reordering the existing
    ''' text. Moving away from index 1 therefore brings back the ordered pattern, because the string
    ''' is regenerated from nothing.
    ''' </summary>
    Private Sub cb_ReinforcementType_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_ReinforcementType.SelectionChanged
        'while active, these scripts updates see text string
        Call partialreupdate()
    End Sub
    ''' <summary>
    ''' Builds N characters, where N is the trial count, and writes '1' for trial t when t Mod
    ''' (index+1) is 0. The number of '1's is N divided by the divisor, rounded up. For example, N =
    ''' 10 with divisor 4 marks t = 0, 4 and 8, which gives 3 ones. Trial 0 is marked whenever a
    ''' case matches.
    ''' </summary>
    Private Sub partialreupdate()
        ' When seqactive is not True, the method returns without touching textboxre, so selections
        ' made then leave whatever text was already there.
        If seqactive = True Then

            ' Clearing first is required because every branch below appends. Without it, each
            ' selection change would add a second pattern onto the previous one.
            textboxre.Text = ""
            ' Content is an Object, so the subtraction relies on Visual Basic's implicit
            ' conversion. Content "12" runs t from 0 to 11 and yields twelve characters. Content
            ' of 0 runs no iterations and leaves the box empty. Content that is not numeric makes
            ' the conversion throw.
            For t = 0 To lbltrialsetting.Content - 1
                ' Index n uses divisor n+1 across cases 0 to 49. An index of -1 (nothing selected)
                ' or one above 49 matches no case, so nothing is appended and the box ends up
                ' empty.
                Select Case cb_Reinforcement.SelectedIndex
                    ' Index 0 is the only case without a Mod test, and every trial is marked. Five
                    ' trials give "11111".
                    Case 0
                        'all correct
                        textboxre.Text = textboxre.Text & "1" 'all correct = 100% reinforcement schedule
                    ' With five trials, t = 0, 1, 2, 3, 4 gives Mod 2 results of 0, 1, 0, 1, 0.
                    ' The text becomes "10101", which is three of five reinforced, because trial 0
                    ' always counts.
                    Case 1 'if corr condition =1
                        '50% correct
                        If (t Mod 2 = 0) = True Then 'if remainder is 0 then 
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    ' With seven trials, t Mod 3 is 0 at t = 0, 3 and 6, which produces "1001001".
                    Case 2
                        '33% correct
                        If (t Mod 3 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 3
                        '25% correct
                        If (t Mod 4 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 4
                        '20% correct
                        If (t Mod 5 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    ' With twelve trials, divisor 6 marks t = 0 and 6 to give "100000100000", two
                    ' of twelve.
                    Case 5
                        '17% correct
                        If (t Mod 6 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 6
                        '14% correct
                        If (t Mod 7 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 7
                        '12.5% correct
                        If (t Mod 8 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 8
                        'one in nine =11%
                        If (t Mod 9 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    ' Index 9 uses divisor 10. Twenty trials mark only t = 0 and t = 10, so the
                    ' text is a '1' followed by nine '0's, written twice.
                    Case 9
                        'one in ten =10%
                        If (t Mod 10 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    ' Index 10 follows the same rule with divisor 11. Eleven trials give one '1'
                    ' followed by ten '0's.
                    Case 10
                        '11 ratio corr
                        If (t Mod 11 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 11
                        'one in 12 correct 8.33
                        If (t Mod 12 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 12
                        'one in 13 correct = 7.7
                        If (t Mod 13 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 13
                        'one in 14 correct 7.1
                        If (t Mod 14 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 14
                        'one in 15 correct 6.67
                        If (t Mod 15 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 15
                        'one in 16 correct = 6.25
                        If (t Mod 16 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 16
                        'one in 17 correct 5.88
                        If (t Mod 17 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 17
                        'one in 18 correct = 5.55
                        If (t Mod 18 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 18
                        'one in 19 correct = 5.2
                        If (t Mod 19 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    ' Once the divisor reaches or passes the trial count, only trial 0 is marked.
                    ' With 20 trials, every index from 19 up produces a single leading '1' and
                    ' nineteen '0's.
                    Case 19
                        'one in 20 correct = 5.0
                        If (t Mod 20 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 20
                        'one in 21 correct
                        If (t Mod 21 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 21
                        'one in 22 correct =4.54/100
                        If (t Mod 22 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 22
                        'one in 23 correct =4.34
                        If (t Mod 23 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 23
                        'one in 24 correct 4.167%
                        If (t Mod 24 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 24
                        'one in 25 correct 4%
                        If (t Mod 25 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 25
                        'one in 26 correct 3.84 %
                        If (t Mod 26 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 26
                        'one in 27 correct 3.7%
                        If (t Mod 27 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 27
                        'one in 28 correct 3.57%
                        If (t Mod 28 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 28
                        'one in 29 correct 3.45%
                        If (t Mod 29 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 29
                        'one in 30 correct 3.33%
                        If (t Mod 30 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    ' The percentages in the case comments hold exactly only when the trial count
                    ' is a multiple of the divisor. With 40 trials and divisor 31, t = 0 and t =
                    ' 31 are marked, which gives 2 of 40, or 5%.
                    Case 30
                        'one in 31 correct 3.22 %
                        If (t Mod 31 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 31
                        'one in 32 correct 3.12 %
                        If (t Mod 32 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 32
                        'one in 33 correct 3.03 %
                        If (t Mod 33 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 33
                        'one in 34 correct 2.94 %
                        If (t Mod 34 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 34
                        'one in 35 correct 2.86 %
                        If (t Mod 35 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 35
                        'one in 36 correct 2.78%
                        If (t Mod 36 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 36
                        'one in 37 correct 2.7%
                        If (t Mod 37 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 37
                        'one in 38 correct 2.63
                        If (t Mod 38 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 38
                        'one in 39 correct 2.56
                        If (t Mod 39 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 39
                        'one in 40 correct 2.5%
                        If (t Mod 40 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 40
                        'one in 41 correct 2.43%
                        If (t Mod 41 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 41
                        'one in 42 correct 2.38%
                        If (t Mod 42 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 42
                        'one in 43 correct 2.33
                        If (t Mod 43 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 43
                        'one in 44 correct 2.27
                        If (t Mod 44 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 44
                        'one in 45 correct 2.22
                        If (t Mod 45 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 45
                        'one in 46 correct 2.17
                        If (t Mod 46 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 46
                        'one in 47 correct 2.12
                        If (t Mod 47 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 47
                        'one in 48 correct 2.08
                        If (t Mod 48 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 48
                        'one in 49 correct 2.04
                        If (t Mod 49 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                    ' Index 49 is the last schedule handled. With divisor 50, any run of up to 50
                    ' trials contains exactly one '1', at the start.
                    Case 49
                        'one in 50 correct 2%
                        If (t Mod 50 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else
                            textboxre.Text = textboxre.Text & "0"
                        End If
                End Select
            Next

            ' Only type index 1 changes the order. Index 0, -1 or any other value keeps the
            ' ordered pattern, where the '1's fall on multiples of the divisor.
            If cb_ReinforcementType.SelectedIndex = 1 Then
                ' This step runs after the loop because the pattern has to be complete first. The
                ' result of ShuffleString replaces the text, and each rebuild starts again from
                ' the ordered string instead of reusing an earlier result.
                textboxre.Text = ShuffleString(textboxre.Text)
            End If
        End If
    End Sub

#End Region

End Class
