' Handles the button on the ViewMore page: it asks for a stimulus folder, lists the folder's files
' in the DolData grid, and sorts the file names into twenty groups by first letter, A through T.
' For each group, the names are gathered in a text box and split into an array that is passed to
' that group's Shuffle method. The first line of the group's _Mixed text box is then shown in its
' onset label. Group counts decide which group checkboxes show, the checked groups' count labels
' fill listBox1, and the smallest of those counts sets which of the radio buttons Rb1 to Rb8 can
' be chosen. Text boxes, counts and flags are reset before the dialog opens. dtable, StimTagArray,
' the labels and the controls are then filled in a fixed order, since each later step reads what
' an earlier one wrote.
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class ViewMore
    Inherits Page

    'handles button click
    Private Sub button_Click(sender As Object, e As RoutedEventArgs) Handles button.Click

        ' The outer Try has an empty Catch. Any exception outside the inner Try, such as a failed
        ' cast in the minimum step, ends the handler with no message and leaves the later labels
        ' and buttons as they were.
        Try
            Dim i As Integer
            ' stimcount is both the number of files read and the last used index of stimarray, so
            ' it must be 0 before the file loop counts up from it.
            stimcount = 0
            ' The group steps append names to tbA through tbT, so these boxes are emptied first.
            ' Otherwise a second folder's names would be added after the first folder's and end up
            ' in the same group arrays.
            tbA.Text = ""
            tbB.Text = ""
            tbC.Text = ""
            tbD.Text = ""
            tbE.Text = ""
            tbF.Text = ""
            tbG.Text = ""
            tbH.Text = ""
            tbI.Text = ""
            tbJ.Text = ""
            tbK.Text = ""
            tbL.Text = ""
            tbM.Text = ""
            tbN.Text = ""
            tbO.Text = ""
            tbP.Text = ""
            tbQ.Text = ""
            tbR.Text = ""
            tbS.Text = ""
            tbT.Text = ""
            ' The _Mixed boxes are read after each Shuffle call to get the onset label, so they
            ' start empty on each click.
            tbA_Mixed.Text = ""
            tbB_Mixed.Text = ""
            tbC_Mixed.Text = ""
            tbD_Mixed.Text = ""
            tbE_Mixed.Text = ""
            tbF_Mixed.Text = ""
            tbG_Mixed.Text = ""
            tbH_Mixed.Text = ""
            tbI_Mixed.Text = ""
            tbJ_Mixed.Text = ""
            tbK_Mixed.Text = ""
            tbL_Mixed.Text = ""
            tbM_Mixed.Text = ""
            tbN_Mixed.Text = ""
            tbO_Mixed.Text = ""
            tbP_Mixed.Text = ""
            tbQ_Mixed.Text = ""
            tbR_Mixed.Text = ""
            tbS_Mixed.Text = ""
            tbT_Mixed.Text = ""
            ' The counts are zeroed here, before the dialog, and are next read by the checkbox
            ' step; this handler's own lines only zero them.
            ACount = 0
            BCount = 0
            CCount = 0
            DCount = 0
            ECount = 0
            FCount = 0
            GCount = 0
            HCount = 0
            ICount = 0
            JCount = 0
            KCount = 0
            LCount = 0
            MCount = 0
            NCount = 0
            OCount = 0
            PCount = 0
            QCount = 0
            RCount = 0
            SCount = 0
            TCount = 0
            ' The letter flags are set by the group steps below, so they are cleared too.
            ClearGroupFlags()


            ' If the dialog is cancelled, the previous folder is listed again. If GetFiles rejects
            ' the path, the inner Catch shows the error and ends the handler.
            Dim dlg = New System.Windows.Forms.FolderBrowserDialog
            ' The dialog is a Windows Forms folder browser shown from this WPF page. Everything
            ' above has already been cleared, so a cancel with no earlier folder exits at the
            ' empty-path check with the text boxes empty and the counts at 0.
            Dim sanswer As System.Windows.Forms.DialogResult = dlg.ShowDialog()
            Dim sfolderpath As String = dlg.SelectedPath
            If sanswer <> System.Windows.Forms.DialogResult.OK Then sfolderpath = folderpath
            If String.IsNullOrEmpty(sfolderpath) Then Exit Sub
            ' The path is stored before the folder is read, so a folder that then fails in
            ' GetFiles is still the one reused on the next cancel.
            folderpath = sfolderpath
            Dim s As String
            ' Failures while reading the folder or filling the table are shown here, and the steps
            ' below are skipped.
            Try
                ' Select directory 
                'determine file path
                Dim filePath As String() = IO.Directory.GetFiles(sfolderpath)

                'add the name of each file in the folder to stimarray
                For Each s In filePath
                    ' The count is incremented before the store, so names occupy stimarray(1) to
                    ' stimarray(stimcount) and index 0 is not written here. Entries past stimcount
                    ' left by a larger earlier folder stay in the array but are not read, since
                    ' the table loop stops at stimcount.
                    stimcount = stimcount + 1
                    ' Keeps the text after the last backslash. For a path ending in "stim\A1.wav",
                    ' the start is one past that backslash and the length runs to the end, giving
                    ' "A1.wav".
                    stimarray(stimcount) = s.Substring(s.LastIndexOf("\") + 1, s.Length - s.LastIndexOf("\") - 1)
                Next
                ' Clearing the table drops the previous folder's rows. It runs after GetFiles, so
                ' a GetFiles failure leaves the old rows in place when the inner Catch exits.
                dtable.Clear()

                'loop through an and list all items in the array
                For i = 1 To stimcount
                    ' Row i holds stimarray(i). With stimcount 0 the loop body never runs and the
                    ' table stays empty.
                    Dim dr As DataRow
                    dr = dtable.NewRow()
                    ' Column 0 is the file's position plus 100, so the first, second and third
                    ' files are numbered 101, 102 and 103. Column 1 holds the name that the group
                    ' loops and StimTagArray read.
                    dr(0) = i + 100
                    dr(1) = stimarray(i)
                    dtable.Rows.Add(dr)
                Next i
                'display the information contained in the datatable
                DolData.Items.Refresh()
                ' The grid is bound to the table's DefaultView, so it shows the rows just added.
                ' The widths set next index Columns(0) and Columns(1), and an exception there is
                ' reported by the inner Catch.
                DolData.DataContext = dtable.DefaultView
                DolData.Columns(0).Width = 30
                DolData.Columns(1).Width = 127

            Catch ex As Exception
                ' Exit Sub here leaves the text boxes cleared above empty. The path labels,
                ' checkboxes, list and radio buttons keep what the previous click left.
                MessageBox.Show(ex.Message)
                Exit Sub
            End Try

            ' An empty folder shows this message but does not stop the handler. Every group comes
            ' out empty, listBox1 stays empty, and the minimum step then fails into the silent
            ' outer Catch.
            If stimcount = 0 Then
                MsgBox("Folder has no valid items")
            Else
                ready = True
            End If
            'set stimtag array to be used by other forms
            StimTagArray = dtable.AsEnumerable().Select(Function(r) CStr(r(1))).ToArray()
            ' The path and count labels are set whether or not files were found, so an empty
            ' folder shows its path with a count of 0.
            lblstimpath.Content = sfolderpath
            ' stimcount counts every file in the folder, including names that join no letter
            ' group.
            lblStimNum.Content = (stimcount)
            ' The folder's last path segment is taken the same way as the file names. A path
            ' ending in a backslash, as a drive root does, gives an empty string here.
            lblStimFile.Content = sfolderpath.Substring(sfolderpath.LastIndexOf("\") + 1, sfolderpath.Length - sfolderpath.LastIndexOf("\") - 1)
            'setup stimulation file

            'define array paths
            Dim line As String
            Dim line1stA As String
            ' The separator matches the vbCrLf appended after each name, so splitting with
            ' RemoveEmptyEntries drops only the empty piece after the last name.
            Dim Linesplitter As String = vbCrLf

            ' dtable rows are 0-based, so row i here holds stimarray(i + 1). The groups are built
            ' from the table, not from the array.
            For i = 0 To stimcount - 1
                line = dtable.Rows(i).Item(1)
                Dim search As String = "A"
                ' A file joins the group of its first letter, the letter setslides picks the group
                ' by. The search is ordinal and case-sensitive, so "a1.wav" joins no group.
                Dim found As Boolean = line.StartsWith(search)
                If found = True Then
                    ' Each match adds the name plus vbCrLf, so two A files give "A1.wav" & vbCrLf
                    ' & "A2.wav" & vbCrLf.
                    tbA.Text = tbA.Text & dtable.Rows(i).Item(1) & vbCrLf
                    ' AFlag records that at least one name starts with "A". The list step below
                    ' needs it together with cbA's check.
                    AFlag = True
                End If
            Next i
            ' For the text above, the split gives {"A1.wav", "A2.wav"}. With no A files the text
            ' is empty and arrayA has length 0.
            arrayA = tbA.Text.Split(New String() {Linesplitter}, StringSplitOptions.RemoveEmptyEntries)
            ' ShuffleA receives the group array. The onset label below is read from tbA_Mixed
            ' after this call, not from arrayA.
            ShuffleA(arrayA)
            ' Split returns at least one element, so SA(0) exists even when tbA_Mixed is empty; in
            ' that case the label shows an empty string.
            Dim SA As String() = tbA_Mixed.Text.Split(vbLf)
            ' If tbA_Mixed's lines end in vbCrLf, splitting on vbLf alone leaves the carriage
            ' return at the end of SA(0).
            line1stA = SA(0)
            lblOnsetStimA.Content = line1stA

            ' The blocks for B through T repeat the A steps, each with its own text box, flag,
            ' array, Shuffle method, _Mixed box and onset label. A change to one block's steps
            ' needs the same change in the other nineteen.
            For i = 0 To stimcount - 1
                line = dtable.Rows(i).Item(1)
                Dim search As String = "B"
                ' Each name has a single first character, so no file joins two groups. Names
                ' starting with a digit or with U to Z join none and stay only in the table and
                ' StimTagArray.
                Dim found As Boolean = line.StartsWith(search)
                If found = True Then
                    tbB.Text = tbB.Text & dtable.Rows(i).Item(1) & vbCrLf
                    BFlag = True
                End If
            Next i
            arrayB = tbB.Text.Split(New String() {Linesplitter}, StringSplitOptions.RemoveEmptyEntries)
            ShuffleB(arrayB)
            Dim SB As String() = tbB_Mixed.Text.Split(vbLf)
            Dim line1stB As String = SB(0)
            lblOnsetStimB.Content = line1stB

            For i = 0 To stimcount - 1
                line = dtable.Rows(i).Item(1)
                Dim search As String = "C"
                Dim found As Boolean = line.StartsWith(search)
                If found = True Then
                    tbC.Text = tbC.Text & dtable.Rows(i).Item(1) & vbCrLf
                    CFlag = True
                End If
            Next i
            arrayC = tbC.Text.Split(New String() {Linesplitter}, StringSplitOptions.RemoveEmptyEntries)
            ShuffleC(arrayC)
            Dim SC As String() = tbC_Mixed.Text.Split(vbLf)
            Dim line1stC As String = SC(0)
            lblOnsetStimC.Content = (line1stC)

            For i = 0 To stimcount - 1
                line = dtable.Rows(i).Item(1)
                Dim search As String = "D"
                Dim found As Boolean = line.StartsWith(search)
                If found = True Then
                    tbD.Text = tbD.Text & dtable.Rows(i).Item(1) & vbCrLf
                    DFlag = True
                End If
            Next i
            arrayD = tbD.Text.Split(New String() {Linesplitter}, StringSplitOptions.RemoveEmptyEntries)
            ShuffleD(arrayD)
            Dim SD As String() = tbD_Mixed.Text.Split(vbLf)
            Dim line1stD As String = SD(0)
            lblOnsetStimD.Content = (line1stD)

            For i = 0 To stimcount - 1
                line = dtable.Rows(i).Item(1)
                Dim search As String = "E"
                Dim found As Boolean = line.StartsWith(search)
                If found = True Then
                    tbE.Text = tbE.Text & dtable.Rows(i).Item(1) & vbCrLf
                    EFlag = True
                End If
            Next i
            arrayE = tbE.Text.Split(New String() {Linesplitter}, StringSplitOptions.RemoveEmptyEntries)
            ShuffleE(arrayE)
            Dim SE As String() = tbE_Mixed.Text.Split(vbLf)
            Dim line1stE As String = SE(0)
            lblOnsetStimE.Content = (line1stE)


            For i = 0 To stimcount - 1
                line = dtable.Rows(i).Item(1)
                Dim search As String = "F"
                Dim found As Boolean = line.StartsWith(search)
                If found = True Then
                    tbF.Text = tbF.Text & dtable.Rows(i).Item(1) & vbCrLf
                    FFlag = True
                End If
            Next i
            arrayF = tbF.Text.Split(New String() {Linesplitter}, StringSplitOptions.RemoveEmptyEntries)
            ShuffleF(arrayF)
            Dim SF As String() = tbF_Mixed.Text.Split(vbLf)
            Dim line1stF As String = SF(0)
            lblOnsetStimF.Content = (line1stF)

            For i = 0 To stimcount - 1
                line = dtable.Rows(i).Item(1)
                Dim search As String = "G"
                Dim found As Boolean = line.StartsWith(search)
                If found = True Then
                    tbG.Text = tbG.Text & dtable.Rows(i).Item(1) & vbCrLf
                    GFlag = True
                End If
            Next i
            arrayG = tbG.Text.Split(New String() {Linesplitter}, StringSplitOptions.RemoveEmptyEntries)
            ShuffleG(arrayG)
            Dim SG As String() = tbG_Mixed.Text.Split(vbLf)
            Dim line1stG As String = SG(0)
            lblOnsetStimG.Content = (line1stG)

            For i = 0 To stimcount - 1
                line = dtable.Rows(i).Item(1)
                Dim search As String = "H"
                Dim found As Boolean = line.StartsWith(search)
                If found = True Then
                    tbH.Text = tbH.Text & dtable.Rows(i).Item(1) & vbCrLf
                    HFlag = True
                End If
            Next i
            arrayH = tbH.Text.Split(New String() {Linesplitter}, StringSplitOptions.RemoveEmptyEntries)
            ShuffleH(arrayH)
            Dim SH As String() = tbH_Mixed.Text.Split(vbLf)
            Dim line1stH As String = SH(0)
            lblOnsetStimH.Content = (line1stH)

            For i = 0 To stimcount - 1
                line = dtable.Rows(i).Item(1)
                Dim search As String = "I"
                Dim found As Boolean = line.StartsWith(search)
                If found = True Then
                    tbI.Text = tbI.Text & dtable.Rows(i).Item(1) & vbCrLf
                    IFlag = True
                End If
            Next i
            arrayI = tbI.Text.Split(New String() {Linesplitter}, StringSplitOptions.RemoveEmptyEntries)
            ShuffleI(arrayI)
            Dim SI As String() = tbI_Mixed.Text.Split(vbLf)
            Dim line1stI As String = SI(0)
            lblOnsetStimI.Content = (line1stI)

            For i = 0 To stimcount - 1
                line = dtable.Rows(i).Item(1)
                Dim search As String = "J"
                Dim found As Boolean = line.StartsWith(search)
                If found = True Then
                    tbJ.Text = tbJ.Text & dtable.Rows(i).Item(1) & vbCrLf
                    JFlag = True
                End If
            Next i
            arrayJ = tbJ.Text.Split(New String() {Linesplitter}, StringSplitOptions.RemoveEmptyEntries)
            ShuffleJ(arrayJ)
            Dim SJ As String() = tbJ_Mixed.Text.Split(vbLf)
            Dim line1stJ As String = SJ(0)
            lblOnsetStimJ.Content = (line1stJ)

            For i = 0 To stimcount - 1
                line = dtable.Rows(i).Item(1)
                Dim search As String = "K"
                Dim found As Boolean = line.StartsWith(search)
                If found = True Then
                    tbK.Text = tbK.Text & dtable.Rows(i).Item(1) & vbCrLf
                    KFlag = True
                End If
            Next i
            arrayK = tbK.Text.Split(New String() {Linesplitter}, StringSplitOptions.RemoveEmptyEntries)
            ShuffleK(arrayK)
            Dim SK As String() = tbK_Mixed.Text.Split(vbLf)
            Dim line1stK As String = SK(0)
            lblOnsetStimK.Content = (line1stK)

            For i = 0 To stimcount - 1
                line = dtable.Rows(i).Item(1)
                Dim search As String = "L"
                Dim found As Boolean = line.StartsWith(search)
                If found = True Then
                    tbL.Text = tbL.Text & dtable.Rows(i).Item(1) & vbCrLf
                    LFlag = True
                End If
            Next i
            arrayL = tbL.Text.Split(New String() {Linesplitter}, StringSplitOptions.RemoveEmptyEntries)
            ShuffleL(arrayL)
            Dim SL As String() = tbL_Mixed.Text.Split(vbLf)
            Dim line1stL As String = SL(0)
            lblOnsetStimL.Content = (line1stL)

            For i = 0 To stimcount - 1
                line = dtable.Rows(i).Item(1)
                Dim search As String = "M"
                Dim found As Boolean = line.StartsWith(search)
                If found = True Then
                    tbM.Text = tbM.Text & dtable.Rows(i).Item(1) & vbCrLf
                    MFlag = True
                End If
            Next i
            arrayM = tbM.Text.Split(New String() {Linesplitter}, StringSplitOptions.RemoveEmptyEntries)
            ShuffleM(arrayM)
            Dim SM As String() = tbM_Mixed.Text.Split(vbLf)
            Dim line1stM As String = SM(0)
            lblOnsetStimM.Content = (line1stM)

            For i = 0 To stimcount - 1
                line = dtable.Rows(i).Item(1)
                Dim search As String = "N"
                Dim found As Boolean = line.StartsWith(search)
                If found = True Then
                    tbN.Text = tbN.Text & dtable.Rows(i).Item(1) & vbCrLf
                    NFlag = True
                End If
            Next i
            arrayN = tbN.Text.Split(New String() {Linesplitter}, StringSplitOptions.RemoveEmptyEntries)
            ShuffleN(arrayN)
            Dim SN As String() = tbN_Mixed.Text.Split(vbLf)
            Dim line1stN As String = SN(0)
            lblOnsetStimN.Content = (line1stN)

            For i = 0 To stimcount - 1
                line = dtable.Rows(i).Item(1)
                Dim search As String = "O"
                Dim found As Boolean = line.StartsWith(search)
                If found = True Then
                    tbO.Text = tbO.Text & dtable.Rows(i).Item(1) & vbCrLf
                    OFlag = True
                End If
            Next i
            arrayO = tbO.Text.Split(New String() {Linesplitter}, StringSplitOptions.RemoveEmptyEntries)
            ShuffleO(arrayO)
            Dim SO As String() = tbO_Mixed.Text.Split(vbLf)
            Dim line1stO As String = SO(0)
            lblOnsetStimO.Content = (line1stO)

            For i = 0 To stimcount - 1
                line = dtable.Rows(i).Item(1)
                Dim search As String = "P"
                Dim found As Boolean = line.StartsWith(search)
                If found = True Then
                    tbP.Text = tbP.Text & dtable.Rows(i).Item(1) & vbCrLf
                    PFlag = True
                End If
            Next i
            arrayP = tbP.Text.Split(New String() {Linesplitter}, StringSplitOptions.RemoveEmptyEntries)
            ShuffleP(arrayP)
            Dim SP As String() = tbP_Mixed.Text.Split(vbLf)
            Dim line1stP As String = SP(0)
            lblOnsetStimP.Content = (line1stP)

            For i = 0 To stimcount - 1
                line = dtable.Rows(i).Item(1)
                Dim search As String = "Q"
                Dim found As Boolean = line.StartsWith(search)
                If found = True Then
                    tbQ.Text = tbQ.Text & dtable.Rows(i).Item(1) & vbCrLf
                    QFlag = True
                End If
            Next i
            arrayQ = tbQ.Text.Split(New String() {Linesplitter}, StringSplitOptions.RemoveEmptyEntries)
            ShuffleQ(arrayQ)
            Dim SQ As String() = tbQ_Mixed.Text.Split(vbLf)
            Dim line1stQ As String = SQ(0)
            lblOnsetStimQ.Content = (line1stQ)

            For i = 0 To stimcount - 1
                line = dtable.Rows(i).Item(1)
                Dim search As String = "R"
                Dim found As Boolean = line.StartsWith(search)
                If found = True Then
                    tbR.Text = tbR.Text & dtable.Rows(i).Item(1) & vbCrLf
                    RFlag = True
                End If
            Next i
            arrayR = tbR.Text.Split(New String() {Linesplitter}, StringSplitOptions.RemoveEmptyEntries)
            ShuffleR(arrayR)
            Dim SR As String() = tbR_Mixed.Text.Split(vbLf)
            Dim line1stR As String = SR(0)
            lblOnsetStimR.Content = (line1stR)

            For i = 0 To stimcount - 1
                line = dtable.Rows(i).Item(1)
                Dim search As String = "S"
                Dim found As Boolean = line.StartsWith(search)
                If found = True Then
                    tbS.Text = tbS.Text & dtable.Rows(i).Item(1) & vbCrLf
                    SFlag = True
                End If
            Next i
            arrayS = tbS.Text.Split(New String() {Linesplitter}, StringSplitOptions.RemoveEmptyEntries)
            ShuffleS(arrayS)
            Dim SS As String() = tbS_Mixed.Text.Split(vbLf)
            Dim line1stS As String = SS(0)
            lblOnsetStimS.Content = (line1stS)

            For i = 0 To stimcount - 1
                line = dtable.Rows(i).Item(1)
                Dim search As String = "T"
                Dim found As Boolean = line.StartsWith(search)
                If found = True Then
                    tbT.Text = tbT.Text & dtable.Rows(i).Item(1) & vbCrLf
                    TFlag = True
                End If
            Next i
            ' T is the last group. After this block, each group array and onset label from A to T
            ' has been set. The checkbox step that follows reads only the counts, not these
            ' arrays.
            arrayT = tbT.Text.Split(New String() {Linesplitter}, StringSplitOptions.RemoveEmptyEntries)
            ShuffleT(arrayT)
            Dim ST As String() = tbT_Mixed.Text.Split(vbLf)
            Dim line1stT As String = ST(0)
            lblOnsetStimT.Content = (line1stT)


            'Electrode view only display items that are availible in folder
            'if the item count is at least two show its checkbox otherwise hide it
            If ACount >= 2 Then
                ' A group's box is shown and checked only when ACount is at least 2. With ACount
                ' at 1 or 0, the box is hidden and unchecked, and the group drops out of the list
                ' even if AFlag is set.
                cbA.Visibility = Windows.Visibility.Visible
                cbA.IsChecked = True
            Else
                ' Hidden keeps the checkbox's layout space. It is unchecked too, so the list step
                ' below sees no check left from an earlier pick.
                cbA.Visibility = Windows.Visibility.Hidden
                cbA.IsChecked = False
            End If
            If BCount >= 2 Then
                ' Each block up to T uses the same threshold of 2 with its own count and box. Only
                ' Visibility and IsChecked change here, so a user's earlier uncheck of a visible
                ' box is overwritten on each click.
                cbB.Visibility = Windows.Visibility.Visible
                cbB.IsChecked = True
            Else
                cbB.Visibility = Windows.Visibility.Hidden
                cbB.IsChecked = False
            End If
            If CCount >= 2 Then
                cbC.Visibility = Windows.Visibility.Visible
                cbC.IsChecked = True
            Else
                cbC.Visibility = Windows.Visibility.Hidden
                cbC.IsChecked = False
            End If
            If DCount >= 2 Then
                cbD.Visibility = Windows.Visibility.Visible
                cbD.IsChecked = True
            Else
                cbD.Visibility = Windows.Visibility.Hidden
                cbD.IsChecked = False
            End If
            If ECount >= 2 Then
                cbE.Visibility = Windows.Visibility.Visible
                cbE.IsChecked = True
            Else
                cbE.Visibility = Windows.Visibility.Hidden
                cbE.IsChecked = False
            End If
            If FCount >= 2 Then
                cbF.Visibility = Windows.Visibility.Visible
                cbF.IsChecked = True
            Else
                cbF.Visibility = Windows.Visibility.Hidden
                cbF.IsChecked = False
            End If
            If GCount >= 2 Then
                cbG.Visibility = Windows.Visibility.Visible
                cbG.IsChecked = True
            Else
                cbG.Visibility = Windows.Visibility.Hidden
                cbG.IsChecked = False
            End If
            If HCount >= 2 Then
                cbH.Visibility = Windows.Visibility.Visible
                cbH.IsChecked = True
            Else
                cbH.Visibility = Windows.Visibility.Hidden
                cbH.IsChecked = False
            End If
            If ICount >= 2 Then
                cbI.Visibility = Windows.Visibility.Visible
                cbI.IsChecked = True
            Else
                cbI.Visibility = Windows.Visibility.Hidden
                cbI.IsChecked = False
            End If
            If JCount >= 2 Then
                cbJ.Visibility = Windows.Visibility.Visible
                cbJ.IsChecked = True
            Else
                cbJ.Visibility = Windows.Visibility.Hidden
                cbJ.IsChecked = False
            End If
            If KCount >= 2 Then
                cbK.Visibility = Windows.Visibility.Visible
                cbK.IsChecked = True
            Else
                cbK.Visibility = Windows.Visibility.Hidden
                cbK.IsChecked = False
            End If
            If LCount >= 2 Then
                cbL.Visibility = Windows.Visibility.Visible
                cbL.IsChecked = True
            Else
                cbL.Visibility = Windows.Visibility.Hidden
                cbL.IsChecked = False
            End If
            If MCount >= 2 Then
                cbM.Visibility = Windows.Visibility.Visible
                cbM.IsChecked = True
            Else
                cbM.Visibility = Windows.Visibility.Hidden
                cbM.IsChecked = False
            End If
            If NCount >= 2 Then
                cbN.Visibility = Windows.Visibility.Visible
                cbN.IsChecked = True
            Else
                cbN.Visibility = Windows.Visibility.Hidden
                cbN.IsChecked = False
            End If
            If OCount >= 2 Then
                cbO.Visibility = Windows.Visibility.Visible
                cbO.IsChecked = True
            Else
                cbO.Visibility = Windows.Visibility.Hidden
                cbO.IsChecked = False
            End If
            If PCount >= 2 Then
                cbP.Visibility = Windows.Visibility.Visible
                cbP.IsChecked = True
            Else
                cbP.Visibility = Windows.Visibility.Hidden
                cbP.IsChecked = False
            End If
            If QCount >= 2 Then
                cbQ.Visibility = Windows.Visibility.Visible
                cbQ.IsChecked = True
            Else
                cbQ.Visibility = Windows.Visibility.Hidden
                cbQ.IsChecked = False
            End If

            If RCount >= 2 Then
                cbR.Visibility = Windows.Visibility.Visible
                cbR.IsChecked = True
            Else

                cbR.Visibility = Windows.Visibility.Hidden
                cbR.IsChecked = False
            End If


            If SCount >= 2 Then
                cbS.Visibility = Windows.Visibility.Visible
                cbS.IsChecked = True
            Else
                cbS.Visibility = Windows.Visibility.Hidden
                cbS.IsChecked = False
            End If
            If TCount >= 2 Then
                cbT.Visibility = Windows.Visibility.Visible
                cbT.IsChecked = True
            Else
                cbT.Visibility = Windows.Visibility.Hidden
                cbT.IsChecked = False
            End If

            ' The list is rebuilt from nothing on each click, so it holds only groups that pass
            ' both tests on this run.
            listBox1.Items.Clear()

            ' IsChecked is a nullable Boolean. And with the flag gives Nothing when the check
            ' state is null, and If treats Nothing as false. Because a box was checked above only
            ' when its count is 2 or more, a listed group has that count and at least one name
            ' starting with its letter.
            If cbA.IsChecked And AFlag Then
                ' The item is the content of lblAcount, not ACount itself. The minimum step
                ' converts each item to Integer, so non-numeric content here throws and ends the
                ' handler through the outer Catch.
                listBox1.Items.Add(lblAcount.Content)
            End If

            If cbB.IsChecked And BFlag Then
                listBox1.Items.Add(lblBcount.Content)
            End If

            If cbC.IsChecked And CFlag Then
                listBox1.Items.Add(lblCcount.Content)
            End If

            If cbD.IsChecked And DFlag Then
                listBox1.Items.Add(lblDcount.Content)
            End If

            If cbE.IsChecked And EFlag Then
                listBox1.Items.Add(lblEcount.Content)
            End If

            If cbF.IsChecked And FFlag Then
                listBox1.Items.Add(lblFcount.Content)
            End If

            If cbG.IsChecked And GFlag Then
                listBox1.Items.Add(lblGcount.Content)
            End If

            If cbH.IsChecked And HFlag Then
                listBox1.Items.Add(lblHcount.Content)
            End If

            If cbI.IsChecked And IFlag Then
                listBox1.Items.Add(lblIcount.Content)
            End If

            If cbJ.IsChecked And JFlag Then
                listBox1.Items.Add(lblJcount.Content)
            End If

            If cbK.IsChecked And KFlag Then
                listBox1.Items.Add(lblKcount.Content)
            End If

            If cbL.IsChecked And LFlag Then
                listBox1.Items.Add(lblLcount.Content)
            End If

            If cbM.IsChecked And MFlag Then
                listBox1.Items.Add(lblMcount.Content)
            End If

            If cbN.IsChecked And NFlag Then
                listBox1.Items.Add(lblNcount.Content)
            End If

            If cbO.IsChecked And OFlag Then
                listBox1.Items.Add(lblOcount.Content)
            End If

            If cbP.IsChecked And PFlag Then
                listBox1.Items.Add(lblPcount.Content)
            End If

            If cbQ.IsChecked And QFlag Then
                listBox1.Items.Add(lblQcount.Content)
            End If

            If cbR.IsChecked And RFlag Then
                listBox1.Items.Add(lblRcount.Content)
            End If

            If cbS.IsChecked And SFlag Then
                listBox1.Items.Add(lblScount.Content)
            End If

            ' Groups are added in letter order, so listBox1 shows the passing groups from A to T,
            ' skipping those that failed.
            If cbT.IsChecked And TFlag Then
                listBox1.Items.Add(lblTcount.Content)
            End If

            'find the lowest number of accepted items
            Dim minimum As Integer = CInt(listBox1.Items(0))
            ' The minimum is seeded with Items(0) on the line above, which throws when no group
            ' was listed. The outer Catch then ends the handler silently, and lblsmall and Rb1 to
            ' Rb8 keep their previous state. For example, items 5, 3 and 7 start the minimum at 5,
            ' lower it to 3 at the second item, and keep 3.
            For Each c As Integer In listBox1.Items
                If c < minimum Then minimum = c
            Next
            ' The minimum is stored as text, and the Select Case and the check below compare this
            ' String with numbers.
            lblsmall.Content = minimum.ToString
            ' lblsmall.Content holds a String, and the comparison with these Integer cases is made
            ' numerically at run time, so "3" matches Case 3. A minimum of n enables Rb1 through
            ' Rb(n-1), and 9 or more enables all eight; for example, a minimum of 5 enables Rb1 to
            ' Rb4. A minimum below 2 matches no case and leaves every button's enabled state as it
            ' was.
            Select Case lblsmall.Content
                Case 2
                    Rb1.IsEnabled = True
                    Rb2.IsEnabled = False
                    Rb3.IsEnabled = False
                    Rb4.IsEnabled = False
                    Rb5.IsEnabled = False
                    Rb6.IsEnabled = False
                    Rb7.IsEnabled = False
                    Rb8.IsEnabled = False

                Case 3
                    Rb1.IsEnabled = True
                    Rb2.IsEnabled = True
                    Rb3.IsEnabled = False
                    Rb4.IsEnabled = False
                    Rb5.IsEnabled = False
                    Rb6.IsEnabled = False
                    Rb7.IsEnabled = False
                    Rb8.IsEnabled = False

                Case 4
                    Rb1.IsEnabled = True
                    Rb2.IsEnabled = True
                    Rb3.IsEnabled = True
                    Rb4.IsEnabled = False
                    Rb5.IsEnabled = False
                    Rb6.IsEnabled = False
                    Rb7.IsEnabled = False
                    Rb8.IsEnabled = False

                Case 5
                    Rb1.IsEnabled = True
                    Rb2.IsEnabled = True
                    Rb3.IsEnabled = True
                    Rb4.IsEnabled = True
                    Rb5.IsEnabled = False
                    Rb6.IsEnabled = False
                    Rb7.IsEnabled = False
                    Rb8.IsEnabled = False

                Case 6
                    Rb1.IsEnabled = True
                    Rb2.IsEnabled = True
                    Rb3.IsEnabled = True
                    Rb4.IsEnabled = True
                    Rb5.IsEnabled = True
                    Rb6.IsEnabled = False
                    Rb7.IsEnabled = False
                    Rb8.IsEnabled = False

                Case 7
                    Rb1.IsEnabled = True
                    Rb2.IsEnabled = True
                    Rb3.IsEnabled = True
                    Rb4.IsEnabled = True
                    Rb5.IsEnabled = True
                    Rb6.IsEnabled = True
                    Rb7.IsEnabled = False
                    Rb8.IsEnabled = False

                Case 8
                    Rb1.IsEnabled = True
                    Rb2.IsEnabled = True
                    Rb3.IsEnabled = True
                    Rb4.IsEnabled = True
                    Rb5.IsEnabled = True
                    Rb6.IsEnabled = True
                    Rb7.IsEnabled = True
                    Rb8.IsEnabled = False

                Case Is >= 9
                    Rb1.IsEnabled = True
                    Rb2.IsEnabled = True
                    Rb3.IsEnabled = True
                    Rb4.IsEnabled = True
                    Rb5.IsEnabled = True
                    Rb6.IsEnabled = True
                    Rb7.IsEnabled = True
                    Rb8.IsEnabled = True

            End Select

            ' The same run-time string-to-number comparison applies here. Rb1 is checked for any
            ' minimum of 2 or more.
            If (lblsmall.Content > 1) Then
                ' Rb1 is enabled by every case in the Select above, so whenever this line runs,
                ' the button it checks can also be chosen.
                Rb1.IsChecked = True
            End If

        Catch ex As Exception
        End Try
    End Sub
End Class
