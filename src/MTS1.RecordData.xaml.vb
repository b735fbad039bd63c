' Records each trial's settings and results, and loads the stimulus and sequence folders for a
' page split across several partial-class files. RecordData copies the current labels, combo-box
' text, numeric settings and PIV_ session fields into row trial of one of six queue arrays (chosen
' by CurrentQuePosition) and then into tdata. ButBrowseStim_Click lists a folder's files into
' stimarray and dtable, binds the table to DolData, and derives a tag list and a pair count. The
' last folder segment goes into lblstimfile, which RecordData later stores in column 5 of each
' row. ButSeqLoad_Click fills cb_MUI with a second folder's file names, and But_Start_Click hands
' off to Auto_Generate.
Imports MahApps.Metro.Controls.Dialogs
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class MTS1
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' Copies the current trial's settings, labels and session details into one row (index trial)
    ''' of the array for the active queue, and into tdata. Every array uses the same column layout,
    ''' 0 to 26, so the arrays need a row bound of at least trial and a column bound of at least 26.
    ''' A CurrentQuePosition outside 1 to 6 writes only to tdata.
    ''' </summary>
    Private Sub RecordData()

        ' Each case writes the same 27 values to its own array. Cases 2 to 6 mirror case 1 column
        ' for column, so any change to a column has to be made in all six cases and in the tdata
        ' block below.
        Select Case CurrentQuePosition
            Case 1
                ' The queue's timestamp is overwritten on every recorded trial, so QueNTimeStamp
                ' ends up holding the time of the most recent trial for that queue.
                Que1TimeStamp = lblDateTimeString.Content
                T1Data(trial, 0) = lblDateTimeString.Content
                T1Data(trial, 1) = lblcompid.Content
                T1Data(trial, 2) = lblTask.Content
                T1Data(trial, 3) = lblSubject.Content
                T1Data(trial, 4) = lbltrialnum.Content
                T1Data(trial, 5) = lblstimfile.Content
                T1Data(trial, 6) = lblseqfile.Content
                ' Columns 7 to 9 take the combo boxes' displayed Text, not the selected item
                ' object.
                T1Data(trial, 7) = cb_Placement.Text
                T1Data(trial, 8) = cb_Background.Text
                T1Data(trial, 9) = cb_FRCount.Text
                ' Columns 10 to 12 store the numeric settings as text through ToString, so later
                ' readers must parse them back.
                T1Data(trial, 10) = NUDDelay.Value.ToString
                T1Data(trial, 11) = NUDTimeout.Value.ToString
                T1Data(trial, 12) = NUDITI.Value.ToString
                T1Data(trial, 13) = lblsample.Content
                T1Data(trial, 14) = lblmatch.Content
                T1Data(trial, 15) = lbldistract.Content
                T1Data(trial, 16) = lblMatlocx.Content
                T1Data(trial, 17) = lblDisLocx.Content
                T1Data(trial, 18) = lblRT.Content
                T1Data(trial, 19) = lblCorrect.Content
                ' Columns 20 to 25 come from page-level PIV_ fields rather than controls, so they
                ' repeat unchanged on every row until those fields are changed.
                T1Data(trial, 20) = PIV_Experimenter
                T1Data(trial, 21) = PIV_Location
                T1Data(trial, 22) = PIV_Crowdsize
                T1Data(trial, 23) = PIV_CrowdActivity
                T1Data(trial, 24) = PIV_Weather
                T1Data(trial, 25) = PIV_Temperature
                ' Column 26 reads the saved setting at the moment of recording, so a settings
                ' change between trials shows up from the next row on.
                T1Data(trial, 26) = My.Settings.Sound0Name

            ' Same layout as case 1, written to T2Data and Que2TimeStamp.
            Case 2

                Que2TimeStamp = lblDateTimeString.Content
                T2Data(trial, 0) = lblDateTimeString.Content
                T2Data(trial, 1) = lblcompid.Content
                T2Data(trial, 2) = lblTask.Content
                T2Data(trial, 3) = lblSubject.Content
                T2Data(trial, 4) = lbltrialnum.Content
                T2Data(trial, 5) = lblstimfile.Content
                T2Data(trial, 6) = lblseqfile.Content
                T2Data(trial, 7) = cb_Placement.Text
                T2Data(trial, 8) = cb_Background.Text
                T2Data(trial, 9) = cb_FRCount.Text
                T2Data(trial, 10) = NUDDelay.Value.ToString
                T2Data(trial, 11) = NUDTimeout.Value.ToString
                T2Data(trial, 12) = NUDITI.Value.ToString
                T2Data(trial, 13) = lblsample.Content
                T2Data(trial, 14) = lblmatch.Content
                T2Data(trial, 15) = lbldistract.Content
                T2Data(trial, 16) = lblMatlocx.Content
                T2Data(trial, 17) = lblDisLocx.Content
                T2Data(trial, 18) = lblRT.Content
                T2Data(trial, 19) = lblCorrect.Content
                T2Data(trial, 20) = PIV_Experimenter
                T2Data(trial, 21) = PIV_Location
                T2Data(trial, 22) = PIV_Crowdsize
                T2Data(trial, 23) = PIV_CrowdActivity
                T2Data(trial, 24) = PIV_Weather
                T2Data(trial, 25) = PIV_Temperature
                T2Data(trial, 26) = My.Settings.Sound0Name

            Case 3

                Que3TimeStamp = lblDateTimeString.Content
                T3Data(trial, 0) = lblDateTimeString.Content
                T3Data(trial, 1) = lblcompid.Content
                T3Data(trial, 2) = lblTask.Content
                T3Data(trial, 3) = lblSubject.Content
                T3Data(trial, 4) = lbltrialnum.Content
                T3Data(trial, 5) = lblstimfile.Content
                T3Data(trial, 6) = lblseqfile.Content
                T3Data(trial, 7) = cb_Placement.Text
                T3Data(trial, 8) = cb_Background.Text
                T3Data(trial, 9) = cb_FRCount.Text
                T3Data(trial, 10) = NUDDelay.Value.ToString
                T3Data(trial, 11) = NUDTimeout.Value.ToString
                T3Data(trial, 12) = NUDITI.Value.ToString
                T3Data(trial, 13) = lblsample.Content
                T3Data(trial, 14) = lblmatch.Content
                T3Data(trial, 15) = lbldistract.Content
                T3Data(trial, 16) = lblMatlocx.Content
                T3Data(trial, 17) = lblDisLocx.Content
                T3Data(trial, 18) = lblRT.Content
                T3Data(trial, 19) = lblCorrect.Content
                T3Data(trial, 20) = PIV_Experimenter
                T3Data(trial, 21) = PIV_Location
                T3Data(trial, 22) = PIV_Crowdsize
                T3Data(trial, 23) = PIV_CrowdActivity
                T3Data(trial, 24) = PIV_Weather
                T3Data(trial, 25) = PIV_Temperature
                T3Data(trial, 26) = My.Settings.Sound0Name


            Case 4

                Que4TimeStamp = lblDateTimeString.Content
                T4Data(trial, 0) = lblDateTimeString.Content
                T4Data(trial, 1) = lblcompid.Content
                T4Data(trial, 2) = lblTask.Content
                T4Data(trial, 3) = lblSubject.Content
                T4Data(trial, 4) = lbltrialnum.Content
                T4Data(trial, 5) = lblstimfile.Content
                T4Data(trial, 6) = lblseqfile.Content
                T4Data(trial, 7) = cb_Placement.Text
                T4Data(trial, 8) = cb_Background.Text
                T4Data(trial, 9) = cb_FRCount.Text
                T4Data(trial, 10) = NUDDelay.Value.ToString
                T4Data(trial, 11) = NUDTimeout.Value.ToString
                T4Data(trial, 12) = NUDITI.Value.ToString
                T4Data(trial, 13) = lblsample.Content
                T4Data(trial, 14) = lblmatch.Content
                T4Data(trial, 15) = lbldistract.Content
                T4Data(trial, 16) = lblMatlocx.Content
                T4Data(trial, 17) = lblDisLocx.Content
                T4Data(trial, 18) = lblRT.Content
                T4Data(trial, 19) = lblCorrect.Content
                T4Data(trial, 20) = PIV_Experimenter
                T4Data(trial, 21) = PIV_Location
                T4Data(trial, 22) = PIV_Crowdsize
                T4Data(trial, 23) = PIV_CrowdActivity
                T4Data(trial, 24) = PIV_Weather
                T4Data(trial, 25) = PIV_Temperature
                T4Data(trial, 26) = My.Settings.Sound0Name

            Case 5
                Que5TimeStamp = lblDateTimeString.Content
                T5Data(trial, 0) = lblDateTimeString.Content
                T5Data(trial, 1) = lblcompid.Content
                T5Data(trial, 2) = lblTask.Content
                T5Data(trial, 3) = lblSubject.Content
                T5Data(trial, 4) = lbltrialnum.Content
                T5Data(trial, 5) = lblstimfile.Content
                T5Data(trial, 6) = lblseqfile.Content
                T5Data(trial, 7) = cb_Placement.Text
                T5Data(trial, 8) = cb_Background.Text
                T5Data(trial, 9) = cb_FRCount.Text
                T5Data(trial, 10) = NUDDelay.Value.ToString
                T5Data(trial, 11) = NUDTimeout.Value.ToString
                T5Data(trial, 12) = NUDITI.Value.ToString
                T5Data(trial, 13) = lblsample.Content
                T5Data(trial, 14) = lblmatch.Content
                T5Data(trial, 15) = lbldistract.Content
                T5Data(trial, 16) = lblMatlocx.Content
                T5Data(trial, 17) = lblDisLocx.Content
                T5Data(trial, 18) = lblRT.Content
                T5Data(trial, 19) = lblCorrect.Content
                T5Data(trial, 20) = PIV_Experimenter
                T5Data(trial, 21) = PIV_Location
                T5Data(trial, 22) = PIV_Crowdsize
                T5Data(trial, 23) = PIV_CrowdActivity
                T5Data(trial, 24) = PIV_Weather
                T5Data(trial, 25) = PIV_Temperature
                T5Data(trial, 26) = My.Settings.Sound0Name


            Case 6
                Que6TimeStamp = lblDateTimeString.Content
                T6Data(trial, 0) = lblDateTimeString.Content
                T6Data(trial, 1) = lblcompid.Content
                T6Data(trial, 2) = lblTask.Content
                T6Data(trial, 3) = lblSubject.Content
                T6Data(trial, 4) = lbltrialnum.Content
                T6Data(trial, 5) = lblstimfile.Content
                T6Data(trial, 6) = lblseqfile.Content
                T6Data(trial, 7) = cb_Placement.Text
                T6Data(trial, 8) = cb_Background.Text
                T6Data(trial, 9) = cb_FRCount.Text
                T6Data(trial, 10) = NUDDelay.Value.ToString
                T6Data(trial, 11) = NUDTimeout.Value.ToString
                T6Data(trial, 12) = NUDITI.Value.ToString
                T6Data(trial, 13) = lblsample.Content
                T6Data(trial, 14) = lblmatch.Content
                T6Data(trial, 15) = lbldistract.Content
                T6Data(trial, 16) = lblMatlocx.Content
                T6Data(trial, 17) = lblDisLocx.Content
                T6Data(trial, 18) = lblRT.Content
                T6Data(trial, 19) = lblCorrect.Content
                T6Data(trial, 20) = PIV_Experimenter
                T6Data(trial, 21) = PIV_Location
                T6Data(trial, 22) = PIV_Crowdsize
                T6Data(trial, 23) = PIV_CrowdActivity
                T6Data(trial, 24) = PIV_Weather
                T6Data(trial, 25) = PIV_Temperature
                T6Data(trial, 26) = My.Settings.Sound0Name

        End Select

        '' we also will record all data to the complete data array tdata

        tdata(trial, 0) = lblDateTimeString.Content
        ' Runs for every call regardless of queue, after the queue row, from the same controls, so
        ' the queue row and the tdata row for a trial hold identical values; calling twice with
        ' the same trial overwrites both rows.
        tdata(trial, 1) = lblcompid.Content
        tdata(trial, 2) = lblTask.Content
        tdata(trial, 3) = lblSubject.Content
        tdata(trial, 4) = lbltrialnum.Content
        tdata(trial, 5) = lblstimfile.Content
        tdata(trial, 6) = lblseqfile.Content
        tdata(trial, 7) = cb_Placement.Text
        tdata(trial, 8) = cb_Background.Text
        tdata(trial, 9) = cb_FRCount.Text
        tdata(trial, 10) = NUDDelay.Value.ToString
        tdata(trial, 11) = NUDTimeout.Value.ToString
        tdata(trial, 12) = NUDITI.Value.ToString
        tdata(trial, 13) = lblsample.Content
        tdata(trial, 14) = lblmatch.Content
        tdata(trial, 15) = lbldistract.Content
        tdata(trial, 16) = lblMatlocx.Content
        tdata(trial, 17) = lblDisLocx.Content
        tdata(trial, 18) = lblRT.Content
        tdata(trial, 19) = lblCorrect.Content
        tdata(trial, 20) = PIV_Experimenter
        tdata(trial, 21) = PIV_Location
        tdata(trial, 22) = PIV_Crowdsize
        tdata(trial, 23) = PIV_CrowdActivity
        tdata(trial, 24) = PIV_Weather
        tdata(trial, 25) = PIV_Temperature
        tdata(trial, 26) = My.Settings.Sound0Name


    End Sub

    ''' <summary>
    ''' Loads a stimulus folder: each file name becomes a numbered row in dtable, shown in DolData,
    ''' and the tags, count and folder name are pushed to the page.
    ''' </summary>
    Private Sub ButBrowseStim_Click(sender As Object, e As RoutedEventArgs) Handles ButBrowseStim.Click

        Try

            ' Reset before the dialog opens, so even a cancelled choice leaves stimcount at zero
            ' while the table and labels keep their earlier contents.
            stimcount = 0


            Dim fbdialog As New Forms.FolderBrowserDialog

            Dim result As Forms.DialogResult = fbdialog.ShowDialog()
            ' Any result other than OK returns here, leaving everything except stimcount as it
            ' was.
            If result <> Forms.DialogResult.OK Then Exit Sub

            Dim file As String

            Dim path As String = fbdialog.SelectedPath

            Try

                ' Directory.GetFiles lists only files directly inside the folder, not subfolders,
                ' and gives no guaranteed sort order, so the tag a file receives depends on that
                ' order.
                Dim aryFi As String() = Directory.GetFiles(path)
                For Each file In aryFi
                    ' The counter is raised before storing, so stimarray uses slots 1 to stimcount
                    ' and slot 0 stays unused; stimarray must be large enough for the folder's
                    ' file count plus one.
                    stimcount = stimcount + 1

                    ' Keeps the text after the last backslash: for "C:\stim\a.png" the last
                    ' backslash is at 7 and the length is 13, so it takes 5 characters from index
                    ' 8, giving "a.png".
                    stimarray(stimcount) = file.Substring(file.LastIndexOf("\") + 1, file.Length - file.LastIndexOf("\") - 1)

                Next

                ' Cleared first so rows from a previously chosen folder do not remain.
                dtable.Clear()

                Dim x As Integer
                For x = 1 To (stimcount)
                    Dim r As DataRow

                    r = dtable.NewRow
                    ' Column 0 gets the tag, index plus 100, and column 1 the file name: three
                    ' files become tags 101, 102 and 103.
                    r(0) = x + 100
                    r(1) = stimarray(x)
                    dtable.Rows.Add(r)

                Next x

                ' Setting DataContext to the table's default view makes the grid show the new
                ' rows. Setting widths by index 0 and 1 needs the grid to already have at least
                ' two columns, otherwise this throws and is caught below.
                DolData.Items.Refresh()
                DolData.DataContext = dtable.DefaultView
                DolData.Columns(0).Width = 30
                DolData.Columns(1).Width = 127

            Catch ex As Exception
                ' Any failure while listing, storing or binding shows the message and leaves
                ' before the path box, tag list and counts are updated.
                MessageBox.Show(ex.Message)
                Exit Sub
            End Try

            ' This reads column 0 (the tags) from whatever dtable now holds, so it must run
            ' after the table is filled.
            StimTagArray = (From d In dtable
                 Select d(0)).ToArray()

            tbStimPath.Text = path


            ' Rebuilt from empty on every load so tags from an earlier folder are not kept.
            rtn1 = ""

            ' Each tag is converted to String by the loop variable's type and also written to the
            ' console.
            For Each element As String In StimTagArray
                Console.WriteLine(element)

                ' build the list of unique stimtags to search the data for for analysis
                rtn1 = rtn1 & element & ","

            Next

            ' The list is built with a comma after every tag, and the next step trims the trailing
            ' comma: "101,102,103," becomes "101,102,103".
            textbox.Text = rtn1

            'build list to search for the data files

            textbox.Text = textbox.Text.TrimEnd(",")

            lblStimNum.Content = stimcount
            ' Counts ordered pairs of different stimuli: n(n-1)/2 unordered pairs times 2. With 4
            ' stimuli that is 4×3/2 = 6, times 2 = 12; zero or one stimulus gives 0. The /
            ' operator yields a Double.
            lblstimcombos.Content = ((((stimcount * (stimcount - 1)) / 2)) * 2)


            ' Takes the folder's last path segment, so "C:\stim\setA" gives "setA". RecordData
            ' copies this label into column 5 of each trial row.
            lblstimfile.Content = path.Substring(path.LastIndexOf("\") + 1, path.Length - path.LastIndexOf("\") - 1)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads a sequence folder: shows its path and lists the names of the files directly inside it
    ''' in cb_MUI.
    ''' </summary>
    Private Sub ButSeqLoad_Click(sender As Object, e As RoutedEventArgs) Handles ButSeqLoad.Click

        Try

            Dim fbdialog As New Forms.FolderBrowserDialog

            Dim result As Forms.DialogResult = fbdialog.ShowDialog()
            If result <> Forms.DialogResult.OK Then Exit Sub

            Dim file As String

            Dim path As String

            path = fbdialog.SelectedPath

            ' The path is displayed before the folder is read, so it still shows if reading then
            ' fails.
            SeqPath.Text = path

            ' Cleared before GetFiles is called. If reading the folder throws, the list stays
            ' empty and the message is shown.
            cb_MUI.Items.Clear()
            Dim aryFi As String() = Directory.GetFiles(path)

            For Each file In aryFi

                ' The list is cleared first, so it holds only the names from this folder.
                cb_MUI.Items.Add(file.Substring(file.LastIndexOf("\") + 1, file.Length - file.LastIndexOf("\") - 1))

            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub cb_MUI_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_MUI.SelectionChanged

    End Sub

    Private Sub DolData_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles DolData.SelectionChanged
    End Sub

    ''' <summary>
    ''' Start does no work of its own and passes straight to Auto_Generate, with no check here that
    ''' a stimulus or sequence folder has been chosen.
    ''' </summary>
    Private Sub But_Start_Click(sender As Object, e As RoutedEventArgs) Handles But_Start.Click


        Call Auto_Generate()

    End Sub

End Class
