Imports System.Windows.Threading

Partial Public Class Mem1
    Inherits System.Windows.Controls.Page


    ''' <summary>
    ''' Stores the current trial's settings and results in the table for the current session
    ''' (CurrentQuePosition 1 to 6), then appends the same values as one comma-separated line to
    ''' DataBox. Call this only after the labels and text boxes hold the finished trial's values,
    ''' because everything is read from the screen at this moment.
    ''' </summary>
    Private Sub RecordData()
        ' A CurrentQuePosition outside 1 to 6 matches no case. The trial then goes into no table
        ' but is still written to DataBox.
        Select Case CurrentQuePosition
            Case 1
                ' This is overwritten on every recorded trial, so it ends up holding the time of
                ' the session's most recent trial, not its first.
                Que1TimeStamp = lblDateTimeString.Content
                ' Row index is the trial field. A second call with the same trial value overwrites
                ' that row. Columns 0 to 27 follow the same order in all six tables and in the
                ' DataBox line, so a new or moved field must be changed in all seven places.
                T1Data(trial, 0) = lblDateTimeString.Content  'Date Time
                T1Data(trial, 1) = lblcompid.Content 'Computer ID
                T1Data(trial, 2) = lblTask.Content 'Task
                T1Data(trial, 3) = lblSubject.Content 'Subject ID
                T1Data(trial, 4) = lbltrialnum.Content 'Trial #
                T1Data(trial, 5) = lblCardNum.Content  'Card #
                T1Data(trial, 6) = lblITI.Content 'ITI
                T1Data(trial, 7) = cb_StimA.Text 'Stim A
                T1Data(trial, 8) = cb_StimB.Text 'Stim B
                T1Data(trial, 9) = cb_StimC.Text 'Stim C
                T1Data(trial, 10) = cb_StimD.Text 'Stim D
                T1Data(trial, 11) = cb_StimE.Text 'Stim E
                T1Data(trial, 12) = cb_StimF.Text 'Stim F
                T1Data(trial, 13) = cb_StimG.Text 'Stim G
                T1Data(trial, 14) = cb_StimH.Text 'Stim H
                T1Data(trial, 15) = lblA1Con.Content 'Con A1
                T1Data(trial, 16) = lblA2Con.Content 'Con A2
                T1Data(trial, 17) = lblB1Con.Content 'Con B1
                T1Data(trial, 18) = lblB2Con.Content 'Con B2
                T1Data(trial, 19) = lblC1Con.Content 'Con C1
                T1Data(trial, 20) = lblC2Con.Content 'Con C2
                T1Data(trial, 21) = lblD1Con.Content 'Con D1
                T1Data(trial, 22) = lblD2Con.Content 'Con D2
                T1Data(trial, 23) = cb_CardBack.Text 'Back
                T1Data(trial, 24) = lblRT.Content  'Time
                T1Data(trial, 25) = lblFlipCount.Content  'Flip Count
                ' The flip sequence and order sequence are stored as typed. Any comma inside them
                ' will split into extra columns in the DataBox line.
                T1Data(trial, 26) = tb_flipseq.Text  'Flip Seq
                T1Data(trial, 27) = tb_ordseq.Text  'Con Seq

            Case 2
                Que2TimeStamp = lblDateTimeString.Content
                T2Data(trial, 0) = lblDateTimeString.Content  'Date Time
                T2Data(trial, 1) = lblcompid.Content 'Computer ID
                T2Data(trial, 2) = lblTask.Content 'Task
                T2Data(trial, 3) = lblSubject.Content 'Subject ID
                T2Data(trial, 4) = lbltrialnum.Content 'Trial #
                T2Data(trial, 5) = lblCardNum.Content  'Card #
                T2Data(trial, 6) = lblITI.Content 'ITI
                T2Data(trial, 7) = cb_StimA.Text 'Stim A
                T2Data(trial, 8) = cb_StimB.Text 'Stim B
                T2Data(trial, 9) = cb_StimC.Text 'Stim C
                T2Data(trial, 10) = cb_StimD.Text 'Stim D
                T2Data(trial, 11) = cb_StimE.Text 'Stim E
                T2Data(trial, 12) = cb_StimF.Text 'Stim F
                T2Data(trial, 13) = cb_StimG.Text 'Stim G
                T2Data(trial, 14) = cb_StimH.Text 'Stim H
                T2Data(trial, 15) = lblA1Con.Content 'Con A1
                T2Data(trial, 16) = lblA2Con.Content 'Con A2
                T2Data(trial, 17) = lblB1Con.Content 'Con B1
                T2Data(trial, 18) = lblB2Con.Content 'Con B2
                T2Data(trial, 19) = lblC1Con.Content 'Con C1
                T2Data(trial, 20) = lblC2Con.Content 'Con C2
                T2Data(trial, 21) = lblD1Con.Content 'Con D1
                T2Data(trial, 22) = lblD2Con.Content 'Con D2
                T2Data(trial, 23) = cb_CardBack.Text 'Back
                T2Data(trial, 24) = lblRT.Content 'Time
                T2Data(trial, 25) = lblFlipCount.Content  'Flip Count
                T2Data(trial, 26) = tb_flipseq.Text  'Flip Seq
                T2Data(trial, 27) = tb_ordseq.Text  'Con Seq

            Case 3
                Que3TimeStamp = lblDateTimeString.Content
                T3Data(trial, 0) = lblDateTimeString.Content  'Date Time
                T3Data(trial, 1) = lblcompid.Content 'Computer ID
                T3Data(trial, 2) = lblTask.Content 'Task
                T3Data(trial, 3) = lblSubject.Content 'Subject ID
                T3Data(trial, 4) = lbltrialnum.Content 'Trial #
                T3Data(trial, 5) = lblCardNum.Content  'Card #
                T3Data(trial, 6) = lblITI.Content 'ITI
                T3Data(trial, 7) = cb_StimA.Text 'Stim A
                T3Data(trial, 8) = cb_StimB.Text 'Stim B
                T3Data(trial, 9) = cb_StimC.Text 'Stim C
                T3Data(trial, 10) = cb_StimD.Text 'Stim D
                T3Data(trial, 11) = cb_StimE.Text 'Stim E
                T3Data(trial, 12) = cb_StimF.Text 'Stim F
                T3Data(trial, 13) = cb_StimG.Text 'Stim G
                T3Data(trial, 14) = cb_StimH.Text 'Stim H
                T3Data(trial, 15) = lblA1Con.Content 'Con A1
                T3Data(trial, 16) = lblA2Con.Content 'Con A2
                T3Data(trial, 17) = lblB1Con.Content 'Con B1
                T3Data(trial, 18) = lblB2Con.Content 'Con B2
                T3Data(trial, 19) = lblC1Con.Content 'Con C1
                T3Data(trial, 20) = lblC2Con.Content 'Con C2
                T3Data(trial, 21) = lblD1Con.Content 'Con D1
                T3Data(trial, 22) = lblD2Con.Content 'Con D2
                T3Data(trial, 23) = cb_CardBack.Text 'Back
                T3Data(trial, 24) = lblRT.Content 'Time
                T3Data(trial, 25) = lblFlipCount.Content  'Flip Count
                T3Data(trial, 26) = tb_flipseq.Text  'Flip Seq
                T3Data(trial, 27) = tb_ordseq.Text  'Con Seq

            Case 4
                Que4TimeStamp = lblDateTimeString.Content
                T4Data(trial, 0) = lblDateTimeString.Content  'Date Time
                T4Data(trial, 1) = lblcompid.Content 'Computer ID
                T4Data(trial, 2) = lblTask.Content 'Task
                T4Data(trial, 3) = lblSubject.Content 'Subject ID
                T4Data(trial, 4) = lbltrialnum.Content 'Trial #
                T4Data(trial, 5) = lblCardNum.Content  'Card #
                T4Data(trial, 6) = lblITI.Content 'ITI
                T4Data(trial, 7) = cb_StimA.Text 'Stim A
                T4Data(trial, 8) = cb_StimB.Text 'Stim B
                T4Data(trial, 9) = cb_StimC.Text 'Stim C
                T4Data(trial, 10) = cb_StimD.Text 'Stim D
                T4Data(trial, 11) = cb_StimE.Text 'Stim E
                T4Data(trial, 12) = cb_StimF.Text 'Stim F
                T4Data(trial, 13) = cb_StimG.Text 'Stim G
                T4Data(trial, 14) = cb_StimH.Text 'Stim H
                T4Data(trial, 15) = lblA1Con.Content 'Con A1
                T4Data(trial, 16) = lblA2Con.Content 'Con A2
                T4Data(trial, 17) = lblB1Con.Content 'Con B1
                T4Data(trial, 18) = lblB2Con.Content 'Con B2
                T4Data(trial, 19) = lblC1Con.Content 'Con C1
                T4Data(trial, 20) = lblC2Con.Content 'Con C2
                T4Data(trial, 21) = lblD1Con.Content 'Con D1
                T4Data(trial, 22) = lblD2Con.Content 'Con D2
                T4Data(trial, 23) = cb_CardBack.Text 'Back
                T4Data(trial, 24) = lblRT.Content 'Time
                T4Data(trial, 25) = lblFlipCount.Content  'Flip Count
                T4Data(trial, 26) = tb_flipseq.Text  'Flip Seq
                T4Data(trial, 27) = tb_ordseq.Text  'Con Seq

            Case 5
                Que5TimeStamp = lblDateTimeString.Content
                T5Data(trial, 0) = lblDateTimeString.Content  'Date Time
                T5Data(trial, 1) = lblcompid.Content 'Computer ID
                T5Data(trial, 2) = lblTask.Content 'Task
                T5Data(trial, 3) = lblSubject.Content 'Subject ID
                T5Data(trial, 4) = lbltrialnum.Content 'Trial #
                T5Data(trial, 5) = lblCardNum.Content 'Card #
                T5Data(trial, 6) = lblITI.Content 'ITI
                T5Data(trial, 7) = cb_StimA.Text 'Stim A
                T5Data(trial, 8) = cb_StimB.Text 'Stim B
                T5Data(trial, 9) = cb_StimC.Text 'Stim C
                T5Data(trial, 10) = cb_StimD.Text 'Stim D
                T5Data(trial, 11) = cb_StimE.Text 'Stim E
                T5Data(trial, 12) = cb_StimF.Text 'Stim F
                T5Data(trial, 13) = cb_StimG.Text 'Stim G
                T5Data(trial, 14) = cb_StimH.Text 'Stim H
                T5Data(trial, 15) = lblA1Con.Content 'Con A1
                T5Data(trial, 16) = lblA2Con.Content 'Con A2
                T5Data(trial, 17) = lblB1Con.Content 'Con B1
                T5Data(trial, 18) = lblB2Con.Content 'Con B2
                T5Data(trial, 19) = lblC1Con.Content 'Con C1
                T5Data(trial, 20) = lblC2Con.Content 'Con C2
                T5Data(trial, 21) = lblD1Con.Content 'Con D1
                T5Data(trial, 22) = lblD2Con.Content 'Con D2
                T5Data(trial, 23) = cb_CardBack.Text 'Back
                T5Data(trial, 24) = lblRT.Content 'Time
                T5Data(trial, 25) = lblFlipCount.Content  'Flip Count
                T5Data(trial, 26) = tb_flipseq.Text  'Flip Seq
                T5Data(trial, 27) = tb_ordseq.Text  'Con Seq

            Case 6
                Que6TimeStamp = lblDateTimeString.Content
                T6Data(trial, 0) = lblDateTimeString.Content  'Date Time
                T6Data(trial, 1) = lblcompid.Content 'Computer ID
                T6Data(trial, 2) = lblTask.Content 'Task
                T6Data(trial, 3) = lblSubject.Content 'Subject ID
                T6Data(trial, 4) = lbltrialnum.Content 'Trial #
                T6Data(trial, 5) = lblCardNum.Content 'Card #
                T6Data(trial, 6) = lblITI.Content 'ITI
                T6Data(trial, 7) = cb_StimA.Text 'Stim A
                T6Data(trial, 8) = cb_StimB.Text 'Stim B
                T6Data(trial, 9) = cb_StimC.Text 'Stim C
                T6Data(trial, 10) = cb_StimD.Text 'Stim D
                T6Data(trial, 11) = cb_StimE.Text 'Stim E
                T6Data(trial, 12) = cb_StimF.Text 'Stim F
                T6Data(trial, 13) = cb_StimG.Text 'Stim G
                T6Data(trial, 14) = cb_StimH.Text 'Stim H
                T6Data(trial, 15) = lblA1Con.Content 'Con A1
                T6Data(trial, 16) = lblA2Con.Content 'Con A2
                T6Data(trial, 17) = lblB1Con.Content 'Con B1
                T6Data(trial, 18) = lblB2Con.Content 'Con B2
                T6Data(trial, 19) = lblC1Con.Content 'Con C1
                T6Data(trial, 20) = lblC2Con.Content 'Con C2
                T6Data(trial, 21) = lblD1Con.Content 'Con D1
                T6Data(trial, 22) = lblD2Con.Content 'Con D2
                T6Data(trial, 23) = cb_CardBack.Text 'Back
                T6Data(trial, 24) = lblRT.Content 'Time
                T6Data(trial, 25) = lblFlipCount.Content  'Flip Count
                T6Data(trial, 26) = tb_flipseq.Text  'Flip Seq
                T6Data(trial, 27) = tb_ordseq.Text  'Con Seq
        End Select

        ' The field order matches columns 0 to 27 of the tables. The line ends with a comma before
        ' the newline, so each line splits into 29 fields with an empty last one. DataBox is never
        ' cleared here, so it accumulates every trial of every session.
        DataBox.Text = DataBox.Text & lblDateTimeString.Content & "," & lblcompid.Content & "," & lblTask.Content & "," & lblSubject.Content & "," & lbltrialnum.Content & "," & lblCardNum.Content & "," & lblITI.Content & "," & cb_StimA.Text & "," & cb_StimB.Text & "," & cb_StimC.Text & "," & cb_StimD.Text & "," & cb_StimE.Text & "," & cb_StimF.Text & "," & cb_StimG.Text & "," & cb_StimH.Text & "," & lblA1Con.Content & "," & lblA2Con.Content & "," & lblB1Con.Content & "," & lblB2Con.Content & "," & lblC1Con.Content & "," & lblC2Con.Content & "," & lblD1Con.Content & "," & lblD2Con.Content & "," & cb_CardBack.Text & "," & lblRT.Content & "," & lblFlipCount.Content & "," & tb_flipseq.Text & "," & tb_ordseq.Text & "," & vbNewLine

    End Sub

    ''' <summary>
    ''' Shuffles the caller's array in place by swapping each position with a randomly chosen one,
    ''' then shows the first eight elements of Contentarrayshuffle on the A1 to D2 content labels.
    ''' The labels only reflect this shuffle when the array passed in is Contentarrayshuffle itself.
    ''' </summary>
    Private Sub Shuffle(ByRef shuffleArray As Object())
        ' rtn is a field, so it has to be cleared here. Otherwise this call's characters would be
        ' appended after the previous trial's, and the labels would keep showing the old order.
        rtn = ""
        count = 0
        For f = 1 To 1
            count = 0
            Dim i As Integer
            Dim j As Integer
            Dim temp As Object
            '' Shuffle the array
            ''
            ' An empty array skips this loop, which leaves rtn empty and sets all eight labels to
            ' an empty string. With a one-element array, j is always 0.
            For i = 0 To shuffleArray.Length - 1
                j = GetRandom(0, shuffleArray.Length - 1)
                temp = shuffleArray(i)
                shuffleArray(i) = shuffleArray(j)
                shuffleArray(j) = temp
            Next

            '' Write the elements of the shuffled array
            ''
            For Each element As String In Contentarrayshuffle
                Console.WriteLine(element)
                rtn = rtn & element
            Next
            ' Positions 1 to 8 of rtn map in order to A1, A2, B1, B2, C1, C2, D1, D2. Any elements
            ' past the eighth are ignored. If rtn is shorter than eight characters, Mid returns an
            ' empty string for the missing positions.
            lblA1Con.Content = Mid(rtn, 1, 1)
            lblA2Con.Content = Mid(rtn, 2, 1)
            lblB1Con.Content = Mid(rtn, 3, 1)
            lblB2Con.Content = Mid(rtn, 4, 1)
            lblC1Con.Content = Mid(rtn, 5, 1)
            lblC2Con.Content = Mid(rtn, 6, 1)
            lblD1Con.Content = Mid(rtn, 7, 1)
            lblD2Con.Content = Mid(rtn, 8, 1)
        Next
    End Sub

    ''' <summary>
    ''' Same procedure as Shuffle, but for card locations. It fills the A1 to D2 location labels
    ''' from Locationarrayshuffle and uses its own rtn2, so the content and location orders stay
    ''' independent.
    ''' </summary>
    Private Sub Shuffle2(ByRef shuffleArray As Object())
        ' This is cleared for the same reason as rtn. Without it, each trial's location string
        ' would grow and the labels would keep the first trial's order.
        rtn2 = ""
        count2 = 0
        For f = 1 To 1
            count2 = 0
            Dim i As Integer
            Dim j As Integer
            Dim temp As Object
            '' Shuffle the array
            ''
            For i = 0 To shuffleArray.Length - 1
                j = GetRandom(0, shuffleArray.Length - 1)
                temp = shuffleArray(i)
                shuffleArray(i) = shuffleArray(j)
                shuffleArray(j) = temp
            Next

            '' Write the elements of the shuffled array
            ''
            For Each element As String In Locationarrayshuffle
                Console.WriteLine(element)
                rtn2 = rtn2 & element
            Next
            lblA1Loc.Content = Mid(rtn2, 1, 1)
            lblA2Loc.Content = Mid(rtn2, 2, 1)
            lblB1Loc.Content = Mid(rtn2, 3, 1)
            lblB2Loc.Content = Mid(rtn2, 4, 1)
            lblC1Loc.Content = Mid(rtn2, 5, 1)
            lblC2Loc.Content = Mid(rtn2, 6, 1)
            lblD1Loc.Content = Mid(rtn2, 7, 1)
            lblD2Loc.Content = Mid(rtn2, 8, 1)
        Next
    End Sub
End Class
