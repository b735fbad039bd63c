' Prepares the page each time it loads: it raises application-wide flags, copies saved settings
' into the page's controls, builds a table of stimulus files from a folder, and builds a trial
' sequence table. That sequence is either made by generating every combination of stimulus tags
' and shuffling them, or read from a comma-separated sequence file. The stimulus table feeds
' StimTagArray, which the generator reads, so the folder must be listed before any sequence is
' generated. Both paths fill the shared seqtable with a trial number and up to four
' three-character tags, writing NA for unused positions. Afterwards it draws the checkerboard
' background, hides the stimulus rectangles, resets the page through Clear_Click and stamps the
' session date and time. In Set mode with a ready sequence it then starts the run.
Imports System.IO
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports System.Data
Imports System.Windows.Threading
Imports System.Net
Imports System.Data.OleDb
Imports System.Threading
Imports System.Windows.Media.Animation
Imports System.Windows.Media
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Shapes ' for lines
Imports System.Collections.Generic
Imports System.Linq
'-----------------------------------------------------------------------------------'
Partial Public Class PrefTest4
    Inherits System.Windows.Controls.Page


    ''' <summary>
    ''' Fields such as stimcount, rtn1 and the two tables are not reset before use here, so counts
    ''' and strings built below add to whatever they already hold.
    ''' </summary>
    Private Sub Window_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        '-----------------------------------------------------------------------------------'
        Application.Current.Properties("gflag") = True
        ' FindResource throws when the key is absent, so the RewardAnimation resource must exist
        ' in the page's resource scope for the storyboard to start.
        Me.BeginStoryboard(FindResource("RewardAnimation"))
        '****** data table *****
        dtable.Columns.Add("Tag", GetType(String))
        ' Rows are later written by column position, so Tag must stay at index 0 and Filename at
        ' index 1.
        dtable.Columns.Add("Filename", GetType(String))
        '-----------------------------------return to queue power arrows
        seqtable.Columns.Add("Trial", GetType(String))
        ' Both the generated and the file-loaded paths address these five columns by index 0 to 4,
        ' so reordering them would shift every trial's tags.
        seqtable.Columns.Add("A", GetType(String))
        seqtable.Columns.Add("B", GetType(String))
        seqtable.Columns.Add("C", GetType(String))
        seqtable.Columns.Add("D", GetType(String))
        '''''''''''''''''''''''''''''''''''''''''''''''''''''return to queue power arrows
        Dim quePos As Integer = CurrentQuePosition
        ' Only positions 1 to 6 set a flag; any other value, including 0, leaves every T flag
        ' untouched.
        Select Case quePos
            Case 1
                Application.Current.Properties("T1flag") = True
            Case 2
                Application.Current.Properties("T2flag") = True
            Case 3
                Application.Current.Properties("T3flag") = True
            Case 4
                Application.Current.Properties("T4flag") = True
            Case 5
                Application.Current.Properties("T5flag") = True
            Case 6
                Application.Current.Properties("T6flag") = True
            Case Else

        End Select
        ' In Set mode the label shows the saved trial number; in other modes it keeps whatever
        ' content it already has.
        If SessionMode = "Set" Then
            lbltrialsetting.Content = My.Settings.PrefTest4_TrialNum
        End If
        '-----------------------------

        NUDITI.Value = My.Settings.PrefTest4_ITI

        '---------------------------retrieve settings-------------------------------'
        cb_Placement.SelectedIndex = My.Settings.PrefTest4_Placement
        ' Each saved index selects the combo item at that position, so the item lists must keep
        ' their order for a saved setting to map back to the same choice.
        cb_Background.SelectedIndex = My.Settings.PrefTest4_BackColor
        cb_Reinforcement.SelectedIndex = My.Settings.PrefTest4_Schedule
        cb_ReinforcementType.SelectedIndex = My.Settings.PrefTest4_Dist
        cb_StimNumber.SelectedIndex = My.Settings.PrefTest4_AGStimNum
        cb_MTL.SelectedIndex = My.Settings.PrefTest4_MTL
        '--------------------------load ID list from admin-------------------------------'
        subject.DataContext = participantlist
        ' The ID list reaches the control through its DataContext, while its text is set directly
        ' to the current participant.
        subject.Text = selectedparticipant
        '------------------------------------sounds--------------------------------
        soundAtxt.Text = My.Settings.PrefTest_SoundA
        ' The display name is everything after the last backslash, so a saved path ending in
        ' sounds\tone.wav shows tone.wav; a value with no backslash makes LastIndexOf return -1,
        ' and the whole value is shown.
        soundAnametxt.Text = My.Settings.PrefTest_SoundA.Substring(My.Settings.PrefTest_SoundA.LastIndexOf("\") + 1, My.Settings.PrefTest_SoundA.Length - My.Settings.PrefTest_SoundA.LastIndexOf("\") - 1)
        soundBtxt.Text = My.Settings.PrefTest_SoundB
        soundBnametxt.Text = My.Settings.PrefTest_SoundB.Substring(My.Settings.PrefTest_SoundB.LastIndexOf("\") + 1, My.Settings.PrefTest_SoundB.Length - My.Settings.PrefTest_SoundB.LastIndexOf("\") - 1)
        soundCtxt.Text = My.Settings.PrefTest_SoundC
        soundCnametxt.Text = My.Settings.PrefTest_SoundC.Substring(My.Settings.PrefTest_SoundC.LastIndexOf("\") + 1, My.Settings.PrefTest_SoundC.Length - My.Settings.PrefTest_SoundC.LastIndexOf("\") - 1)
        soundDtxt.Text = My.Settings.PrefTest_SoundD
        soundDnametxt.Text = My.Settings.PrefTest_SoundD.Substring(My.Settings.PrefTest_SoundD.LastIndexOf("\") + 1, My.Settings.PrefTest_SoundD.Length - My.Settings.PrefTest_SoundD.LastIndexOf("\") - 1)

        ' Together the two branches copy the saved Boolean into the checkbox.
        If My.Settings.PrefTest_ITIColorBox = True Then
            checkbox_ITIColor.IsChecked = True
        ElseIf My.Settings.PrefTest_ITIColorBox = False Then
            checkbox_ITIColor.IsChecked = False
        End If

        cb_A_color.SelectedIndex = My.Settings.PrefTest_ITIColorA
        cb_B_color.SelectedIndex = My.Settings.PrefTest_ITIColorB
        cb_C_color.SelectedIndex = My.Settings.PrefTest_ITIColorC
        cb_D_color.SelectedIndex = My.Settings.PrefTest_ITIColorD

        NUDITIA.Value = My.Settings.PrefTest_ITIA
        NUDITIB.Value = My.Settings.PrefTest_ITIB
        NUDITIC.Value = My.Settings.PrefTest_ITIC
        NUDITID.Value = My.Settings.PrefTest_ITID


        '''''''''''''''''''''''''''''load stimulus name list (begin)
        If SessionMode = "Open" Then
            ' Open mode only lists the sequence file names; it selects none and loads no sequence
            ' here, unlike the MG path in Set mode.
            If My.Computer.FileSystem.DirectoryExists(My.Settings.PrefTest4_SeqFolder) Then ' if binary Path exists load all substrings of binary file sites
                SeqPath.Text = My.Settings.PrefTest4_SeqFolder
                For Each binaryList As String In System.IO.Directory.GetFiles(My.Settings.PrefTest4_SeqFolder) 'read file into listbox
                    ' Only the file name part is stored, so the folder held in SeqPath is needed
                    ' to rebuild a full path later.
                    cb_MUI.Items.Add(binaryList.Substring(binaryList.LastIndexOf("\") + 1, binaryList.Length - binaryList.LastIndexOf("\") - 1))
                Next
            End If
            If My.Computer.FileSystem.DirectoryExists(My.Settings.PrefTest4_StimPath) Then ' if  Path exists load all substrings of file sites
                Dim StimPath = My.Settings.PrefTest4_StimPath ' selected path

                Try
                    ' Files are stored from stimarray(1) upward because stimcount is incremented
                    ' before each store, leaving slot 0 unused when the count starts at zero; the
                    ' order is whatever Directory.GetFiles returns, which is not guaranteed to be
                    ' sorted.
                    For Each _filename As String In System.IO.Directory.GetFiles(StimPath) 'read file into listbox
                        stimcount = stimcount + 1
                        stimarray(stimcount) = _filename.Substring(_filename.LastIndexOf("\") + 1, _filename.Length - _filename.LastIndexOf("\") - 1)
                    Next

                    ' Clearing before refilling keeps rows from an earlier listing out of the
                    ' grid.
                    dtable.Clear()

                    ' Rows follow the 1-based stimarray, r running from 1 to stimcount.
                    For r As Integer = 1 To stimcount
                        Dim drow As DataRow
                        drow = dtable.NewRow
                        ' Each file's tag is its position plus 100, so three files get 101, 102
                        ' and 103; the sequence code later cuts combined tags into three-character
                        ' pieces, which holds while every tag has three digits.
                        drow(0) = r + 100
                        drow(1) = stimarray(r)
                        dtable.Rows.Add(drow)
                    Next

                    DolData.Items.Refresh()

                    ' The width settings below address the grid's first two columns by position.
                    DolData.DataContext = dtable.DefaultView
                    DolData.Columns(0).Width = 30
                    DolData.Columns(1).Width = 127
                Catch ex As Exception

                End Try

                ' Any exception while listing the folder or filling the grid is swallowed by the
                ' empty Catch, so these lines still run with dtable as it stands.
                DolData.MinColumnWidth = 40
                ' StimTagArray holds the Tag column in row order, for example 101, 102, 103; the
                ' AG generator builds every combination from it.
                StimTagArray = (From a As DataRow In dtable Select a.Item(0)).ToArray

                tbStimPath.Text = StimPath
                For Each value As String In StimTagArray
                    Console.WriteLine(value)
                    ' rtn1 gathers the tags as one comma-terminated string such as 101,102,103,
                    ' appended to any earlier content.
                    rtn1 = rtn1 & value & ","
                Next
                lblStimNum.Content = stimcount
                ' Only the last folder name of the stimulus path is shown.
                lblstimfile.Content = StimPath.Substring(StimPath.LastIndexOf("\") + 1, StimPath.Length - StimPath.LastIndexOf("\") - 1)
            End If
        End If
        '''''''''''''''''''''''''''''''load stimulus name list (begin)
        If SessionMode = "Set" Then
            ' Set mode builds the stimulus table only when the saved settings mark it active; the
            ' folder is not checked before listing, so a listing failure ends in the empty Catch
            ' below.
            If My.Settings.PrefTest4_StimActive = True Then

                Dim StimPath = My.Settings.PrefTest4_StimPath ' selected path

                Try
                    For Each _filename As String In System.IO.Directory.GetFiles(StimPath) 'read file into listbox
                        stimcount = stimcount + 1
                        stimarray(stimcount) = _filename.Substring(_filename.LastIndexOf("\") + 1, _filename.Length - _filename.LastIndexOf("\") - 1)
                    Next

                    dtable.Clear()

                    For r As Integer = 1 To stimcount
                        Dim drow As DataRow
                        drow = dtable.NewRow
                        drow(0) = r + 100
                        drow(1) = stimarray(r)
                        dtable.Rows.Add(drow)
                    Next

                    DolData.Items.Refresh()

                    DolData.DataContext = dtable.DefaultView
                    DolData.Columns(0).Width = 30
                    DolData.Columns(1).Width = 127
                Catch ex As Exception

                End Try

                DolData.MinColumnWidth = 40
                ' This is the same tag array as in the Open branch, and it is what the AG
                ' generator below reads.
                StimTagArray = (From a As DataRow In dtable Select a.Item(0)).ToArray

                tbStimPath.Text = StimPath
                For Each value As String In StimTagArray
                    Console.WriteLine(value)
                    rtn1 = rtn1 & value & ","
                Next
                lblStimNum.Content = stimcount
                lblstimfile.Content = StimPath.Substring(StimPath.LastIndexOf("\") + 1, StimPath.Length - StimPath.LastIndexOf("\") - 1)
            End If
            ' With AG the trials are every distinct combination of k tags, where k is the selected
            ' stimulus number index plus one, sorted and then shuffled.
            If My.Settings.PrefTest4_Seq = "AG" Then
                ' At most 16 stimuli are accepted; with 16 tags the four-tag case already yields
                ' C(16,4) = 1820 trials, and a larger count builds no sequence and leaves
                ' seqactive as it was.
                If StimTagArray.Length < 17 Then
                    ' AorM is A here and M in the file-loaded path; the generated strings are
                    ' emptied so this run does not append to earlier ones.
                    AorM = "A"
                    textBox2.Text = ""
                    textBox1.Text = ""
                    textBox4.Text = ""
                    rtn = ""
                    rtn1 = ""
                    rtn2 = ""
                    ' Indexes 0 to 3 mean one to four tags per trial; the cases differ only in how
                    ' many nested loops build combinations and how many tag columns get filled.
                    Select Case cb_StimNumber.SelectedIndex
                        Case 0
                            lblstimnumber.Content = "1"
                            ' In the single-tag case each tag is its own trial, so n stimuli give
                            ' n trials.
                            For i As Integer = 0 To StimTagArray.Length - 1
                                textBox2.AppendText(StimTagArray(i) & ",")
                            Next
                            ' Trimming the trailing comma keeps Split from producing an empty
                            ' final element that would become an extra trial.
                            textBox2.Text = textBox2.Text.TrimEnd(CType(",", Char))
                            Dim arr = textBox2.Text.Split(","c)
                            Dim ar As Array
                            ' Sorting first gives the shuffle a fixed starting order, so the
                            ' result depends only on the values GetRandom returns.
                            Array.Sort(arr)
                            ar = arr
                            Dim temp As Object
                            Dim size As Integer = ar.Length - 1
                            ' Each position i is swapped with the position GetRandom returns for
                            ' the bounds i and ar.Length, reordering the array in place.
                            For i As Integer = 0 To size
                                Dim index As Integer = GetRandom(i, ar.Length)
                                temp = ar(i)
                                ar(i) = ar(index)
                                ar(index) = temp
                            Next
                            ' rtn becomes the shuffled trials joined by commas with a trailing
                            ' comma; textBox1 keeps it, and the grid rows are rebuilt from that
                            ' text.
                            For Each value As String In ar
                                Console.WriteLine(value)
                                rtn = rtn & value & ","
                            Next
                            textBox1.Text = rtn
                            ' rc ends equal to the number of combinations; it is shown as the
                            ' trial count and bounds the grid loop below.
                            Dim rc As Integer = 0
                            For Each value As String In ar

                                rc = rc + 1
                                Console.WriteLine(value)
                                ' Each preview line holds the trial number and the first three
                                ' three-character pieces; Mid returns an empty string past the
                                ' end, so a pair like 101102 as trial 1 gives 1,101,102, without
                                ' failing.
                                rtn2 = rtn2 & rc & ","c & Mid(value, 1, 3) & ","c & Mid(value, 4, 3) & ","c & Mid(value, 7, 3) & vbNewLine
                            Next
                            lbltrials1.Content = rc
                            textBox4.Text = rtn2

                            'put sorted array into data grid
                            Dim EventsArrayX As String() = textBox1.Text.Split(","c)
                            ' Only rc rows are read, so the empty element that textBox1's trailing
                            ' comma leaves after Split is never used.
                            seqtable.Clear()
                            For r As Integer = 0 To rc - 1
                                Dim drow As DataRow
                                drow = seqtable.NewRow
                                drow(0) = r + 1
                                drow(1) = Mid(EventsArrayX(r), 1, 3)
                                ' NA marks an unused tag column, the same marker the file-loaded
                                ' path checks to tell how many tags a trial has.
                                drow(2) = "NA"
                                drow(3) = "NA"
                                drow(4) = "NA"
                                seqtable.Rows.Add(drow)
                            Next

                            SeqDataGrid.Items.Refresh()
                            SeqDataGrid.DataContext = seqtable.DefaultView
                            SeqDataGrid.MinColumnWidth = 56

                        Case 1
                            lblstimnumber.Content = "2"
                            ' The inner index starts one past b, so each unordered pair appears
                            ' once; 4 stimuli give 6 pairs, 101102 through 103104. The last outer
                            ' passes, where c reaches the array length, add nothing.
                            For b As Integer = 0 To StimTagArray.Length
                                Dim c As Integer = b + 1
                                For i As Integer = c To StimTagArray.Length - 1
                                    textBox2.AppendText(StimTagArray(b) & StimTagArray(i) & ",")
                                Next
                            Next
                            textBox2.Text = textBox2.Text.TrimEnd(CType(",", Char))
                            Dim arr = textBox2.Text.Split(","c)
                            Dim ar As Array
                            Array.Sort(arr)
                            ar = arr
                            Dim temp As Object
                            Dim size As Integer = ar.Length - 1
                            For i As Integer = 0 To size
                                Dim index As Integer = GetRandom(i, ar.Length)
                                temp = ar(i)
                                ar(i) = ar(index)
                                ar(index) = temp
                            Next
                            For Each value As String In ar
                                Console.WriteLine(value)
                                rtn = rtn & value & ","
                            Next
                            textBox1.Text = rtn
                            Dim rc As Integer = 0
                            For Each value As String In ar

                                rc = rc + 1
                                Console.WriteLine(value)
                                rtn2 = rtn2 & rc & ","c & Mid(value, 1, 3) & ","c & Mid(value, 4, 3) & ","c & Mid(value, 7, 3) & vbNewLine
                            Next
                            lbltrials1.Content = rc
                            textBox4.Text = rtn2

                            'put sorted array into data grid
                            Dim EventsArrayX As String() = textBox1.Text.Split(","c)
                            seqtable.Clear()
                            For r As Integer = 0 To rc - 1
                                Dim drow As DataRow
                                drow = seqtable.NewRow
                                drow(0) = r + 1
                                drow(1) = Mid(EventsArrayX(r), 1, 3)
                                drow(2) = Mid(EventsArrayX(r), 4, 3)
                                drow(3) = "NA"
                                drow(4) = "NA"
                                seqtable.Rows.Add(drow)
                            Next

                            SeqDataGrid.Items.Refresh()
                            SeqDataGrid.DataContext = seqtable.DefaultView
                            SeqDataGrid.MinColumnWidth = 56
                        Case 2
                            lblstimnumber.Content = "3"
                            ' Triples follow the same rule with three rising indexes; 4 stimuli
                            ' give 101102103, 101102104, 101103104 and 102103104.
                            For b As Integer = 0 To StimTagArray.Length
                                Dim c As Integer = b + 1
                                For d As Integer = c To StimTagArray.Length - 1
                                    Dim e1 As Integer = d + 1
                                    For z As Integer = e1 To StimTagArray.Length - 1
                                        textBox2.AppendText(StimTagArray(b) & StimTagArray(d) & StimTagArray(z) & ",")
                                    Next
                                Next
                            Next

                            textBox2.Text = textBox2.Text.TrimEnd(CType(",", Char))
                            Dim arr1 = textBox2.Text.Split(","c)
                            Dim arr As Array
                            Array.Sort(arr1)
                            arr = arr1
                            Dim temp As Object
                            Dim size As Integer = arr.Length - 1
                            For i As Integer = 0 To size
                                Dim index As Integer = GetRandom(i, arr.Length)
                                temp = arr(i)
                                arr(i) = arr(index)
                                arr(index) = temp
                            Next
                            For Each value As String In arr
                                Console.WriteLine(value)
                                rtn = rtn & value & ","
                            Next
                            textBox1.Text = rtn
                            Dim rc As Integer = 0
                            For Each value As String In arr

                                rc = rc + 1
                                Console.WriteLine(value)
                                rtn2 = rtn2 & rc & ","c & Mid(value, 1, 3) & ","c & Mid(value, 4, 3) & ","c & Mid(value, 7, 3) & vbNewLine
                            Next
                            lbltrials1.Content = rc
                            textBox4.Text = rtn2

                            'put sorted array into data grid
                            Dim EventsArrayX As String() = textBox1.Text.Split(","c)
                            seqtable.Clear()
                            For r As Integer = 0 To rc - 1
                                Dim drow As DataRow
                                drow = seqtable.NewRow
                                drow(0) = r + 1
                                drow(1) = Mid(EventsArrayX(r), 1, 3)
                                drow(2) = Mid(EventsArrayX(r), 4, 3)
                                drow(3) = Mid(EventsArrayX(r), 7, 3)
                                drow(4) = "NA"
                                seqtable.Rows.Add(drow)
                            Next

                            SeqDataGrid.Items.Refresh()
                            SeqDataGrid.DataContext = seqtable.DefaultView
                            SeqDataGrid.MinColumnWidth = 56
                        Case 3
                            lblstimnumber.Content = "4"
                            For b As Integer = 0 To StimTagArray.Length
                                Dim c As Integer = b + 1
                                For d As Integer = c To StimTagArray.Length - 1
                                    Dim e1 As Integer = d + 1
                                    For z As Integer = e1 To StimTagArray.Length - 1
                                        Dim y As Integer = z + 1
                                        ' Four rising indexes give every set of four tags, whose
                                        ' count grows as C(n,4), for example 70 trials for 8
                                        ' stimuli.
                                        For q As Integer = y To StimTagArray.Length - 1
                                            textBox2.AppendText(StimTagArray(b) & StimTagArray(d) & StimTagArray(z) & StimTagArray(q) & ",")
                                        Next
                                    Next
                                Next
                            Next

                            textBox2.Text = textBox2.Text.TrimEnd(CType(",", Char))
                            Dim arr1 = textBox2.Text.Split(","c)
                            Dim arr As Array
                            Array.Sort(arr1)
                            arr = arr1
                            Dim temp As Object
                            Dim size As Integer = arr.Length - 1
                            For i As Integer = 0 To size
                                Dim index As Integer = GetRandom(i, arr.Length)
                                temp = arr(i)
                                arr(i) = arr(index)
                                arr(index) = temp
                            Next
                            For Each value As String In arr
                                Console.WriteLine(value)
                                rtn = rtn & value & ","
                            Next
                            textBox1.Text = rtn
                            Dim rc As Integer = 0
                            For Each value As String In arr

                                rc = rc + 1
                                Console.WriteLine(value)
                                ' For four-tag trials the preview line still shows only the first
                                ' three pieces; the fourth appears only in column D of the grid.
                                rtn2 = rtn2 & rc & ","c & Mid(value, 1, 3) & ","c & Mid(value, 4, 3) & ","c & Mid(value, 7, 3) & vbNewLine
                            Next
                            lbltrials1.Content = rc
                            textBox4.Text = rtn2

                            'put sorted array into data grid
                            Dim EventsArrayX As String() = textBox1.Text.Split(","c)
                            seqtable.Clear()
                            For r As Integer = 0 To rc - 1
                                Dim drow As DataRow
                                drow = seqtable.NewRow
                                drow(0) = r + 1
                                drow(1) = Mid(EventsArrayX(r), 1, 3)
                                drow(2) = Mid(EventsArrayX(r), 4, 3)
                                drow(3) = Mid(EventsArrayX(r), 7, 3)
                                ' Characters 10 to 12 hold the fourth tag, since each tag takes
                                ' exactly three characters.
                                drow(4) = Mid(EventsArrayX(r), 10, 3)
                                seqtable.Rows.Add(drow)
                            Next

                            SeqDataGrid.Items.Refresh()
                            SeqDataGrid.DataContext = seqtable.DefaultView
                            SeqDataGrid.MinColumnWidth = 56
                    End Select
                    ' seqactive set here is what lets the final pauseplaygo call start the run.
                    lblseqfile.Content = "Auto Generated"
                    RB2.IsChecked = True
                    seqactive = True
                End If
            End If

            '************************** MTL sequence panel

            ' A missing sequence folder loads no file, and seqactive stays False.
            If My.Settings.PrefTest4_Seq = "MG" AndAlso My.Computer.FileSystem.DirectoryExists(My.Settings.PrefTest4_SeqFolder) Then
                ' The folder goes into SeqPath first because the selected file's full path is
                ' built from SeqPath.Text.
                SeqPath.Text = My.Settings.PrefTest4_SeqFolder
                ' The saved PrefTest4_CBSelected picks the file at that position in this listing.
                For Each binaryList As String In System.IO.Directory.GetFiles(My.Settings.PrefTest4_SeqFolder) 'read file into listbox
                    cb_MUI.Items.Add(binaryList.Substring(binaryList.LastIndexOf("\") + 1, binaryList.Length - binaryList.LastIndexOf("\") - 1))
                Next

                '*****************select MTL**********************'
                cb_MUI.SelectedIndex = Val(My.Settings.PrefTest4_CBSelected)


                'display selected
                Dim item = CType(SeqPath.Text & "\" & cb_MUI.SelectedItem, String)
                ' The selected file must exist and every line must have at least five
                ' comma-separated fields (trial, then A to D); a shorter line throws when its
                ' fields are indexed.
                Dim numberOfLines As Integer
                numberOfLines = System.IO.File.ReadAllLines(item).Length

                ' Each line becomes its own array of fields; the count read above comes from the
                ' same file, so r indexes this array directly.
                Dim lines As String()() = (From oneline As String In File.ReadLines(item) Select oneline.Split(","c)).ToArray
                seqtable.Clear()
                ' One grid row per file line, kept in the file's order with no shuffle.
                For r As Integer = 0 To numberOfLines - 1

                    Dim drow As DataRow
                    drow = seqtable.NewRow
                    ' The trial column keeps the file's text prefixed with two spaces, while the
                    ' tag columns are copied unchanged.
                    drow(0) = "  " & lines(r)(0) ' trial number
                    drow(1) = lines(r)(1)
                    drow(2) = lines(r)(2)
                    drow(3) = lines(r)(3)
                    drow(4) = lines(r)(4)
                    seqtable.Rows.Add(drow)
                Next
                ' The stimulus count is judged from the second line only, by how many of columns B
                ' to D are not NA; for example 3,101,102,NA,NA shows 2. A file needs at least two
                ' lines, and a line matching none of the four tests leaves the label as it was.
                If lines(1)(2) = "NA" And lines(1)(3) = "NA" And lines(1)(4) = "NA" Then
                    lblstimnumber.Content = "1"
                End If
                If lines(1)(2) <> "NA" And lines(1)(3) = "NA" And lines(1)(4) = "NA" Then
                    lblstimnumber.Content = "2"
                End If
                If lines(1)(2) <> "NA" And lines(1)(3) <> "NA" And lines(1)(4) = "NA" Then
                    lblstimnumber.Content = "3"
                End If
                If lines(1)(2) <> "NA" And lines(1)(3) <> "NA" And lines(1)(4) <> "NA" Then
                    lblstimnumber.Content = "4"
                End If
                SeqDataGrid.Items.Refresh()
                SeqDataGrid.DataContext = seqtable.DefaultView
                ' Mtrials keeps the loaded trial count, one trial per file line.
                seqactive = True
                AorM = "M"
                RB1.IsChecked = True
                lblseqfile.Content = item.Substring(item.LastIndexOf("\") + 1, item.Length - item.LastIndexOf("\") - 1)
                lbltrials1.Content = numberOfLines
                Mtrials = numberOfLines
                SeqDataGrid.MinColumnWidth = 56


                'MTL end ***********************************************************************************************'
            End If
            '------------------------------------

        End If
        '-------------------------------


        miniview1.Fill = New VisualBrush(HumanScreen)
        ' The two rectangles are painted with live VisualBrush copies of HumanScreen and of the
        ' main window's element named EndScreenRect.
        miniview2.Fill = New VisualBrush(Application.Current.MainWindow.FindName("EndScreenRect"))
        Rectangle1.Visibility = Windows.Visibility.Visible 'black cover over the subject screen

        timer1.Start() 'NOTE: need to start timer when returning to the page

        timer1.Interval = 1

        ' Shows the local machine's host name.
        lblcompid.Content = Dns.GetHostName
        '----------------------------------------------------------------'
        '*****************************Draw checkerboards*****************************'
        Dim blocrow As Integer = 16 / 1 'number of rows in black checkboard
        ' 16 / 1 and 16 / 8 are Double divisions converted to Integer, giving 16 rows and 2
        ' columns, so both layers cover the same 2 by 16 cells of BackGrid.
        Dim blocol As Integer = 16 / 8 'number of columns in black checkerboard
        Dim pbx As Integer = 16 'number of rows in blue checkboard
        Dim pby As Integer = 2 'number of columns in blue checkerboard

        ' The blue layer comes first, and both branches use BlueBrush, so every cell of the block
        ' gets the same fill.
        For i As Integer = 0 To pby - 1
            For j As Integer = 0 To pbx - 1
                Dim rect As New System.Windows.Shapes.Rectangle()
                rect.Stroke = Windows.Media.Brushes.Transparent
                rect.StrokeThickness = 2
                If j Mod 2 <> 0 Then
                    rect.Fill = FindResource("BlueBrush")
                Else
                    rect.Fill = FindResource("BlueBrush")
                End If
                BackGrid.Children.Add(rect)
                Grid.SetColumn(rect, i)
                Grid.SetRow(rect, j)
            Next
        Next
        ' The black layer is added after the blue one, so it draws over the same cells; odd rows
        ' get opacity 0.1 and even rows 0.3, giving alternating shades over the blue.
        For i As Integer = 0 To blocol - 1
            For j As Integer = 0 To blocrow - 1
                Dim rect As New System.Windows.Shapes.Rectangle()
                rect.Stroke = Windows.Media.Brushes.Transparent
                rect.StrokeThickness = 2
                If j Mod 2 <> 0 Then
                    rect.Fill = Windows.Media.Brushes.Black
                    rect.Opacity = 0.1
                Else
                    rect.Fill = Windows.Media.Brushes.Black
                    rect.Opacity = 0.3
                End If
                BackGrid.Children.Add(rect)
                Grid.SetColumn(rect, i)
                Grid.SetRow(rect, j)
            Next
        Next
        '******************************************************'
        RectStimA.Visibility = Windows.Visibility.Hidden
        ' Both sets of stimulus rectangles start hidden.
        RectStimB.Visibility = Windows.Visibility.Hidden
        RectStimC.Visibility = Windows.Visibility.Hidden
        RectStimD.Visibility = Windows.Visibility.Hidden
        '''''''''''''''''''''''''''
        Rect_StimA.Visibility = Windows.Visibility.Hidden
        Rect_StimB.Visibility = Windows.Visibility.Hidden
        Rect_StimC.Visibility = Windows.Visibility.Hidden
        Rect_StimD.Visibility = Windows.Visibility.Hidden
        ''''''''''''''''''''''''''

        Shuffle(POSshuffle)
        Shuffle1(POSshuffle1)
        setgrid()
        ' The pre-start state (trial 1, blackout 3): the first play (pressed, or in Set mode the one
        ' at the end of Loaded) runs setstimuli for trial 1, which builds the reinforcement schedule.
        Clear_Click(Nothing, Nothing)
        ' Set mode switches straight to the tab at index 2.
        If SessionMode = "Set" Then
            TabControl.SelectedIndex = 2
        End If
        '--------------------------------------------------------
        mydate = Now
        ' The stamp joins the date as month, day, year and the time as hours, minutes, seconds,
        ' with slashes in the date replaced by dashes and an @ between the two parts.
        mytime = Now
        datestring = Format(mydate, "MM/dd/yyyy")
        mytimestring = Format(mytime, "HH-mm-ss")
        datestring = datestring.Replace("/", "-")
        lbldbtimestring.Content = datestring & "@" & mytimestring
        lblDateTimeString.Content = lbldbtimestring.Content
        ' The run starts automatically only in Set mode with seqactive True, which the AG and MG
        ' paths set; otherwise the page stays in the pre-start state left by Clear_Click.
        If SessionMode = "Set" And seqactive = True Then pauseplaygo()


    End Sub


End Class
