' Handles experimenter controls on this task page and records trial data. Force_Click appends
' result lines to DataBox, and Save_Click writes that text to a file. RecordData copies the
' current labels, combo box choices and PIV_ values into one of six arrays, chosen by
' CurrentQuePosition, at row trial. Clear_Click resets the shared trial counter, ResponseWatch and
' blackout. Because that reset leaves blackout odd, Force_Click does nothing until other code
' makes it even. Mouse movement right of x=1920 moves GridCH at 0.46 scale and can hide the cursor
' there.
Imports System
Imports System.Windows.Threading
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports Phidget22
Imports Phidget22.Events

Partial Public Class PrefTest4
    Inherits System.Windows.Controls.Page

#Region "ROUGH STUFF"
    ''' <summary>
    ''' Plays the file path stored in PrefTest_SoundD in the background, so the click returns at
    ''' once. Any exception from Play, such as an unset or missing file, is caught and replaced by a
    ''' prompt to load a sound.
    ''' </summary>
    Private Sub testDSound_Click(sender As Object, e As RoutedEventArgs) Handles testDSound.Click
        Try
            My.Computer.Audio.Play(My.Settings.PrefTest_SoundD, AudioPlayMode.Background)
        Catch ex As Exception
            MsgBox("Load a sound.")
        End Try
    End Sub

    ''' <summary>
    ''' Only DataBox's text is written. Nothing from the T1Data–T6Data arrays filled by RecordData
    ''' reaches the file here.
    ''' </summary>
    Private Sub Save_Click(sender As Object, e As RoutedEventArgs) 'Record data to text file using StreamWriter on save button click

        Dim sfd As New Microsoft.Win32.SaveFileDialog()
        sfd.Filter = "txt files (*.txt)|*.txt" ' Filter files by extension
        sfd.FilterIndex = 2 'sets filter to .txt
        sfd.RestoreDirectory = True
        ' The label's Content is joined as text after the fixed prefix to suggest a default name.
        sfd.FileName = "AdvPrefFC_" & lbldbtimestring.Content 'sets filename
        ' ShowDialog returns a Nullable Boolean: True on Save and False on Cancel.
        ' GetValueOrDefault below also turns Nothing into False, so only a confirmed save writes.
        Dim saved As Boolean? = sfd.ShowDialog()

        If saved.GetValueOrDefault() AndAlso sfd.FileName <> "" Then 'wait until save window is closed on save button click
            'Save data from data box as one string
            Dim fs As String = sfd.FileName
            Dim radat As String = DataBox.Text
            ' WriteAllText replaces any existing file of that name rather than appending. An IO
            ' failure here is not caught and leaves the handler as an exception.
            File.WriteAllText(fs, radat)
        End If
    End Sub

#End Region

#Region "Settings Window Events"
#Region "[!] Clear Button"
    ''' <summary>
    ''' Returns the page to its pre-run state: the cover rectangle and go-back control are shown,
    ''' and the go control shows the play brush again.
    ''' </summary>
    Private Sub Clear_Click(sender As Object, e As RoutedEventArgs)
        Rectangle1.Visibility = Visibility.Visible
        goback.Visibility = Visibility.Visible
        go.Margin = New Thickness(10, 0, 0, 0)
        go.OpacityMask = playbrush

        ' Hides all four pause brush overlays that a running session may have shown.
        pausebrush2.Visibility = Visibility.Hidden
        pausebrush3.Visibility = Visibility.Hidden
        pausebrush4.Visibility = Visibility.Hidden
        pausebrush5.Visibility = Visibility.Hidden
        ' Stop followed by Reset leaves ResponseWatch stopped with zero elapsed time, so the next
        ' trial's timing starts clean.
        ResponseWatch.Stop()
        ResponseWatch.Reset()
        ' Clears the visible log, which is the only source Save_Click writes from.
        DataBox.Text = ""
        ' Resetting to 1 makes the next RecordData call write at row 1 again, overwriting earlier
        ' rows. The arrays themselves are not cleared here.
        trial = 1
        ' 3 Mod 2 is 1, so Force_Click's even test fails until other code changes blackout.
        blackout = 3
    End Sub
#End Region
#Region "[!] Force Button"
    ''' <summary>
    ''' Forces the current trial to count as correct, but only while blackout is even; any odd value
    ''' makes the click do nothing.
    ''' </summary>
    Private Sub Force_Click(sender As Object, e As RoutedEventArgs)
        If blackout Mod 2 = 0 Then
            ' Set before TrialFinish runs, so it is already True when that method is entered.
            forcecorrectflag = True

            RectStimA.Visibility = Visibility.Hidden
            RectStimB.Visibility = Visibility.Hidden
            RectStimC.Visibility = Visibility.Hidden
            RectStimD.Visibility = Visibility.Hidden
            ' Stopped as a touch stops it, so maintimer's time limit does not end this trial again.
            ResponseWatch.Stop()
            ' Logs whatever lbltrialnum and lblRT currently show, for example "      force
            ' correct, 5 , 812" followed by CRLF. The RT label is not refreshed from the stopped
            ' watch here.
            DataBox.Text += "      force correct, " & lbltrialnum.Content & " , " & lblRT.Content & vbCrLf
            TrialFinish()
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Maps the pointer into GridCH's canvas coordinates when it is on the area right of x=1920 in
    ''' WholeGrid, and chooses the cursor for each side.
    ''' </summary>
    Private Sub pongMain_MouseMove(sender As Object, e As Input.MouseEventArgs)
        Dim pos As Point = Input.Mouse.GetPosition(WholeGrid)

        If pos.X > 1920 Then 'mouse to GridCH= 0.46 conversion
            ' The x offset is 1960, not 1920. For example, X=2460 gives 0.46*500=230, while X=1940
            ' gives -9.2, which the implicit Integer conversion rounds to -9.
            Dim GridCHx As Integer = 0.46 * (pos.X - 1960)
            Canvas.SetLeft(GridCH, GridCHx)

            ' For example, Y=550 gives 0.46*500=230. Y below 50 gives a negative top.
            Dim GridCHy As Integer = 0.46 * (pos.Y - 50)
            Canvas.SetTop(GridCH, GridCHy)
        End If

        ' Parks GridCH at a fixed off-area position. At exactly X=1920 neither this branch nor the
        ' one above runs, so GridCH keeps its last position.
        If pos.X < 1920 Then 'mouse to GridCH= 0.46 conversion
            Canvas.SetLeft(GridCH, -128)
            Canvas.SetTop(GridCH, -8)
        End If

        ' With CursorViz on, both branches set the arrow, so the cursor stays visible everywhere.
        If My.Settings.CursorViz = True Then
            If pos.X < 1920 Then
                Input.Mouse.OverrideCursor = Input.Cursors.Arrow
            ElseIf pos.X >= 1920 Then
                Input.Mouse.OverrideCursor = Input.Cursors.Arrow
            End If
        End If

        ' With CursorViz off, the cursor is hidden only at X>=1920. Because OverrideCursor applies
        ' to the whole application, it stays hidden until the pointer moves back left.
        If My.Settings.CursorViz = False Then
            If pos.X < 1920 Then
                Input.Mouse.OverrideCursor = Input.Cursors.Arrow
            ElseIf pos.X >= 1920 Then
                Input.Mouse.OverrideCursor = Input.Cursors.None
            End If
        End If

    End Sub

#End Region

#Region "Record Data"
    ''' <summary>
    ''' Each case writes the same 33 columns, indexed 0 to 32, into row trial of its own array. The
    ''' trial value must be within that array's first dimension, or the assignment throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Private Sub RecordData() 'Add data from each complete trial to the array that will be written to text file
        ' A CurrentQuePosition outside 1 to 6 matches no case, so no row or timestamp is written
        ' for that trial.
        Select Case CurrentQuePosition
            Case 1
                ' Overwritten on every recorded trial, so it ends up holding the timestamp label's
                ' value from the last trial recorded for this position.
                Que1TimeStamp = lbldbtimestring.Content
                ' Columns 0 to 10 come from the display labels, 11 to 14 from the combo boxes'
                ' current text, 15 to 25 from the stimulus, choice, RT and reward labels, and 26
                ' to 31 from the PIV_ fields.
                T1Data(trial, 0) = lbltrialtimestamp.Content
                T1Data(trial, 1) = lblcompid.Content
                T1Data(trial, 2) = lblTask.Content
                T1Data(trial, 3) = lblSubject.Content
                T1Data(trial, 4) = lblstimfile.Content
                T1Data(trial, 5) = lblseqfile.Content
                T1Data(trial, 6) = lbltrialnum.Content
                ' Column 7 is the same literal "290" in every row and every array.
                T1Data(trial, 7) = "290"
                T1Data(trial, 8) = lblstimnumber.Content
                T1Data(trial, 9) = lblMTL.Content
                T1Data(trial, 10) = lblITI.Content
                ' Text reflects the combo box at the moment of recording, so changing a setting
                ' mid-session changes later rows only.
                T1Data(trial, 11) = cb_Reinforcement.Text.ToString
                T1Data(trial, 12) = cb_ReinforcementType.Text.ToString
                T1Data(trial, 13) = cb_Background.Text.ToString
                T1Data(trial, 14) = cb_Placement.Text.ToString
                T1Data(trial, 15) = lblStimA.Content
                T1Data(trial, 16) = lblStimB.Content
                T1Data(trial, 17) = lblStimC.Content
                T1Data(trial, 18) = lblStimD.Content
                T1Data(trial, 19) = lblStimAx.Content
                T1Data(trial, 20) = lblStimBx.Content
                T1Data(trial, 21) = lblStimCx.Content
                T1Data(trial, 22) = lblStimDx.Content
                T1Data(trial, 23) = lblStimChoice.Content
                T1Data(trial, 24) = lblRT.Content
                T1Data(trial, 25) = lblRewardTrial.Content
                T1Data(trial, 26) = PIV_Experimenter
                T1Data(trial, 27) = PIV_Location
                T1Data(trial, 28) = PIV_Crowdsize
                T1Data(trial, 29) = PIV_CrowdActivity
                T1Data(trial, 30) = PIV_Weather
                T1Data(trial, 31) = PIV_Temperature
                ' Column 32 always records Sound0Name, whichever sound was played.
                T1Data(trial, 32) = My.Settings.Sound0Name

            ' Same 33-column layout as case 1, written into T2Data and Que2TimeStamp.
            Case 2
                Que2TimeStamp = lbldbtimestring.Content
                T2Data(trial, 0) = lbltrialtimestamp.Content
                T2Data(trial, 1) = lblcompid.Content
                T2Data(trial, 2) = lblTask.Content
                T2Data(trial, 3) = lblSubject.Content
                T2Data(trial, 4) = lblstimfile.Content
                T2Data(trial, 5) = lblseqfile.Content
                T2Data(trial, 6) = lbltrialnum.Content
                T2Data(trial, 7) = "290"
                T2Data(trial, 8) = lblstimnumber.Content
                T2Data(trial, 9) = lblMTL.Content
                T2Data(trial, 10) = lblITI.Content
                T2Data(trial, 11) = cb_Reinforcement.Text.ToString
                T2Data(trial, 12) = cb_ReinforcementType.Text.ToString
                T2Data(trial, 13) = cb_Background.Text.ToString
                T2Data(trial, 14) = cb_Placement.Text.ToString
                T2Data(trial, 15) = lblStimA.Content
                T2Data(trial, 16) = lblStimB.Content
                T2Data(trial, 17) = lblStimC.Content
                T2Data(trial, 18) = lblStimD.Content
                T2Data(trial, 19) = lblStimAx.Content
                T2Data(trial, 20) = lblStimBx.Content
                T2Data(trial, 21) = lblStimCx.Content
                T2Data(trial, 22) = lblStimDx.Content
                T2Data(trial, 23) = lblStimChoice.Content
                T2Data(trial, 24) = lblRT.Content
                T2Data(trial, 25) = lblRewardTrial.Content
                T2Data(trial, 26) = PIV_Experimenter
                T2Data(trial, 27) = PIV_Location
                T2Data(trial, 28) = PIV_Crowdsize
                T2Data(trial, 29) = PIV_CrowdActivity
                T2Data(trial, 30) = PIV_Weather
                T2Data(trial, 31) = PIV_Temperature
                T2Data(trial, 32) = My.Settings.Sound0Name

            ' Same layout as case 1, written into T3Data and Que3TimeStamp.
            Case 3
                Que3TimeStamp = lbldbtimestring.Content
                T3Data(trial, 0) = lbltrialtimestamp.Content
                T3Data(trial, 1) = lblcompid.Content
                T3Data(trial, 2) = lblTask.Content
                T3Data(trial, 3) = lblSubject.Content
                T3Data(trial, 4) = lblstimfile.Content
                T3Data(trial, 5) = lblseqfile.Content
                T3Data(trial, 6) = lbltrialnum.Content
                T3Data(trial, 7) = "290"
                T3Data(trial, 8) = lblstimnumber.Content
                T3Data(trial, 9) = lblMTL.Content
                T3Data(trial, 10) = lblITI.Content
                T3Data(trial, 11) = cb_Reinforcement.Text.ToString
                T3Data(trial, 12) = cb_ReinforcementType.Text.ToString
                T3Data(trial, 13) = cb_Background.Text.ToString
                T3Data(trial, 14) = cb_Placement.Text.ToString
                T3Data(trial, 15) = lblStimA.Content
                T3Data(trial, 16) = lblStimB.Content
                T3Data(trial, 17) = lblStimC.Content
                T3Data(trial, 18) = lblStimD.Content
                T3Data(trial, 19) = lblStimAx.Content
                T3Data(trial, 20) = lblStimBx.Content
                T3Data(trial, 21) = lblStimCx.Content
                T3Data(trial, 22) = lblStimDx.Content
                T3Data(trial, 23) = lblStimChoice.Content
                T3Data(trial, 24) = lblRT.Content
                T3Data(trial, 25) = lblRewardTrial.Content
                T3Data(trial, 26) = PIV_Experimenter
                T3Data(trial, 27) = PIV_Location
                T3Data(trial, 28) = PIV_Crowdsize
                T3Data(trial, 29) = PIV_CrowdActivity
                T3Data(trial, 30) = PIV_Weather
                T3Data(trial, 31) = PIV_Temperature
                T3Data(trial, 32) = My.Settings.Sound0Name

            ' Same layout as case 1, written into T4Data and Que4TimeStamp.
            Case 4
                Que4TimeStamp = lbldbtimestring.Content
                T4Data(trial, 0) = lbltrialtimestamp.Content
                T4Data(trial, 1) = lblcompid.Content
                T4Data(trial, 2) = lblTask.Content
                T4Data(trial, 3) = lblSubject.Content
                T4Data(trial, 4) = lblstimfile.Content
                T4Data(trial, 5) = lblseqfile.Content
                T4Data(trial, 6) = lbltrialnum.Content
                T4Data(trial, 7) = "290"
                T4Data(trial, 8) = lblstimnumber.Content
                T4Data(trial, 9) = lblMTL.Content
                T4Data(trial, 10) = lblITI.Content
                T4Data(trial, 11) = cb_Reinforcement.Text.ToString
                T4Data(trial, 12) = cb_ReinforcementType.Text.ToString
                T4Data(trial, 13) = cb_Background.Text.ToString
                T4Data(trial, 14) = cb_Placement.Text.ToString
                T4Data(trial, 15) = lblStimA.Content
                T4Data(trial, 16) = lblStimB.Content
                T4Data(trial, 17) = lblStimC.Content
                T4Data(trial, 18) = lblStimD.Content
                T4Data(trial, 19) = lblStimAx.Content
                T4Data(trial, 20) = lblStimBx.Content
                T4Data(trial, 21) = lblStimCx.Content
                T4Data(trial, 22) = lblStimDx.Content
                T4Data(trial, 23) = lblStimChoice.Content
                T4Data(trial, 24) = lblRT.Content
                T4Data(trial, 25) = lblRewardTrial.Content
                T4Data(trial, 26) = PIV_Experimenter
                T4Data(trial, 27) = PIV_Location
                T4Data(trial, 28) = PIV_Crowdsize
                T4Data(trial, 29) = PIV_CrowdActivity
                T4Data(trial, 30) = PIV_Weather
                T4Data(trial, 31) = PIV_Temperature
                T4Data(trial, 32) = My.Settings.Sound0Name

            ' Same layout as case 1, written into T5Data and Que5TimeStamp.
            Case 5
                Que5TimeStamp = lbldbtimestring.Content
                T5Data(trial, 0) = lbltrialtimestamp.Content
                T5Data(trial, 1) = lblcompid.Content
                T5Data(trial, 2) = lblTask.Content
                T5Data(trial, 3) = lblSubject.Content
                T5Data(trial, 4) = lblstimfile.Content
                T5Data(trial, 5) = lblseqfile.Content
                T5Data(trial, 6) = lbltrialnum.Content
                T5Data(trial, 7) = "290"
                T5Data(trial, 8) = lblstimnumber.Content
                T5Data(trial, 9) = lblMTL.Content
                T5Data(trial, 10) = lblITI.Content
                T5Data(trial, 11) = cb_Reinforcement.Text.ToString
                T5Data(trial, 12) = cb_ReinforcementType.Text.ToString
                T5Data(trial, 13) = cb_Background.Text.ToString
                T5Data(trial, 14) = cb_Placement.Text.ToString
                T5Data(trial, 15) = lblStimA.Content
                T5Data(trial, 16) = lblStimB.Content
                T5Data(trial, 17) = lblStimC.Content
                T5Data(trial, 18) = lblStimD.Content
                T5Data(trial, 19) = lblStimAx.Content
                T5Data(trial, 20) = lblStimBx.Content
                T5Data(trial, 21) = lblStimCx.Content
                T5Data(trial, 22) = lblStimDx.Content
                T5Data(trial, 23) = lblStimChoice.Content
                T5Data(trial, 24) = lblRT.Content
                T5Data(trial, 25) = lblRewardTrial.Content
                T5Data(trial, 26) = PIV_Experimenter
                T5Data(trial, 27) = PIV_Location
                T5Data(trial, 28) = PIV_Crowdsize
                T5Data(trial, 29) = PIV_CrowdActivity
                T5Data(trial, 30) = PIV_Weather
                T5Data(trial, 31) = PIV_Temperature
                T5Data(trial, 32) = My.Settings.Sound0Name

            ' Same layout as case 1, written into T6Data and Que6TimeStamp, the last position
            ' handled.
            Case 6
                Que6TimeStamp = lbldbtimestring.Content
                T6Data(trial, 0) = lbltrialtimestamp.Content
                T6Data(trial, 1) = lblcompid.Content
                T6Data(trial, 2) = lblTask.Content
                T6Data(trial, 3) = lblSubject.Content
                T6Data(trial, 4) = lblstimfile.Content
                T6Data(trial, 5) = lblseqfile.Content
                T6Data(trial, 6) = lbltrialnum.Content
                T6Data(trial, 7) = "290"
                T6Data(trial, 8) = lblstimnumber.Content
                T6Data(trial, 9) = lblMTL.Content
                T6Data(trial, 10) = lblITI.Content
                T6Data(trial, 11) = cb_Reinforcement.Text.ToString
                T6Data(trial, 12) = cb_ReinforcementType.Text.ToString
                T6Data(trial, 13) = cb_Background.Text.ToString
                T6Data(trial, 14) = cb_Placement.Text.ToString
                T6Data(trial, 15) = lblStimA.Content
                T6Data(trial, 16) = lblStimB.Content
                T6Data(trial, 17) = lblStimC.Content
                T6Data(trial, 18) = lblStimD.Content
                T6Data(trial, 19) = lblStimAx.Content
                T6Data(trial, 20) = lblStimBx.Content
                T6Data(trial, 21) = lblStimCx.Content
                T6Data(trial, 22) = lblStimDx.Content
                T6Data(trial, 23) = lblStimChoice.Content
                T6Data(trial, 24) = lblRT.Content
                T6Data(trial, 25) = lblRewardTrial.Content
                T6Data(trial, 26) = PIV_Experimenter
                T6Data(trial, 27) = PIV_Location
                T6Data(trial, 28) = PIV_Crowdsize
                T6Data(trial, 29) = PIV_CrowdActivity
                T6Data(trial, 30) = PIV_Weather
                T6Data(trial, 31) = PIV_Temperature
                T6Data(trial, 32) = My.Settings.Sound0Name

        End Select
    End Sub
#End Region

End Class
