' Closes out a trial. Unless the trial was flagged as forced-correct, it appends one
' comma-separated row of trial labels, combo-box settings and session values to DataBox and calls
' RecordData. After a 100 ms pause it clears that flag. On reward trials it sets the Pelletgo
' setting and plays the sound tied to the chosen stimulus. It then sets ITIFlag, can paint g and
' HumanScreen in the chosen stimulus's color, runs the inter-trial routine that matches the
' choice, and starts ITIWatch.
Imports Imaging = System.Windows.Media.Imaging
Imports Media = System.Windows.Media
Imports Microsoft.Win32
Imports Phidget22
Imports System.Data.SqlClient
Imports System.Windows.Threading
Imports System.Windows.Media.Animation
Imports System.Windows.Controls.Primitives
Imports Phidget22.Events


Partial Public Class PrefTest4
    Inherits System.Windows.Controls.Page



    ''' <summary>
    ''' Awaitable 100 ms pause. The await hands the UI thread back instead of blocking it.
    ''' </summary>
    Private Async Function Delay1() As Task
        Await Task.Delay(100)
    End Function
    ''' <summary>
    ''' Because this is an Async Sub, callers cannot await it. Control returns to the caller at the
    ''' first Await, so the reward, color and ITI steps run later, after the 100 ms pause has
    ''' finished.
    ''' </summary>
    Public Async Sub TrialFinish()
        ' A trial with forcecorrectflag set to True writes no row and skips RecordData. The flag
        ' is still cleared below, so only the current trial is left out.
        If forcecorrectflag = False Then
            ' Column order here defines the row layout: timestamp and IDs first, the fixed value
            ' "290" in column eight, then stimulus, timing, combo settings, stimulus positions,
            ' choice, RT, reward, session fields and the sound name. The trailing newline keeps
            ' each trial on its own line.
            DataBox.Text = DataBox.Text & lbltrialtimestamp.Content & "," & lblcompid.Content & "," & lblTask.Content & "," & lblSubject.Content & "," & lblstimfile.Content & "," & lblseqfile.Content & "," & lbltrialnum.Content & "," &
                "290" & "," & lblstimnumber.Content & "," & lblMTL.Content & "," & lblITI.Content & "," & cb_Reinforcement.Text.ToString & "," & cb_ReinforcementType.Text.ToString & "," & cb_Background.Text.ToString & "," & cb_Placement.Text.ToString & "," & lblStimA.Content & "," & lblStimB.Content & "," & lblStimC.Content & "," & lblStimD.Content & "," & lblStimAx.Content & "," & lblStimBx.Content & "," & lblStimCx.Content & "," & lblStimDx.Content & "," & lblStimChoice.Content & "," & lblRT.Content & "," & lblRewardTrial.Content & "," & PIV_Experimenter & "," & PIV_Location & "," & PIV_Crowdsize & "," & PIV_CrowdActivity & "," & PIV_Weather & "," & PIV_Temperature & "," & My.Settings.Sound0Name & vbNewLine
            ' Runs only in the same branch that appended a row, so it is never called for a
            ' skipped forced-correct trial.
            RecordData()
        End If

        ' The flag is still set during this pause and is cleared only once the pause is over.
        Await Delay1()


        ' Resetting here means the next trial is logged unless something sets the flag again.
        forcecorrectflag = False

        ' Keeps the newest row visible, even when no row was added.
        DataBox.ScrollToEnd()
        ' Content is an Object, so this is a late-bound comparison with 1. Any other content,
        ' including empty content, skips both the pellet flag and the sound.
        If lblRewardTrial.Content = 1 Then
            ' Raised before the sound attempt, so it is set even if playback fails.
            My.Settings.Pelletgo = True
            ' Any exception from playback, such as a bad path in a sound setting, is swallowed so
            ' the trial still goes on to the ITI.
            Try

                ' Only "A" through "D" have a sound. "-" or any other choice plays nothing, even
                ' on a reward trial.
                Select Case lblstimchoice1.Content

                    Case "A"

                        ' Background mode returns at once, so the sound overlaps the ITI setup
                        ' that follows.
                        My.Computer.Audio.Play(My.Settings.PrefTest_SoundA, AudioPlayMode.Background)
                    Case "B"

                        My.Computer.Audio.Play(My.Settings.PrefTest_SoundB, AudioPlayMode.Background)
                    Case "C"

                        My.Computer.Audio.Play(My.Settings.PrefTest_SoundC, AudioPlayMode.Background)
                    Case "D"

                        My.Computer.Audio.Play(My.Settings.PrefTest_SoundD, AudioPlayMode.Background)
                End Select
            Catch ex As Exception

            End Try

        End If

        ' Set before any ITI routine is called, so the flag is already True while those routines
        ' run.
        ITIFlag = True
        ' IsChecked is a nullable Boolean. Both unchecked and indeterminate leave the backgrounds
        ' as they are.
        If checkbox_ITIColor.IsChecked = True Then
            Select Case lblstimchoice1.Content
                Case "A"
                    ' Indexes 0 to 8 map to Red, Orange, Yellow, Green, Blue, Purple, Black, Gray
                    ' and White, in that order. For example, index 4 paints both g and HumanScreen
                    ' blue. An index of -1 (nothing selected) or any other unlisted index changes
                    ' neither background.
                    Select Case cb_A_color.SelectedIndex
                        Case 0
                            g.Background = Media.Brushes.Red
                            HumanScreen.Background = Media.Brushes.Red
                        Case 1
                            g.Background = Media.Brushes.Orange
                            HumanScreen.Background = Media.Brushes.Orange
                        Case 2
                            g.Background = Media.Brushes.Yellow
                            HumanScreen.Background = Media.Brushes.Yellow
                        Case 3
                            g.Background = Media.Brushes.Green
                            HumanScreen.Background = Media.Brushes.Green
                        Case 4
                            g.Background = Media.Brushes.Blue
                            HumanScreen.Background = Media.Brushes.Blue
                        Case 5
                            g.Background = Media.Brushes.Purple
                            HumanScreen.Background = Media.Brushes.Purple
                        Case 6
                            g.Background = Media.Brushes.Black
                            HumanScreen.Background = Media.Brushes.Black
                        Case 7
                            g.Background = Media.Brushes.Gray
                            HumanScreen.Background = Media.Brushes.Gray
                        Case 8
                            g.Background = Media.Brushes.White
                            HumanScreen.Background = Media.Brushes.White
                    End Select
                Case "B"
                    ' Same nine-color mapping as for A, read from stimulus B's combo box.
                    Select Case cb_B_color.SelectedIndex
                        Case 0
                            g.Background = Media.Brushes.Red
                            HumanScreen.Background = Media.Brushes.Red
                        Case 1
                            g.Background = Media.Brushes.Orange
                            HumanScreen.Background = Media.Brushes.Orange
                        Case 2
                            g.Background = Media.Brushes.Yellow
                            HumanScreen.Background = Media.Brushes.Yellow
                        Case 3
                            g.Background = Media.Brushes.Green
                            HumanScreen.Background = Media.Brushes.Green
                        Case 4
                            g.Background = Media.Brushes.Blue
                            HumanScreen.Background = Media.Brushes.Blue
                        Case 5
                            g.Background = Media.Brushes.Purple
                            HumanScreen.Background = Media.Brushes.Purple
                        Case 6
                            g.Background = Media.Brushes.Black
                            HumanScreen.Background = Media.Brushes.Black
                        Case 7
                            g.Background = Media.Brushes.Gray
                            HumanScreen.Background = Media.Brushes.Gray
                        Case 8
                            g.Background = Media.Brushes.White
                            HumanScreen.Background = Media.Brushes.White
                    End Select
                Case "C"
                    ' Same mapping again, from stimulus C's combo box.
                    Select Case cb_C_color.SelectedIndex
                        Case 0
                            g.Background = Media.Brushes.Red
                            HumanScreen.Background = Media.Brushes.Red
                        Case 1
                            g.Background = Media.Brushes.Orange
                            HumanScreen.Background = Media.Brushes.Orange
                        Case 2
                            g.Background = Media.Brushes.Yellow
                            HumanScreen.Background = Media.Brushes.Yellow
                        Case 3
                            g.Background = Media.Brushes.Green
                            HumanScreen.Background = Media.Brushes.Green
                        Case 4
                            g.Background = Media.Brushes.Blue
                            HumanScreen.Background = Media.Brushes.Blue
                        Case 5
                            g.Background = Media.Brushes.Purple
                            HumanScreen.Background = Media.Brushes.Purple
                        Case 6
                            g.Background = Media.Brushes.Black
                            HumanScreen.Background = Media.Brushes.Black
                        Case 7
                            g.Background = Media.Brushes.Gray
                            HumanScreen.Background = Media.Brushes.Gray
                        Case 8
                            g.Background = Media.Brushes.White
                            HumanScreen.Background = Media.Brushes.White
                    End Select
                Case "D"
                    ' Same mapping again, from stimulus D's combo box.
                    Select Case cb_D_color.SelectedIndex
                        Case 0
                            g.Background = Media.Brushes.Red
                            HumanScreen.Background = Media.Brushes.Red
                        Case 1
                            g.Background = Media.Brushes.Orange
                            HumanScreen.Background = Media.Brushes.Orange
                        Case 2
                            g.Background = Media.Brushes.Yellow
                            HumanScreen.Background = Media.Brushes.Yellow
                        Case 3
                            g.Background = Media.Brushes.Green
                            HumanScreen.Background = Media.Brushes.Green
                        Case 4
                            g.Background = Media.Brushes.Blue
                            HumanScreen.Background = Media.Brushes.Blue
                        Case 5
                            g.Background = Media.Brushes.Purple
                            HumanScreen.Background = Media.Brushes.Purple
                        Case 6
                            g.Background = Media.Brushes.Black
                            HumanScreen.Background = Media.Brushes.Black
                        Case 7
                            g.Background = Media.Brushes.Gray
                            HumanScreen.Background = Media.Brushes.Gray
                        Case 8
                            g.Background = Media.Brushes.White
                            HumanScreen.Background = Media.Brushes.White
                    End Select
            End Select
        End If
        ' Each choice gets its own ITI routine, and "-" goes to RunITIFC. A choice outside these
        ' five values runs no routine, but ITIWatch is still started.
        Select Case lblstimchoice1.Content
            Case "A"

                RunITIA()
            Case "B"


                RunITIB()
            Case "C"

                RunITIC()
            Case "D"


                RunITID()
            Case "-"


                RunITIFC()
        End Select
        ' Reached on every path through the Select above, and only after the chosen routine's call
        ' has returned.
        ITIWatch.Start()
    End Sub

    ''' <summary>
    ''' Awaitable 3000 ms pause, thirty times the length of Delay1.
    ''' </summary>
    Private Async Function DelayFC() As Task
        Await Task.Delay(3000)
    End Function
End Class
