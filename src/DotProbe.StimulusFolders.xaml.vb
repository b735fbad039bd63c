' Loads stimulus and sequence folders for a dot-probe page and copies each trial's displayed
' values into result arrays. Each stimulus browse handler lists a chosen folder's file names into
' a DataTable bound to a grid and numbers them from 101 or 501. It then gathers that table's Tag
' column into StimTagArray, appends the tags to the running text in rtn1, saves the path in
' My.Settings, and calls the shuffle and random helpers. The sequence handler fills cb_MUI with
' file names. RecordData writes 22 fields into tdata and one of T1Data to T6Data, so trial and
' CurrentQuePosition must be set before it is called.
Imports Microsoft.Win32
Imports System.IO
Imports System
Imports System.Linq
Imports System.Windows.Controls
Imports System.Data
Imports System.Windows
Imports System.Windows.Threading
Imports MahApps.Metro.Controls.Dialogs
Imports MahApps.Metro
Imports Phidget22
Imports Phidget22.Events


Partial Public Class DotProbe
    Inherits Page

    ''' <summary>
    ''' Holds the tag strings of whichever stimulus table was loaded last, because each browse
    ''' handler replaces the whole array rather than adding to it.
    ''' </summary>
    Dim StimTagArray As Object()


    ''' <summary>
    ''' Copies the same 22 columns into row trial of tdata and of one queue array, so the column
    ''' order must match across all seven arrays. Index 7 is NUDITI's value as text, 15 to 20 are
    ''' the PIV_ fields and 21 is the Sound0Name setting. There is no Try here, so a trial outside
    ''' an array's bounds throws to the caller.
    ''' </summary>
    Private Sub RecordData()
        tdata(trial, 0) = lbltrialtimestamp.Content
        tdata(trial, 1) = lblcompid.Content
        tdata(trial, 2) = lblTask.Content
        tdata(trial, 3) = lblSubject.Content
        tdata(trial, 4) = lbltrialnum.Content
        tdata(trial, 5) = lblDotSize.Content
        tdata(trial, 6) = lblDuration.Content
        tdata(trial, 7) = NUDITI.Value.ToString
        tdata(trial, 8) = lblstim1.Content
        tdata(trial, 9) = lblstim2.Content
        tdata(trial, 10) = lblstim1side.Content
        tdata(trial, 11) = lblstim2side.Content
        tdata(trial, 12) = lblDotSide.Content
        tdata(trial, 13) = lblseqfile.Content
        tdata(trial, 14) = lblRT.Content
        tdata(trial, 15) = PIV_Experimenter
        tdata(trial, 16) = PIV_Location
        tdata(trial, 17) = PIV_Crowdsize
        tdata(trial, 18) = PIV_CrowdActivity
        tdata(trial, 19) = PIV_Weather
        tdata(trial, 20) = PIV_Temperature
        tdata(trial, 21) = My.Settings.Sound0Name


        ' CurrentQuePosition chooses which of T1Data to T6Data also gets the row; any value
        ' outside 1 to 6 records into tdata alone. Each case repeats the same 22 assignments, so a
        ' new column must be added to every block and to tdata.
        Select Case CurrentQuePosition
            Case 1
                ' Overwritten on every trial recorded at position 1, so after a run it holds the
                ' time string of the last such trial; the other QueNTimeStamp fields follow the
                ' same rule.
                Que1TimeStamp = lbldbtimestring.Content
                T1Data(trial, 0) = lbltrialtimestamp.Content
                T1Data(trial, 1) = lblcompid.Content
                T1Data(trial, 2) = lblTask.Content
                T1Data(trial, 3) = lblSubject.Content
                T1Data(trial, 4) = lbltrialnum.Content
                T1Data(trial, 5) = lblDotSize.Content
                T1Data(trial, 6) = lblDuration.Content
                T1Data(trial, 7) = NUDITI.Value.ToString
                T1Data(trial, 8) = lblstim1.Content
                T1Data(trial, 9) = lblstim2.Content
                T1Data(trial, 10) = lblstim1side.Content
                T1Data(trial, 11) = lblstim2side.Content
                T1Data(trial, 12) = lblDotSide.Content
                T1Data(trial, 13) = lblseqfile.Content
                T1Data(trial, 14) = lblRT.Content
                T1Data(trial, 15) = PIV_Experimenter
                T1Data(trial, 16) = PIV_Location
                T1Data(trial, 17) = PIV_Crowdsize
                T1Data(trial, 18) = PIV_CrowdActivity
                T1Data(trial, 19) = PIV_Weather
                T1Data(trial, 20) = PIV_Temperature
                T1Data(trial, 21) = My.Settings.Sound0Name
            Case 2
                Que2TimeStamp = lbldbtimestring.Content
                T2Data(trial, 0) = lbltrialtimestamp.Content
                T2Data(trial, 1) = lblcompid.Content
                T2Data(trial, 2) = lblTask.Content
                T2Data(trial, 3) = lblSubject.Content
                T2Data(trial, 4) = lbltrialnum.Content
                T2Data(trial, 5) = lblDotSize.Content
                T2Data(trial, 6) = lblDuration.Content
                T2Data(trial, 7) = NUDITI.Value.ToString
                T2Data(trial, 8) = lblstim1.Content
                T2Data(trial, 9) = lblstim2.Content
                T2Data(trial, 10) = lblstim1side.Content
                T2Data(trial, 11) = lblstim2side.Content
                T2Data(trial, 12) = lblDotSide.Content
                T2Data(trial, 13) = lblseqfile.Content
                T2Data(trial, 14) = lblRT.Content
                T2Data(trial, 15) = PIV_Experimenter
                T2Data(trial, 16) = PIV_Location
                T2Data(trial, 17) = PIV_Crowdsize
                T2Data(trial, 18) = PIV_CrowdActivity
                T2Data(trial, 19) = PIV_Weather
                T2Data(trial, 20) = PIV_Temperature
                T2Data(trial, 21) = My.Settings.Sound0Name
            Case 3
                Que3TimeStamp = lbldbtimestring.Content
                T3Data(trial, 0) = lbltrialtimestamp.Content
                T3Data(trial, 1) = lblcompid.Content
                T3Data(trial, 2) = lblTask.Content
                T3Data(trial, 3) = lblSubject.Content
                T3Data(trial, 4) = lbltrialnum.Content
                T3Data(trial, 5) = lblDotSize.Content
                T3Data(trial, 6) = lblDuration.Content
                T3Data(trial, 7) = NUDITI.Value.ToString
                T3Data(trial, 8) = lblstim1.Content
                T3Data(trial, 9) = lblstim2.Content
                T3Data(trial, 10) = lblstim1side.Content
                T3Data(trial, 11) = lblstim2side.Content
                T3Data(trial, 12) = lblDotSide.Content
                T3Data(trial, 13) = lblseqfile.Content
                T3Data(trial, 14) = lblRT.Content
                T3Data(trial, 15) = PIV_Experimenter
                T3Data(trial, 16) = PIV_Location
                T3Data(trial, 17) = PIV_Crowdsize
                T3Data(trial, 18) = PIV_CrowdActivity
                T3Data(trial, 19) = PIV_Weather
                T3Data(trial, 20) = PIV_Temperature
                T3Data(trial, 21) = My.Settings.Sound0Name
            Case 4
                Que4TimeStamp = lbldbtimestring.Content
                T4Data(trial, 0) = lbltrialtimestamp.Content
                T4Data(trial, 1) = lblcompid.Content
                T4Data(trial, 2) = lblTask.Content
                T4Data(trial, 3) = lblSubject.Content
                T4Data(trial, 4) = lbltrialnum.Content
                T4Data(trial, 5) = lblDotSize.Content
                T4Data(trial, 6) = lblDuration.Content
                T4Data(trial, 7) = NUDITI.Value.ToString
                T4Data(trial, 8) = lblstim1.Content
                T4Data(trial, 9) = lblstim2.Content
                T4Data(trial, 10) = lblstim1side.Content
                T4Data(trial, 11) = lblstim2side.Content
                T4Data(trial, 12) = lblDotSide.Content
                T4Data(trial, 13) = lblseqfile.Content
                T4Data(trial, 14) = lblRT.Content
                T4Data(trial, 15) = PIV_Experimenter
                T4Data(trial, 16) = PIV_Location
                T4Data(trial, 17) = PIV_Crowdsize
                T4Data(trial, 18) = PIV_CrowdActivity
                T4Data(trial, 19) = PIV_Weather
                T4Data(trial, 20) = PIV_Temperature
                T4Data(trial, 21) = My.Settings.Sound0Name
            Case 5
                Que5TimeStamp = lbldbtimestring.Content
                T5Data(trial, 0) = lbltrialtimestamp.Content
                T5Data(trial, 1) = lblcompid.Content
                T5Data(trial, 2) = lblTask.Content
                T5Data(trial, 3) = lblSubject.Content
                T5Data(trial, 4) = lbltrialnum.Content
                T5Data(trial, 5) = lblDotSize.Content
                T5Data(trial, 6) = lblDuration.Content
                T5Data(trial, 7) = NUDITI.Value.ToString
                T5Data(trial, 8) = lblstim1.Content
                T5Data(trial, 9) = lblstim2.Content
                T5Data(trial, 10) = lblstim1side.Content
                T5Data(trial, 11) = lblstim2side.Content
                T5Data(trial, 12) = lblDotSide.Content
                T5Data(trial, 13) = lblseqfile.Content
                T5Data(trial, 14) = lblRT.Content
                T5Data(trial, 15) = PIV_Experimenter
                T5Data(trial, 16) = PIV_Location
                T5Data(trial, 17) = PIV_Crowdsize
                T5Data(trial, 18) = PIV_CrowdActivity
                T5Data(trial, 19) = PIV_Weather
                T5Data(trial, 20) = PIV_Temperature
                T5Data(trial, 21) = My.Settings.Sound0Name
            Case 6
                Que6TimeStamp = lbldbtimestring.Content
                T6Data(trial, 0) = lbltrialtimestamp.Content
                T6Data(trial, 1) = lblcompid.Content
                T6Data(trial, 2) = lblTask.Content
                T6Data(trial, 3) = lblSubject.Content
                T6Data(trial, 4) = lbltrialnum.Content
                T6Data(trial, 5) = lblDotSize.Content
                T6Data(trial, 6) = lblDuration.Content
                T6Data(trial, 7) = NUDITI.Value.ToString
                T6Data(trial, 8) = lblstim1.Content
                T6Data(trial, 9) = lblstim2.Content
                T6Data(trial, 10) = lblstim1side.Content
                T6Data(trial, 11) = lblstim2side.Content
                T6Data(trial, 12) = lblDotSide.Content
                T6Data(trial, 13) = lblseqfile.Content
                T6Data(trial, 14) = lblRT.Content
                T6Data(trial, 15) = PIV_Experimenter
                T6Data(trial, 16) = PIV_Location
                T6Data(trial, 17) = PIV_Crowdsize
                T6Data(trial, 18) = PIV_CrowdActivity
                T6Data(trial, 19) = PIV_Weather
                T6Data(trial, 20) = PIV_Temperature
                T6Data(trial, 21) = My.Settings.Sound0Name
        End Select

    End Sub

    ''' <summary>
    ''' Loads the first stimulus set into dtable and DolData with tags starting at 101. Errors
    ''' inside the inner Try show a message; anything that fails after it is swallowed silently by
    ''' the outer Catch.
    ''' </summary>
    Private Sub ButBrowseStim_Click(sender As Object, e As RoutedEventArgs) Handles ButBrowseStim.Click

        Try

            ' Reset before the dialog opens, so cancelling leaves stimcount at 0 while dtable
            ' still holds the earlier rows.
            stimcount = 0

            Dim datapath As String
            Dim dialog As New System.Windows.Forms.FolderBrowserDialog()
            Dim result As System.Windows.Forms.DialogResult = dialog.ShowDialog()
            If result <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            datapath = dialog.SelectedPath


            Dim stimDiR() As String


            Dim thisdir As String


            Try
                ' If this throws, for example on an unreadable folder, the catch below skips the
                ' Clear. dtable then keeps its previous rows, and the handler stops there.
                stimDiR = Directory.GetFiles(datapath)

                For Each thisdir In stimDiR
                    stimcount = stimcount + 1
                    ' Keeps only the text after the last backslash, the file name. For
                    ' "C:\stim\a.jpg" the last backslash is at index 7, so Substring(8, 13 - 7 -
                    ' 1) gives "a.jpg". Names are stored from index 1 in the order
                    ' Directory.GetFiles returns them, which is not guaranteed to be sorted.
                    stimarray(stimcount) = thisdir.Substring(thisdir.LastIndexOf("\") + 1, thisdir.Length - thisdir.LastIndexOf("\") - 1)
                Next thisdir



                Dim r As DataRow
                dtable.Clear()

                ' An empty folder gives stimcount 0, so this loop never runs and the table is left
                ' empty after Clear.
                For q As Integer = 1 To stimcount

                    r = dtable.NewRow
                    ' Column 0 gets q + 100, so the first file is tagged 101 and the third 103,
                    ' while column 1 holds the file name from stimarray.
                    r(0) = q + 100
                    r(1) = stimarray(q)
                    dtable.Rows.Add(r)

                Next q

                DolData.Items.Refresh()
                ' DataContext is set to the table's DefaultView; the widths are set by index, so
                ' the grid needs at least two columns or the inner Catch reports the error.
                DolData.DataContext = dtable.DefaultView
                DolData.Columns(0).Width = 30
                DolData.Columns(1).Width = 127

            Catch ex As Exception
                ' Exiting here leaves the tags, path text box, saved setting and label as they
                ' were before this load.
                MessageBox.Show(ex.Message)
                Exit Sub
            End Try

            ' Reads the Tag column (101, 102, ...) of dtable. Rows whose value is Nothing are left
            ' out.
            StimTagArray = (From row In dtable
                                    Let col = row.Field(Of String)("Tag")
                                    Where col IsNot Nothing
                                    Select col).ToArray

            tbStimPath.Text = datapath
            ' The chosen folder is stored in My.Settings under the first stimulus path, while the
            ' second handler uses a separate setting.
            My.Settings.DotProbe_Stim1FilePath = datapath


            For Each Str As String In StimTagArray
                Console.WriteLine(Str)
                ' rtn1 is never reset in either browse handler, so the text box lists tags from
                ' every folder loaded so far, in load order.
                rtn1 += (Str & ",")
            Next
            textbox.Text = rtn1
            ' Only the displayed text loses its trailing comma, and rtn1 keeps it. With tags 101
            ' and 102, rtn1 becomes "101,102," and the box shows "101,102"; a later load of 501
            ' makes rtn1 "101,102,501,".
            textbox.Text = textbox.Text.TrimEnd(","c)


            ' Shuffle and Shuffle1 run on POSshuffle and POSshuffle1 after every successful load,
            ' and LRRandom is redrawn below, so loading a folder again changes these values.
            Shuffle(POSshuffle)
            Shuffle1(POSshuffle1)

            LRRandom = GetRandom(0, 2)


            ' Uses the same last-backslash rule as the file names, so "C:\stim\faces" shows as
            ' "faces".
            lblstimfile.Content = datapath.Substring(datapath.LastIndexOf("\") + 1, datapath.Length - datapath.LastIndexOf("\") - 1)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Loads the second stimulus set into dtable1 and DolData1, tagged from 501, and mirrors the
    ''' first handler step by step. It reuses stimcount and stimarray, so the first set's names
    ''' there are overwritten, while dtable keeps its own copy.
    ''' </summary>
    Private Sub ButBrowseStim1_Click(sender As Object, e As RoutedEventArgs) Handles ButBrowseStim1.Click

        Try
            stimcount = 0

            Dim datapath As String
            Dim dialog As New System.Windows.Forms.FolderBrowserDialog()
            Dim result As System.Windows.Forms.DialogResult = dialog.ShowDialog()
            If result <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            datapath = dialog.SelectedPath


            Dim stimDiR() As String


            Dim thisdir1 As String


            Try
                stimDiR = Directory.GetFiles(datapath)

                For Each thisdir1 In stimDiR
                    stimcount = stimcount + 1
                    stimarray(stimcount) = thisdir1.Substring(thisdir1.LastIndexOf("\") + 1, thisdir1.Length - thisdir1.LastIndexOf("\") - 1)
                Next thisdir1

                Dim r As DataRow
                dtable1.Clear()
                For q As Integer = 1 To stimcount

                    r = dtable1.NewRow
                    ' With an offset of 500, the first file here is tagged 501, so its tags stay
                    ' apart from the first set's tags, which start at 101, as long as the first
                    ' folder has fewer than 400 files.
                    r(0) = q + 500
                    r(1) = stimarray(q)
                    dtable1.Rows.Add(r)

                Next q

                DolData1.Items.Refresh()
                DolData1.DataContext = dtable1.DefaultView
                DolData1.Columns(0).Width = 30
                DolData1.Columns(1).Width = 127
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Exit Sub
            End Try


            ' Replaces StimTagArray with the second set's tags. The first set's tags remain only
            ' in dtable.
            StimTagArray = (From row In dtable1
                                    Let col = row.Field(Of String)("Tag")
                                    Where col IsNot Nothing
                                    Select col).ToArray

            tbStimPath1.Text = datapath
            My.Settings.DotProbe_Stim2FilePath = datapath


            For Each Str As String In StimTagArray
                Console.WriteLine(Str)
                ' rtn1 is shared with the first handler, so after both loads the text box lists
                ' the first set's tags followed by the second set's.
                rtn1 += (Str & ",")
            Next
            textbox.Text = rtn1
            textbox.Text = textbox.Text.TrimEnd(","c)

            Shuffle(POSshuffle)
            Shuffle1(POSshuffle1)

            LRRandom = GetRandom(0, 2)

            lblstim2file.Content = datapath.Substring(datapath.LastIndexOf("\") + 1, datapath.Length - datapath.LastIndexOf("\") - 1)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Fills cb_MUI with the file names in a chosen sequence folder. This handler builds no table
    ''' and no tags. SeqPath and the saved setting are updated before GetFiles runs, so a folder
    ''' that fails to list still becomes the stored path.
    ''' </summary>
    Private Sub ButSeqLoad_Click(sender As Object, e As RoutedEventArgs) Handles ButSeqLoad.Click
        Try

            Dim datapath As String
            Dim dialog As New System.Windows.Forms.FolderBrowserDialog()
            Dim result As System.Windows.Forms.DialogResult = dialog.ShowDialog()
            If result <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            datapath = dialog.SelectedPath
            SeqPath.Text = datapath
            My.Settings.DotProbe_SeqFilePath = datapath
            Dim MUIDirectoryList() As String
            MUIDirectoryList = Directory.GetFiles(datapath)

            cb_MUI.Items.Clear()
            For Each sDir As String In MUIDirectoryList
                ' The list is cleared first, so it holds only the names from this folder.
                cb_MUI.Items.Add(sDir.Substring(sDir.LastIndexOf("\") + 1, sDir.Length - sDir.LastIndexOf("\") - 1))
            Next sDir
        Catch ex As Exception
            ' Unlike the stimulus handlers, this handler has one Try, so every error after the
            ' dialog, including one from GetFiles, is shown here.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Left empty, so choosing a sequence file here has no effect in this handler.
    ''' </summary>
    Private Sub cb_MUI_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_MUI.SelectionChanged


    End Sub

    ''' <summary>
    ''' Left empty, so selecting a row in the first stimulus grid triggers nothing in this file.
    ''' </summary>
    Private Sub DolData_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles DolData.SelectionChanged


    End Sub
End Class
