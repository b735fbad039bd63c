' Builds a reinforcement schedule as a string of "1" and "0" characters and manages the .wav file
' chosen for each of four sound slots, A to D. partialreupdate reads the trial count from
' lbltrialsetting and the ratio from cb_Reinforcement, writes one character per trial into
' textboxre, and can pass the result through ShuffleString. For each sound slot, a browse handler
' stores the chosen full path in a My.Settings entry and shows it, and a clear handler overwrites
' that entry with the word "blank". The test handlers for slots A to C play whatever path is
' stored in those settings, so the settings are the only link between choosing a sound and playing
' it.
Imports System.IO
Imports System.IO.Ports
Imports System.Windows
Imports System.Windows.Threading
Imports MahApps.Metro.Controls
Imports Phidget22
Imports System.Windows.Interop
Imports Microsoft.Win32

Partial Public Class PrefTest4
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' Rebuilds textboxre as the schedule string, one character per trial, where "1" marks a
    ''' reinforced trial and "0" an unreinforced one. The combo box index k selects a fixed ratio of
    ''' k + 1: trial i gets "1" when i Mod (k + 1) is 0, so trial 0 is always reinforced. The number
    ''' of "1"s is the trial count divided by the ratio, rounded up; for example, 7 trials on FR3
    ''' gives "1001001", which has three ones.
    ''' </summary>
    Private Sub partialreupdate()

        ' When seqactive is False, the method returns without touching textboxre, so any schedule
        ' already in it is kept as it was.
        If seqactive Then
            ' Cleared first because every case below appends to the current text, and stale
            ' characters would otherwise stay at the front.
            textboxre.Text = ""
            ' make reinforcement schedule
            For i = 0 To lbltrialsetting.Content - 1
                ' The selected index is read again on every pass. An index with no matching case,
                ' such as -1 when nothing is selected, appends nothing, so textboxre ends up
                ' empty.
                Select Case cb_Reinforcement.SelectedIndex

                    ' Continuous reinforcement: every trial gets "1", so 5 trials produce "11111".
                    Case 0 'CRF
                        textboxre.Text = textboxre.Text & "1"
                    Case 1 'FR2
                        ' With ratio 2, the even trials 0, 2 and 4 are reinforced, so 5 trials
                        ' produce "10101".
                        If (i Mod 2 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 2 'FR3
                        ' With ratio 3, trials 0, 3 and 6 are reinforced; 9 trials give
                        ' "100100100".
                        If (i Mod 3 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 3 'FR4
                        If (i Mod 4 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 4 'FR5
                        ' With ratio 5 and 12 trials, trials 0, 5 and 10 are reinforced, giving
                        ' "100001000010".
                        If (i Mod 5 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 5 'FR6
                        If (i Mod 6 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 6 'FR7
                        If (i Mod 7 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 7 'FR8
                        If (i Mod 8 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 8 'FR9
                        If (i Mod 9 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 9 'FR10
                        ' With ratio 10 and 25 trials, only trials 0, 10 and 20 are reinforced:
                        ' three ones followed by runs of nine zeros.
                        If (i Mod 10 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 10 'FR11
                        If (i Mod 11 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 11 'FR12
                        If (i Mod 12 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 12 'FR13
                        If (i Mod 13 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 13 'FR14
                        If (i Mod 14 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 14 'FR15
                        If (i Mod 15 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 15 'FR16
                        If (i Mod 16 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 16 'FR17
                        If (i Mod 17 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 17 'FR18
                        If (i Mod 18 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 18 'FR19
                        If (i Mod 19 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 19 'FR20
                        ' With ratio 20 and 30 trials, trials 0 and 20 get "1" and the other 28
                        ' get "0".
                        If (i Mod 20 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 20 'FR21
                        If (i Mod 21 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 21 'FR22
                        If (i Mod 22 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 22 'FR23
                        If (i Mod 23 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 23 'FR24
                        If (i Mod 24 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 24 'FR25
                        If (i Mod 25 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 25 'FR26
                        If (i Mod 26 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 26 'FR27
                        If (i Mod 27 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 27 'FR28
                        If (i Mod 28 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 28 'FR29
                        If (i Mod 29 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 29 'FR30
                        If (i Mod 30 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 30 'FR31
                        If (i Mod 31 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 31 'FR32
                        ' When the trial count is below the ratio, as with 30 trials on FR32, only
                        ' trial 0 is reinforced.
                        If (i Mod 32 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 32 'FR33
                        If (i Mod 33 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 33 'FR34
                        If (i Mod 34 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 34 'FR35
                        If (i Mod 35 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 35 'FR36
                        If (i Mod 36 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 36 'FR37
                        If (i Mod 37 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 37 'FR38
                        If (i Mod 38 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 38 'FR39
                        If (i Mod 39 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 39 'FR40
                        If (i Mod 40 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 40 'FR41
                        If (i Mod 41 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 41 'FR42
                        If (i Mod 42 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 42 'FR43
                        If (i Mod 43 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 43 'FR44
                        If (i Mod 44 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 44 'FR45
                        If (i Mod 45 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 45 'FR46
                        If (i Mod 46 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 46 'FR47
                        If (i Mod 47 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 47 'FR48
                        If (i Mod 48 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 48 'FR49
                        If (i Mod 49 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If
                    Case 49 'FR50
                        ' Highest ratio offered. With 50 trials or fewer, the string is a single
                        ' "1" followed by zeros.
                        If (i Mod 50 = 0) = True Then
                            textboxre.Text = textboxre.Text & "1"
                        Else : textboxre.Text = textboxre.Text & "0"
                        End If

                End Select

            Next

            ' Only index 1 of cb_ReinforcementType replaces the fixed pattern with ShuffleString's
            ' result. Any other index keeps the "1"s at exact multiples of the ratio.
            If cb_ReinforcementType.SelectedIndex = 1 Then
                textboxre.Text = ShuffleString(textboxre.Text)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a .wav file for slot A. The full path goes into
    ''' My.Settings.PrefTest_SoundA, which is the value testASound_Click plays later.
    ''' </summary>
    Private Sub bsoundA_Click(sender As Object, e As RoutedEventArgs) Handles bsoundA.Click
        Dim dlg As Microsoft.Win32.OpenFileDialog = New Microsoft.Win32.OpenFileDialog()

        dlg.DefaultExt = ".wav"
        ' The filter limits the dialog to files ending in .wav, and DefaultExt supplies that
        ' extension when the user types a name without one.
        dlg.Filter = "Wav Files (.wav)|*.wav"

        ' ShowDialog returns a nullable Boolean. Cancelling or closing the dialog gives False, so
        ' the setting and both text boxes keep their previous values.
        Dim result = dlg.ShowDialog()

        ' Process open file dialog box results 
        If result = True Then
            Dim filename As String = dlg.FileName

            ' The setting is written before the text boxes, and they then read it back, so the
            ' display always shows what was stored.
            My.Settings.PrefTest_SoundA = filename
            soundAtxt.Text = My.Settings.PrefTest_SoundA
            ' Shows only the file name, taken as the text after the last backslash. For
            ' "C:\sounds\tone.wav" (18 characters, last backslash at index 9), the start is 10 and
            ' the length is 18 − 9 − 1 = 8, which gives "tone.wav". If the path has no backslash,
            ' LastIndexOf returns -1, the start becomes 0, and the whole string is shown.
            soundAnametxt.Text = My.Settings.PrefTest_SoundA.Substring(My.Settings.PrefTest_SoundA.LastIndexOf("\") + 1, My.Settings.PrefTest_SoundA.Length - My.Settings.PrefTest_SoundA.LastIndexOf("\") - 1)

        End If
    End Sub

    ''' <summary>
    ''' Resets slot A by storing the literal word "blank" in place of a path. The name box shows the
    ''' same word instead of being derived from the path.
    ''' </summary>
    Private Sub clearASound_Click(sender As Object, e As RoutedEventArgs) Handles clearASound.Click
        Dim filename As String = "blank"
        My.Settings.PrefTest_SoundA = filename
        soundAtxt.Text = My.Settings.PrefTest_SoundA
        soundAnametxt.Text = "blank"

    End Sub

    ''' <summary>
    ''' Plays the stored slot A path in Background mode, so the call returns at once and the page
    ''' stays responsive while the sound plays.
    ''' </summary>
    Private Sub testASound_Click(sender As Object, e As RoutedEventArgs) Handles testASound.Click
        Try
            ' When the stored value is "blank" or any path that doesn't exist, Play throws. An
            ' unreadable .wav file also ends up in the Catch below.
            My.Computer.Audio.Play(My.Settings.PrefTest_SoundA, AudioPlayMode.Background)
        Catch ex As Exception
            ' Every failure gets the same prompt, and the exception details are discarded.
            MsgBox("Load a sound.")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as slot A, but it reads and writes PrefTest_SoundB and the slot B text boxes.
    ''' Cancelling the dialog leaves all three unchanged.
    ''' </summary>
    Private Sub bsoundB_Click(sender As Object, e As RoutedEventArgs) Handles bsoundB.Click
        Dim dlg As Microsoft.Win32.OpenFileDialog = New Microsoft.Win32.OpenFileDialog()

        dlg.DefaultExt = ".wav"
        dlg.Filter = "Wav Files (.wav)|*.wav"

        Dim result = dlg.ShowDialog()

        ' Process open file dialog box results 
        If result = True Then
            Dim filename As String = dlg.FileName

            My.Settings.PrefTest_SoundB = filename
            soundBtxt.Text = My.Settings.PrefTest_SoundB
            ' The slot B file name is derived the same way, from the text after the last backslash
            ' in the stored path.
            soundBnametxt.Text = My.Settings.PrefTest_SoundB.Substring(My.Settings.PrefTest_SoundB.LastIndexOf("\") + 1, My.Settings.PrefTest_SoundB.Length - My.Settings.PrefTest_SoundB.LastIndexOf("\") - 1)

        End If
    End Sub

    ''' <summary>
    ''' Stores "blank" for slot B, so a later test of slot B fails into its Catch and shows the
    ''' prompt.
    ''' </summary>
    Private Sub clearBSound_Click(sender As Object, e As RoutedEventArgs) Handles clearBSound.Click
        Dim filename As String = "blank"
        My.Settings.PrefTest_SoundB = filename
        soundBtxt.Text = My.Settings.PrefTest_SoundB
        soundBnametxt.Text = "blank"

    End Sub

    ''' <summary>
    ''' Plays PrefTest_SoundB in the background, and any failure shows the same "Load a sound."
    ''' prompt.
    ''' </summary>
    Private Sub testBSound_Click(sender As Object, e As RoutedEventArgs) Handles testBSound.Click
        Try
            My.Computer.Audio.Play(My.Settings.PrefTest_SoundB, AudioPlayMode.Background)
        Catch ex As Exception
            MsgBox("Load a sound.")
        End Try
    End Sub

    ''' <summary>
    ''' Browse handler for slot C, using PrefTest_SoundC and the slot C text boxes.
    ''' </summary>
    Private Sub bsoundC_Click(sender As Object, e As RoutedEventArgs) Handles bsoundC.Click
        Dim dlg As Microsoft.Win32.OpenFileDialog = New Microsoft.Win32.OpenFileDialog()

        dlg.DefaultExt = ".wav"
        dlg.Filter = "Wav Files (.wav)|*.wav"

        Dim result = dlg.ShowDialog()

        ' Process open file dialog box results 
        If result = True Then
            Dim filename As String = dlg.FileName

            ' Only a confirmed dialog reaches this point, so the stored value is always a chosen
            ' file's full path, never an empty string.
            My.Settings.PrefTest_SoundC = filename
            soundCtxt.Text = My.Settings.PrefTest_SoundC
            soundCnametxt.Text = My.Settings.PrefTest_SoundC.Substring(My.Settings.PrefTest_SoundC.LastIndexOf("\") + 1, My.Settings.PrefTest_SoundC.Length - My.Settings.PrefTest_SoundC.LastIndexOf("\") - 1)

        End If
    End Sub

    ''' <summary>
    ''' Clears slot C to "blank" in both the setting and the name box, the same as the other clear
    ''' handlers.
    ''' </summary>
    Private Sub clearCSound_Click(sender As Object, e As RoutedEventArgs) Handles clearCSound.Click
        Dim filename As String = "blank"
        My.Settings.PrefTest_SoundC = filename
        soundCtxt.Text = My.Settings.PrefTest_SoundC
        soundCnametxt.Text = "blank"

    End Sub

    ''' <summary>
    ''' Plays PrefTest_SoundC in the background, and any failure, including the "blank" value, shows
    ''' the prompt.
    ''' </summary>
    Private Sub testCSound_Click(sender As Object, e As RoutedEventArgs) Handles testCSound.Click
        Try
            My.Computer.Audio.Play(My.Settings.PrefTest_SoundC, AudioPlayMode.Background)
        Catch ex As Exception
            MsgBox("Load a sound.")
        End Try
    End Sub

    ''' <summary>
    ''' Browse handler for slot D. It stores the chosen path in PrefTest_SoundD and shows it in the
    ''' slot D text boxes.
    ''' </summary>
    Private Sub bsoundD_Click(sender As Object, e As RoutedEventArgs) Handles bsoundD.Click
        Dim dlg As Microsoft.Win32.OpenFileDialog = New Microsoft.Win32.OpenFileDialog()

        dlg.DefaultExt = ".wav"
        dlg.Filter = "Wav Files (.wav)|*.wav"

        Dim result = dlg.ShowDialog()

        ' Process open file dialog box results 
        If result = True Then
            Dim filename As String = dlg.FileName

            My.Settings.PrefTest_SoundD = filename
            soundDtxt.Text = My.Settings.PrefTest_SoundD
            ' Same last-backslash extraction as the other slots, so a full path such as
            ' "D:\a\b.wav" shows as "b.wav".
            soundDnametxt.Text = My.Settings.PrefTest_SoundD.Substring(My.Settings.PrefTest_SoundD.LastIndexOf("\") + 1, My.Settings.PrefTest_SoundD.Length - My.Settings.PrefTest_SoundD.LastIndexOf("\") - 1)

        End If
    End Sub

    ''' <summary>
    ''' Resets slot D to "blank", which replaces any chosen path in PrefTest_SoundD.
    ''' </summary>
    Private Sub clearDSound_Click(sender As Object, e As RoutedEventArgs) Handles clearDSound.Click
        Dim filename As String = "blank"
        My.Settings.PrefTest_SoundD = filename
        soundDtxt.Text = My.Settings.PrefTest_SoundD
        soundDnametxt.Text = "blank"

    End Sub


End Class
