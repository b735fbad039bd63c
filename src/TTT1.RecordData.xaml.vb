' Records one trial's on-screen labels and session values into a per-board array and into a shared
' results table, then rebuilds the text box as one comma-separated line per trial so far. The save
' handler writes that text box to a .txt file the user picks, and the clear handler empties it and
' resets the trial counter. The routines share the trial index, which picks the row written in
' every array, and CurrentQuePosition, which picks the board array. TTTDataBox is both the display
' and the save source, so a save reflects the last rebuild done by recorddata or the last clear.
Imports System
Imports System.IO.Directory
Imports System.IO.Path
Imports System.Windows
Imports System.Windows.Threading
Imports System.Windows.Media.Animation
Imports Microsoft.Win32
Imports System.Windows.Controls
Imports System.Windows.Automation
Imports System.Math
Partial Public Class TTT1
    Inherits System.Windows.Controls.Page

#Region "Button navigation"

    ' this sub records data for the current board, 1 is one two is two and so on, and then prints the results array onto the text block.
    Private Sub recorddata()
        ' Clearing first is needed because the loop at the end rebuilds the whole text from row 1
        ' every time rather than appending only the newest row; without it each earlier line would
        ' appear again on every call.
        TTTDataBox.Text = ""

        ' Only the values 1 through 6 match a case; any other value skips the per-board store, but
        ' the trial is still written to results and shown in the text box.
        Select Case CurrentQuePosition
            Case Is = 1
                ' Each case writes its own board's timestamp, which the data viewer reads.
                Que1TimeStamp = CStr(lblDateTimeString.Content)
                ' Per-board rows have no timestamp column, so each field sits one column lower
                ' than in results: lblHit1 goes to column 6 here but column 7 in results. The row
                ' index is trial, so recording twice with the same trial overwrites that row.
                T1Data(trial, 0) = CStr(lblcompid.Content)
                T1Data(trial, 1) = CStr(lblTask.Content)
                T1Data(trial, 2) = CStr(lblSubject.Content)
                T1Data(trial, 3) = CStr(lbltrialnum.Content)
                T1Data(trial, 4) = CStr(lblHitCount.Content)
                T1Data(trial, 5) = CStr(lblRespLat.Content)
                T1Data(trial, 6) = CStr(lblHit1.Content)
                T1Data(trial, 7) = CStr(lblHit2.Content)
                T1Data(trial, 8) = CStr(lblHit3.Content)
                T1Data(trial, 9) = CStr(lblHit4.Content)
                T1Data(trial, 10) = CStr(lblHit5.Content)
                T1Data(trial, 11) = CStr(lblHit6.Content)
                T1Data(trial, 12) = CStr(lblHit7.Content)
                T1Data(trial, 13) = CStr(lblHit8.Content)
                T1Data(trial, 14) = CStr(lblHit9.Content)
                T1Data(trial, 15) = CStr(lblWinSet.Content)
                T1Data(trial, 16) = CStr(lblOutcome.Content)
                ' Columns 17 to 23 come from the PIV_ variables and the sound setting rather than
                ' from labels, so the same values repeat on every row until those variables
                ' change.
                T1Data(trial, 17) = PIV_Experimenter
                T1Data(trial, 18) = PIV_Location
                T1Data(trial, 19) = PIV_Crowdsize
                T1Data(trial, 20) = PIV_CrowdActivity
                T1Data(trial, 21) = PIV_Weather
                T1Data(trial, 22) = PIV_Temperature
                T1Data(trial, 23) = My.Settings.Sound0Name

            Case Is = 2
                ' Same 24-column layout as board 1 (columns 0 to 23), stored into board 2's array,
                ' with its own timestamp variable.
                Que2TimeStamp = CStr(lblDateTimeString.Content)
                T2Data(trial, 0) = CStr(lblcompid.Content)
                T2Data(trial, 1) = CStr(lblTask.Content)
                T2Data(trial, 2) = CStr(lblSubject.Content)
                T2Data(trial, 3) = CStr(lbltrialnum.Content)
                T2Data(trial, 4) = CStr(lblHitCount.Content)
                T2Data(trial, 5) = CStr(lblRespLat.Content)
                T2Data(trial, 6) = CStr(lblHit1.Content)
                T2Data(trial, 7) = CStr(lblHit2.Content)
                T2Data(trial, 8) = CStr(lblHit3.Content)
                T2Data(trial, 9) = CStr(lblHit4.Content)
                T2Data(trial, 10) = CStr(lblHit5.Content)
                T2Data(trial, 11) = CStr(lblHit6.Content)
                T2Data(trial, 12) = CStr(lblHit7.Content)
                T2Data(trial, 13) = CStr(lblHit8.Content)
                T2Data(trial, 14) = CStr(lblHit9.Content)
                T2Data(trial, 15) = CStr(lblWinSet.Content)
                T2Data(trial, 16) = CStr(lblOutcome.Content)
                T2Data(trial, 17) = PIV_Experimenter
                T2Data(trial, 18) = PIV_Location
                T2Data(trial, 19) = PIV_Crowdsize
                T2Data(trial, 20) = PIV_CrowdActivity
                T2Data(trial, 21) = PIV_Weather
                T2Data(trial, 22) = PIV_Temperature
                T2Data(trial, 23) = My.Settings.Sound0Name

            Case Is = 3
                ' Same layout again for board 3; only the array and the timestamp variable differ
                ' between cases.
                Que3TimeStamp = CStr(lblDateTimeString.Content)
                T3Data(trial, 0) = CStr(lblcompid.Content)
                T3Data(trial, 1) = CStr(lblTask.Content)
                T3Data(trial, 2) = CStr(lblSubject.Content)
                T3Data(trial, 3) = CStr(lbltrialnum.Content)
                T3Data(trial, 4) = CStr(lblHitCount.Content)
                T3Data(trial, 5) = CStr(lblRespLat.Content)
                T3Data(trial, 6) = CStr(lblHit1.Content)
                T3Data(trial, 7) = CStr(lblHit2.Content)
                T3Data(trial, 8) = CStr(lblHit3.Content)
                T3Data(trial, 9) = CStr(lblHit4.Content)
                T3Data(trial, 10) = CStr(lblHit5.Content)
                T3Data(trial, 11) = CStr(lblHit6.Content)
                T3Data(trial, 12) = CStr(lblHit7.Content)
                T3Data(trial, 13) = CStr(lblHit8.Content)
                T3Data(trial, 14) = CStr(lblHit9.Content)
                T3Data(trial, 15) = CStr(lblWinSet.Content)
                T3Data(trial, 16) = CStr(lblOutcome.Content)
                T3Data(trial, 17) = PIV_Experimenter
                T3Data(trial, 18) = PIV_Location
                T3Data(trial, 19) = PIV_Crowdsize
                T3Data(trial, 20) = PIV_CrowdActivity
                T3Data(trial, 21) = PIV_Weather
                T3Data(trial, 22) = PIV_Temperature
                T3Data(trial, 23) = My.Settings.Sound0Name

            Case Is = 4
                ' Board 4 uses the same column order, so any field added to one case has to be
                ' added at the same index in every case to keep the arrays aligned.
                Que4TimeStamp = CStr(lblDateTimeString.Content)
                T4Data(trial, 0) = CStr(lblcompid.Content)
                T4Data(trial, 1) = CStr(lblTask.Content)
                T4Data(trial, 2) = CStr(lblSubject.Content)
                T4Data(trial, 3) = CStr(lbltrialnum.Content)
                T4Data(trial, 4) = CStr(lblHitCount.Content)
                T4Data(trial, 5) = CStr(lblRespLat.Content)
                T4Data(trial, 6) = CStr(lblHit1.Content)
                T4Data(trial, 7) = CStr(lblHit2.Content)
                T4Data(trial, 8) = CStr(lblHit3.Content)
                T4Data(trial, 9) = CStr(lblHit4.Content)
                T4Data(trial, 10) = CStr(lblHit5.Content)
                T4Data(trial, 11) = CStr(lblHit6.Content)
                T4Data(trial, 12) = CStr(lblHit7.Content)
                T4Data(trial, 13) = CStr(lblHit8.Content)
                T4Data(trial, 14) = CStr(lblHit9.Content)
                T4Data(trial, 15) = CStr(lblWinSet.Content)
                T4Data(trial, 16) = CStr(lblOutcome.Content)
                T4Data(trial, 17) = PIV_Experimenter
                T4Data(trial, 18) = PIV_Location
                T4Data(trial, 19) = PIV_Crowdsize
                T4Data(trial, 20) = PIV_CrowdActivity
                T4Data(trial, 21) = PIV_Weather
                T4Data(trial, 22) = PIV_Temperature
                T4Data(trial, 23) = My.Settings.Sound0Name

            Case Is = 5
                ' Board 5, same 24-column layout.
                Que5TimeStamp = CStr(lblDateTimeString.Content)
                T5Data(trial, 0) = CStr(lblcompid.Content)
                T5Data(trial, 1) = CStr(lblTask.Content)
                T5Data(trial, 2) = CStr(lblSubject.Content)
                T5Data(trial, 3) = CStr(lbltrialnum.Content)
                T5Data(trial, 4) = CStr(lblHitCount.Content)
                T5Data(trial, 5) = CStr(lblRespLat.Content)
                T5Data(trial, 6) = CStr(lblHit1.Content)
                T5Data(trial, 7) = CStr(lblHit2.Content)
                T5Data(trial, 8) = CStr(lblHit3.Content)
                T5Data(trial, 9) = CStr(lblHit4.Content)
                T5Data(trial, 10) = CStr(lblHit5.Content)
                T5Data(trial, 11) = CStr(lblHit6.Content)
                T5Data(trial, 12) = CStr(lblHit7.Content)
                T5Data(trial, 13) = CStr(lblHit8.Content)
                T5Data(trial, 14) = CStr(lblHit9.Content)
                T5Data(trial, 15) = CStr(lblWinSet.Content)
                T5Data(trial, 16) = CStr(lblOutcome.Content)
                T5Data(trial, 17) = PIV_Experimenter
                T5Data(trial, 18) = PIV_Location
                T5Data(trial, 19) = PIV_Crowdsize
                T5Data(trial, 20) = PIV_CrowdActivity
                T5Data(trial, 21) = PIV_Weather
                T5Data(trial, 22) = PIV_Temperature
                T5Data(trial, 23) = My.Settings.Sound0Name

            Case Is = 6
                ' Board 6, same 24-column layout; this is the last board the Select handles.
                Que6TimeStamp = CStr(lblDateTimeString.Content)
                T6Data(trial, 0) = CStr(lblcompid.Content)
                T6Data(trial, 1) = CStr(lblTask.Content)
                T6Data(trial, 2) = CStr(lblSubject.Content)
                T6Data(trial, 3) = CStr(lbltrialnum.Content)
                T6Data(trial, 4) = CStr(lblHitCount.Content)
                T6Data(trial, 5) = CStr(lblRespLat.Content)
                T6Data(trial, 6) = CStr(lblHit1.Content)
                T6Data(trial, 7) = CStr(lblHit2.Content)
                T6Data(trial, 8) = CStr(lblHit3.Content)
                T6Data(trial, 9) = CStr(lblHit4.Content)
                T6Data(trial, 10) = CStr(lblHit5.Content)
                T6Data(trial, 11) = CStr(lblHit6.Content)
                T6Data(trial, 12) = CStr(lblHit7.Content)
                T6Data(trial, 13) = CStr(lblHit8.Content)
                T6Data(trial, 14) = CStr(lblHit9.Content)
                T6Data(trial, 15) = CStr(lblWinSet.Content)
                T6Data(trial, 16) = CStr(lblOutcome.Content)
                T6Data(trial, 17) = PIV_Experimenter
                T6Data(trial, 18) = PIV_Location
                T6Data(trial, 19) = PIV_Crowdsize
                T6Data(trial, 20) = PIV_CrowdActivity
                T6Data(trial, 21) = PIV_Weather
                T6Data(trial, 22) = PIV_Temperature
                T6Data(trial, 23) = My.Settings.Sound0Name

        End Select

        ' results is filled whatever the board, with the timestamp at column 0 so each printed
        ' line starts with when the trial was recorded; the label Content values are stored as
        ' they are and only become text when joined with & below.
        results(trial, 0) = lblDateTimeString.Content
        results(trial, 1) = lblcompid.Content
        results(trial, 2) = lblTask.Content
        results(trial, 3) = lblSubject.Content
        results(trial, 4) = lbltrialnum.Content
        results(trial, 5) = lblHitCount.Content
        results(trial, 6) = lblRespLat.Content
        results(trial, 7) = lblHit1.Content
        results(trial, 8) = lblHit2.Content
        results(trial, 9) = lblHit3.Content
        results(trial, 10) = lblHit4.Content
        results(trial, 11) = lblHit5.Content
        results(trial, 12) = lblHit6.Content
        results(trial, 13) = lblHit7.Content
        results(trial, 14) = lblHit8.Content
        results(trial, 15) = lblHit9.Content
        results(trial, 16) = lblWinSet.Content
        results(trial, 17) = lblOutcome.Content
        ' The session values follow the label fields here at columns 18 to 24, one column higher
        ' than in the per-board arrays because of the leading timestamp.
        results(trial, 18) = PIV_Experimenter
        results(trial, 19) = PIV_Location
        results(trial, 20) = PIV_Crowdsize
        results(trial, 21) = PIV_CrowdActivity
        results(trial, 22) = PIV_Weather
        results(trial, 23) = PIV_Temperature
        results(trial, 24) = My.Settings.Sound0Name
        ' The loop starts at 1, so row 0 of results is never printed, and when trial is 0 or less
        ' it does not run and the box stays empty. For example, with trial = 3 the box gets
        ' exactly three lines, from rows 1, 2 and 3.
        For loopid As Integer = 1 To trial
            ' Each line joins the row's fields in column order with " , " between them and ends
            ' with vbCrLf, so every trial is one line of the saved file.
            TTTDataBox.Text = TTTDataBox.Text & results(loopid, 0) & " , " & results(loopid, 1) & " , " & results(loopid, 2) & " , " & results(loopid, 3) & " , " & results(loopid, 4) & " , " & results(loopid, 5) & " , " & results(loopid, 6) & " , " & results(loopid, 7) & " , " & results(loopid, 8) & " , " & results(loopid, 9) & " , " & results(loopid, 10) & " , " & results(loopid, 11) & " , " & results(loopid, 12) & " , " & results(loopid, 13) & " , " & results(loopid, 14) & " , " & results(loopid, 15) & " , " & results(loopid, 16) & " , " & results(loopid, 17) & " , " & results(loopid, 18) & " , " & results(loopid, 19) & " , " & results(loopid, 20) & " , " & results(loopid, 21) & " , " & results(loopid, 22) & " , " & results(loopid, 23) & " , " & results(loopid, 24) & " , " & results(loopid, 25) & vbCrLf
        Next
    End Sub

#Region "Saving Data to Text"

    Private Sub Button_Click_6(sender As Object, e As RoutedEventArgs)

    End Sub

    Private Sub Save_Click(sender As Object, e As RoutedEventArgs)
        Dim sfd As New Microsoft.Win32.SaveFileDialog()
        sfd.Filter = "txt files (*.txt)|*.txt"
        sfd.RestoreDirectory = True
        ' The suggested name is the fixed prefix followed by the timestamp label's content, so a
        ' label showing X gives TicTacToe1_X; the filter keeps the dialog to .txt files.
        sfd.FileName = "TicTacToe1_" & lblDateTimeString.Content
        ' ShowDialog returns a nullable Boolean; GetValueOrDefault turns Nothing into False, so
        ' cancelling or closing the dialog writes nothing.
        Dim saved As Boolean? = sfd.ShowDialog()
        If saved.GetValueOrDefault() AndAlso sfd.FileName <> "" Then
            ' The file gets the text box contents, not the arrays, so it holds exactly what
            ' recorddata last displayed; WriteAllText replaces any existing file of that name.
            IO.File.WriteAllText(sfd.FileName, TTTDataBox.Text)
        End If
    End Sub

    ''' <summary>
    ''' Empties the data box and leaves the session paused; the next rows are written from trial 1.
    ''' </summary>
    Private Sub Clear_Click(sender As Object, e As RoutedEventArgs)
        ' pauseplaysub is called only when blackout is even; when it is odd the call is skipped.
        If blackout Mod 2 = 0 Then pauseplaysub()
        TTTDataBox.Text = ""
        ' With trial at 1 the next recordData writes row 1 of results and of the board arrays; the
        ' arrays are not emptied, but the print loop stops at trial, so leftover higher rows are
        ' not shown.
        trial = 1
    End Sub

#End Region

#End Region

End Class
