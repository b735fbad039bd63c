' Copies the state of the trial that just finished from the page's labels, combo boxes, page-level
' PIV_ fields and a user setting into one row of a per-queue results table. The current queue
' position picks one of six parallel two-dimensional arrays and one of six queue timestamps, and
' the trial counter picks the row. Each call therefore fills one row of 39 columns and touches
' nothing else. Because every value is read live from the controls at call time, the controls must
' already show the finished trial's values when RecordData runs; anything that clears or advances
' them first would be captured instead.
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.IO
Imports System.IO.Ports
Imports System.Windows.Threading
Imports System.Net.Mail
Imports System.Net.Sockets
Partial Public Class PrefTest5
    Inherits System.Windows.Controls.Page


    ''' <summary>
    ''' Takes no arguments and returns nothing; its inputs are the shared fields CurrentQuePosition
    ''' and trial plus the current contents of the page's controls. Each target array needs a first
    ''' dimension that reaches trial and a second dimension of at least 39 (indices 0 to 38). An
    ''' out-of-range trial fails with IndexOutOfRangeException on the first assignment, while a
    ''' second dimension shorter than 39 fails partway through and leaves the earlier columns of
    ''' that row already written.
    ''' </summary>
    Private Sub RecordData()
        ' Only positions 1 through 6 have a case and there is no Case Else, so any other value (0,
        ' 7, a negative number) records nothing and leaves all six arrays and timestamps unchanged
        ' without raising an error. For example, with CurrentQuePosition = 3 and trial = 5, only
        ' row 5 of T3Data and Que3TimeStamp change.
        Select Case CurrentQuePosition
            Case 1
                ' The queue timestamp is a single field, not a per-trial column, so it is
                ' overwritten on each recorded trial for this queue and ends up holding the value
                ' from the last trial recorded there.
                Que1TimeStamp = lbldbtimestring.Content ' timestamp for completion of ques and trial (timestring is used only for this)
                ' Columns 0 to 6 identify the run and trial; they come from labels filled
                ' elsewhere on the page, so each stores whatever its label holds at this moment.
                T1Data(trial, 0) = lbltrialtimestamp.Content ' Trial time stamp
                T1Data(trial, 1) = lblcompid.Content ' Computer ID
                T1Data(trial, 2) = lblTask.Content ' Task Name (0= PT4, 1-4=PT5 sets)
                T1Data(trial, 3) = lblSubject.Content
                T1Data(trial, 4) = lblstimfile.Content ' Filename of Stim list used
                T1Data(trial, 5) = lblseqfile.Content ' filename of Sequence file used
                T1Data(trial, 6) = lbltrialnum.Content ' Trial number
                ' Column 7 is a fixed literal rather than read from a control, so every row in all
                ' six arrays carries the same value here regardless of the task shown in column 2.
                T1Data(trial, 7) = "290" ' Task ID
                T1Data(trial, 8) = lblstimnumber.Content
                T1Data(trial, 9) = lblMTL.Content
                T1Data(trial, 10) = lblITI.Content
                ' Columns 11 to 14 take the visible Text of the four combo boxes, i.e. the setting
                ' chosen on screen at the moment of recording rather than at trial start; changing
                ' a combo box mid-session changes what later rows record.
                T1Data(trial, 11) = cb_Reinforcement.Text.ToString
                T1Data(trial, 12) = cb_ReinforcementType.Text.ToString
                T1Data(trial, 13) = cb_Background.Text.ToString
                T1Data(trial, 14) = cb_Placement.Text.ToString
                ' Columns 15 to 22 hold the eight stimulus labels in fixed order, A to D followed
                ' by Ax to Dx; code that reads these rows back must use the same index order.
                T1Data(trial, 15) = lblStimA.Content
                T1Data(trial, 16) = lblStimB.Content
                T1Data(trial, 17) = lblStimC.Content
                T1Data(trial, 18) = lblStimD.Content
                T1Data(trial, 19) = lblStimAx.Content
                T1Data(trial, 20) = lblStimBx.Content
                T1Data(trial, 21) = lblStimCx.Content
                T1Data(trial, 22) = lblStimDx.Content
                ' Columns 23 to 26 store the touches in order of occurrence (first to fourth) and
                ' columns 27 to 30 the matching response times, so column 23 + n pairs with column
                ' 27 + n; for n = 2 that is the third touch in 25 and its time in 29.
                T1Data(trial, 23) = lbl1sttouch.Content
                T1Data(trial, 24) = lbl2ndtouch.Content
                T1Data(trial, 25) = lbl3rdtouch.Content
                T1Data(trial, 26) = lbl4thtouch.Content
                T1Data(trial, 27) = lbl1sttouchRT.Content
                T1Data(trial, 28) = lbl2ndtouchRT.Content
                T1Data(trial, 29) = lbl3rdtouchRT.Content
                T1Data(trial, 30) = lbl4thtouchRT.Content
                T1Data(trial, 31) = lblRewardTrial.Content
                ' Columns 32 to 37 come from page fields rather than controls, so they repeat the
                ' same values on each row until those fields are reassigned.
                T1Data(trial, 32) = PIV_Experimenter
                T1Data(trial, 33) = PIV_Location
                T1Data(trial, 34) = PIV_Crowdsize
                T1Data(trial, 35) = PIV_CrowdActivity
                T1Data(trial, 36) = PIV_Weather
                T1Data(trial, 37) = PIV_Temperature
                ' Column 38 is the last one written; it reads the Sound0Name application setting
                ' through My.Settings each time, so a changed setting shows up from the next
                ' recorded row on.
                T1Data(trial, 38) = My.Settings.Sound0Name

            ' Queue 2 writes the same 39-column layout into T2Data and Que2TimeStamp; the six
            ' cases differ only in their target array and timestamp, so a column added or moved in
            ' one case must be added or moved in all six to keep the arrays aligned.
            Case 2
                Que2TimeStamp = lbldbtimestring.Content ' timestamp for completion of ques and trial (timestring is used only for this)
                T2Data(trial, 0) = lbltrialtimestamp.Content ' Trial time stamp
                T2Data(trial, 1) = lblcompid.Content ' Computer ID
                T2Data(trial, 2) = lblTask.Content ' Task Name (0= PT4, 1-4=PT5 sets)
                T2Data(trial, 3) = lblSubject.Content
                T2Data(trial, 4) = lblstimfile.Content ' Filename of Stim list used
                T2Data(trial, 5) = lblseqfile.Content ' filename of Sequence file used
                T2Data(trial, 6) = lbltrialnum.Content ' Trial number
                T2Data(trial, 7) = "290" ' Task ID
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
                T2Data(trial, 23) = lbl1sttouch.Content
                T2Data(trial, 24) = lbl2ndtouch.Content
                T2Data(trial, 25) = lbl3rdtouch.Content
                T2Data(trial, 26) = lbl4thtouch.Content
                T2Data(trial, 27) = lbl1sttouchRT.Content
                T2Data(trial, 28) = lbl2ndtouchRT.Content
                T2Data(trial, 29) = lbl3rdtouchRT.Content
                T2Data(trial, 30) = lbl4thtouchRT.Content
                T2Data(trial, 31) = lblRewardTrial.Content
                T2Data(trial, 32) = PIV_Experimenter
                T2Data(trial, 33) = PIV_Location
                T2Data(trial, 34) = PIV_Crowdsize
                T2Data(trial, 35) = PIV_CrowdActivity
                T2Data(trial, 36) = PIV_Weather
                T2Data(trial, 37) = PIV_Temperature
                T2Data(trial, 38) = My.Settings.Sound0Name

            ' Queue 3 targets T3Data and Que3TimeStamp with the identical layout. Rows are indexed
            ' by trial alone, so two calls with the same trial and queue position overwrite the
            ' earlier row rather than adding a new one.
            Case 3
                Que3TimeStamp = lbldbtimestring.Content ' timestamp for completion of ques and trial (timestring is used only for this)
                T3Data(trial, 0) = lbltrialtimestamp.Content ' Trial time stamp
                T3Data(trial, 1) = lblcompid.Content ' Computer ID
                T3Data(trial, 2) = lblTask.Content ' Task Name (0= PT4, 1-4=PT5 sets)
                T3Data(trial, 3) = lblSubject.Content
                T3Data(trial, 4) = lblstimfile.Content ' Filename of Stim list used
                T3Data(trial, 5) = lblseqfile.Content ' filename of Sequence file used
                T3Data(trial, 6) = lbltrialnum.Content ' Trial number
                T3Data(trial, 7) = "290" ' Task ID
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
                T3Data(trial, 23) = lbl1sttouch.Content
                T3Data(trial, 24) = lbl2ndtouch.Content
                T3Data(trial, 25) = lbl3rdtouch.Content
                T3Data(trial, 26) = lbl4thtouch.Content
                T3Data(trial, 27) = lbl1sttouchRT.Content
                T3Data(trial, 28) = lbl2ndtouchRT.Content
                T3Data(trial, 29) = lbl3rdtouchRT.Content
                T3Data(trial, 30) = lbl4thtouchRT.Content
                T3Data(trial, 31) = lblRewardTrial.Content
                T3Data(trial, 32) = PIV_Experimenter
                T3Data(trial, 33) = PIV_Location
                T3Data(trial, 34) = PIV_Crowdsize
                T3Data(trial, 35) = PIV_CrowdActivity
                T3Data(trial, 36) = PIV_Weather
                T3Data(trial, 37) = PIV_Temperature
                T3Data(trial, 38) = My.Settings.Sound0Name

            ' Queue 4 fills T4Data and Que4TimeStamp. Because trial is shared across queues, each
            ' queue array is addressed by the same row numbers; a queue that records trials 1 to
            ' 10 leaves any other rows in its array as they were.
            Case 4
                Que4TimeStamp = lbldbtimestring.Content ' timestamp for completion of ques and trial (timestring is used only for this)
                T4Data(trial, 0) = lbltrialtimestamp.Content ' Trial time stamp
                T4Data(trial, 1) = lblcompid.Content ' Computer ID
                T4Data(trial, 2) = lblTask.Content ' Task Name (0= PT4, 1-4=PT5 sets)
                T4Data(trial, 3) = lblSubject.Content
                T4Data(trial, 4) = lblstimfile.Content ' Filename of Stim list used
                T4Data(trial, 5) = lblseqfile.Content ' filename of Sequence file used
                T4Data(trial, 6) = lbltrialnum.Content ' Trial number
                T4Data(trial, 7) = "290" ' Task ID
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
                T4Data(trial, 23) = lbl1sttouch.Content
                T4Data(trial, 24) = lbl2ndtouch.Content
                T4Data(trial, 25) = lbl3rdtouch.Content
                T4Data(trial, 26) = lbl4thtouch.Content
                T4Data(trial, 27) = lbl1sttouchRT.Content
                T4Data(trial, 28) = lbl2ndtouchRT.Content
                T4Data(trial, 29) = lbl3rdtouchRT.Content
                T4Data(trial, 30) = lbl4thtouchRT.Content
                T4Data(trial, 31) = lblRewardTrial.Content
                T4Data(trial, 32) = PIV_Experimenter
                T4Data(trial, 33) = PIV_Location
                T4Data(trial, 34) = PIV_Crowdsize
                T4Data(trial, 35) = PIV_CrowdActivity
                T4Data(trial, 36) = PIV_Weather
                T4Data(trial, 37) = PIV_Temperature
                T4Data(trial, 38) = My.Settings.Sound0Name

            ' Queue 5 writes T5Data and Que5TimeStamp; the values are the same as any other case
            ' would record at this moment, since all sources are shared page state.
            Case 5
                Que5TimeStamp = lbldbtimestring.Content ' timestamp for completion of ques and trial (timestring is used only for this)
                T5Data(trial, 0) = lbltrialtimestamp.Content ' Trial time stamp
                T5Data(trial, 1) = lblcompid.Content ' Computer ID
                T5Data(trial, 2) = lblTask.Content ' Task Name (0= PT4, 1-4=PT5 sets)
                T5Data(trial, 3) = lblSubject.Content
                T5Data(trial, 4) = lblstimfile.Content ' Filename of Stim list used
                T5Data(trial, 5) = lblseqfile.Content ' filename of Sequence file used
                T5Data(trial, 6) = lbltrialnum.Content ' Trial number
                T5Data(trial, 7) = "290" ' Task ID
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
                T5Data(trial, 23) = lbl1sttouch.Content
                T5Data(trial, 24) = lbl2ndtouch.Content
                T5Data(trial, 25) = lbl3rdtouch.Content
                T5Data(trial, 26) = lbl4thtouch.Content
                T5Data(trial, 27) = lbl1sttouchRT.Content
                T5Data(trial, 28) = lbl2ndtouchRT.Content
                T5Data(trial, 29) = lbl3rdtouchRT.Content
                T5Data(trial, 30) = lbl4thtouchRT.Content
                T5Data(trial, 31) = lblRewardTrial.Content
                T5Data(trial, 32) = PIV_Experimenter
                T5Data(trial, 33) = PIV_Location
                T5Data(trial, 34) = PIV_Crowdsize
                T5Data(trial, 35) = PIV_CrowdActivity
                T5Data(trial, 36) = PIV_Weather
                T5Data(trial, 37) = PIV_Temperature
                T5Data(trial, 38) = My.Settings.Sound0Name

            ' Queue 6 is the highest position handled; positions above 6 fall through the Select
            ' Case without recording.
            Case 6
                Que6TimeStamp = lbldbtimestring.Content ' timestamp for completion of ques and trial (timestring is used only for this)
                T6Data(trial, 0) = lbltrialtimestamp.Content ' Trial time stamp
                T6Data(trial, 1) = lblcompid.Content ' Computer ID
                T6Data(trial, 2) = lblTask.Content ' Task Name (0= PT4, 1-4=PT5 sets)
                T6Data(trial, 3) = lblSubject.Content
                T6Data(trial, 4) = lblstimfile.Content ' Filename of Stim list used
                T6Data(trial, 5) = lblseqfile.Content ' filename of Sequence file used
                T6Data(trial, 6) = lbltrialnum.Content ' Trial number
                T6Data(trial, 7) = "290" ' Task ID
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
                T6Data(trial, 23) = lbl1sttouch.Content
                T6Data(trial, 24) = lbl2ndtouch.Content
                T6Data(trial, 25) = lbl3rdtouch.Content
                T6Data(trial, 26) = lbl4thtouch.Content
                T6Data(trial, 27) = lbl1sttouchRT.Content
                T6Data(trial, 28) = lbl2ndtouchRT.Content
                T6Data(trial, 29) = lbl3rdtouchRT.Content
                T6Data(trial, 30) = lbl4thtouchRT.Content
                T6Data(trial, 31) = lblRewardTrial.Content
                T6Data(trial, 32) = PIV_Experimenter
                T6Data(trial, 33) = PIV_Location
                T6Data(trial, 34) = PIV_Crowdsize
                T6Data(trial, 35) = PIV_CrowdActivity
                T6Data(trial, 36) = PIV_Weather
                T6Data(trial, 37) = PIV_Temperature
                ' As in every case, column 38 closes the row; the method ends after the Select
                ' Case without saving anything, so the recorded row exists only in the array.
                T6Data(trial, 38) = My.Settings.Sound0Name

        End Select

    End Sub

End Class
