' Runs when the PrefTest5 page loads, restoring saved settings into the controls and building two
' tables held in fields of the partial class. dtable lists the stimulus files from the saved
' folder, each with a numeric tag. seqtable holds the trial sequence. In Set mode that sequence is
' either generated from every combination of the tags (AG), shuffled, or read from a
' comma-separated file in the sequence folder (MG); AorM, seqactive and Mtrials record which path
' ran. The handler then builds the striped background grid, starts the timers, stamps the session
' date and time, and starts play at once when a Set session has a sequence.
Imports PhidgetHelperFunctions
Imports Phidget22
Imports System
Imports Microsoft.VisualBasic
Imports System.Net
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports System.Windows.Shapes
Imports System.Windows.Threading
Imports MahApps.Metro.Controls
Imports MahApps.Metro.Controls.Dialogs
Imports System.Data
Imports Microsoft.Expression.Media
Imports System.ComponentModel.Design
Imports System.Linq
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media.Effects

Partial Public Class PrefTest5
    Inherits Page

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)
        ' Application.Current.Properties is shared by the whole application, so this flag and the
        ' queue-slot flags below are visible to every page.
        Application.Current.Properties("gflag") = True

        BeginStoryboard(FindResource("RewardAnimation"))

        ' The columns must exist before any rows are filled below. DataTable.Columns.Add throws on
        ' a repeated column name, so this handler relies on running once per table instance.
        ' seqtable gets a Trial column plus the four slot columns A to D, one row per trial.
        dtable.Columns.Add("Tag", GetType(String))
        dtable.Columns.Add("Filename", GetType(String))
        seqtable.Columns.Add("Trial", GetType(String))
        seqtable.Columns.Add("A", GetType(String))
        seqtable.Columns.Add("B", GetType(String))
        seqtable.Columns.Add("C", GetType(String))
        seqtable.Columns.Add("D", GetType(String))

        ' Marks the queue slot this test occupies; a CurrentQuePosition outside 1 to 6 sets no
        ' flag.
        Select Case CurrentQuePosition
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
        End Select


        'adjust gui elements to sessionmode
        If SessionMode = "Set" Then
            lbltrialsetting.Content = My.Settings.PrefTest5_TrialNum
        End If

        ' cb_StimNumber's index restored here later decides how many tags the AG generator
        ' combines per trial: index 0 gives one, 1 gives two, 2 gives three and 3 gives four.
        NUDITI.Value = My.Settings.PrefTest5_ITI
        cb_Placement.SelectedIndex = My.Settings.PrefTest5_Placement
        cb_Background.SelectedIndex = My.Settings.PrefTest5_BackColor
        cb_Reinforcement.SelectedIndex = My.Settings.PrefTest5_Schedule
        cb_ReinforcementType.SelectedIndex = My.Settings.PrefTest5_Dist
        cb_StimNumber.SelectedIndex = My.Settings.PrefTest5_AGStimNum
        cb_MTL.SelectedIndex = My.Settings.PrefTest5_MTL


        ' The subject box takes the participant list as its data context and shows the currently
        ' selected participant.
        subject.DataContext = participantlist
        subject.Text = selectedparticipant

        ' Open mode only lists the sequence files and loads the stimuli for display; it builds no
        ' trial sequence and leaves seqactive untouched.
        If SessionMode = "Open" Then
            If My.Computer.FileSystem.DirectoryExists(My.Settings.PrefTest5_SeqFolder) Then
                SeqPath.Text = My.Settings.PrefTest5_SeqFolder
                Dim seqfiles() As String = Directory.GetFiles(My.Settings.PrefTest5_SeqFolder)
                For Each filename As String In seqfiles
                    ' Keeps the text after the last backslash, so "C:\Seq\list1.csv" gives
                    ' "list1.csv"; a name with no backslash has LastIndexOf = -1 and is kept
                    ' whole.
                    cb_MUI.Items.Add(filename.Substring((filename.LastIndexOf("\") + 1), (filename.Length - filename.LastIndexOf("\") - 1)))
                Next
            End If

            If My.Computer.FileSystem.DirectoryExists(My.Settings.PrefTest5_StimPath) Then
                ' A failure while reading the folder or setting up the grid is caught and ignored,
                ' so the steps after the Try still run with whatever rows were added before the
                ' failure.
                Dim paths As String = My.Settings.PrefTest5_StimPath
                Dim files() As String
                Try
                    files = Directory.GetFiles(paths)
                    For Each seg As String In files
                        ' stimcount is raised before each store, so stimarray is filled from index
                        ' 1 upward. It is not reset here, so counting continues from whatever
                        ' value it already holds.
                        stimcount += 1
                        stimarray(stimcount) = seg.Substring((seg.LastIndexOf("\") + 1), (seg.Length - seg.LastIndexOf("\") - 1))
                    Next

                    dtable.Clear()

                    For a As Integer = 1 To stimcount
                        Dim row As DataRow = dtable.NewRow
                        ' Tags are the file's position plus 100, so the third file gets tag 103.
                        ' The Tag column is typed String, so the number is stored as text.
                        row.Item(0) = a + 100
                        row.Item(1) = stimarray(a)
                        dtable.Rows.Add(row)
                    Next
                    DolData.Items.Refresh()

                    DolData.DataContext = dtable.DefaultView
                    DolData.Columns(0).Width = New DataGridLength(30)
                    DolData.Columns(1).Width = New DataGridLength(127)
                Catch s As Exception
                End Try


                DolData.MinColumnWidth = 40
                ' Reads the tags back out of dtable in row order; every later combination step
                ' works on these strings rather than on the file names.
                StimTagArray = (From row In dtable Select row.Field(Of String)("Tag")).ToArray
                tbStimPath.Text = paths

                For Each s As String In StimTagArray
                    Console.WriteLine(s)
                    ' rtn1 gathers every tag followed by a comma, e.g. "101,102,103,".
                    rtn1 = rtn1 + s + ","
                Next

                lblStimNum.Content = stimcount
                ' Shows only the stimulus folder's last segment, e.g. "C:\Stim\Set1" gives "Set1".
                lblstimfile.Content = paths.Substring((paths.LastIndexOf("\") + 1), (paths.Length - paths.LastIndexOf("\") - 1))
            End If
        End If

        If SessionMode = "Set" Then
            ' Repeats the Open-mode stimulus load, but in Set mode only when the saved StimActive
            ' setting is True.
            If My.Settings.PrefTest5_StimActive = True Then
                Dim paths As String = My.Settings.PrefTest5_StimPath
                Dim files() As String
                Try
                    files = Directory.GetFiles(paths)
                    For Each seg As String In files
                        stimcount += 1
                        stimarray(stimcount) = seg.Substring((seg.LastIndexOf("\") + 1), (seg.Length - seg.LastIndexOf("\") - 1))
                    Next

                    dtable.Clear()

                    For a As Integer = 1 To stimcount
                        Dim row As DataRow = dtable.NewRow
                        row.Item(0) = a + 100
                        row.Item(1) = stimarray(a)
                        dtable.Rows.Add(row)
                    Next
                    DolData.Items.Refresh()

                    DolData.DataContext = dtable.DefaultView
                    DolData.Columns(0).Width = New DataGridLength(30)
                    DolData.Columns(1).Width = New DataGridLength(127)
                Catch s As Exception
                End Try


                DolData.MinColumnWidth = 40
                StimTagArray = (From row In dtable Select row.Field(Of String)("Tag")).ToArray
                tbStimPath.Text = paths

                For Each s As String In StimTagArray
                    Console.WriteLine(s)
                    rtn1 = rtn1 + s + ","
                Next

                lblStimNum.Content = stimcount
                lblstimfile.Content = paths.Substring((paths.LastIndexOf("\") + 1), (paths.Length - paths.LastIndexOf("\") - 1))
            End If
            If My.Settings.PrefTest5_Seq = "AG" Then
                ' Generation runs only for fewer than 17 tags. At 16 tags, tags span 101 to 116,
                ' so each one is three characters wide. The largest case, four per trial, then
                ' yields C(16,4) = 1820 trials.
                If StimTagArray.Length < 17 Then

                    ' Clears the accumulators so strings from the stimulus load (rtn1) or an
                    ' earlier pass do not leak into the new sequence.
                    AorM = "A"
                    textBox2.Text = ""
                    textBox1.Text = ""
                    textBox4.Text = ""
                    rtn = ""
                    rtn1 = ""
                    rtn2 = ""
                    Select Case cb_StimNumber.SelectedIndex
                        Case 0
                            lblstimnumber.Content = "1"

                            ' One stimulus per trial: each tag becomes its own entry, so n tags
                            ' give n trials.
                            For n As Integer = 0 To StimTagArray.Length - 1
                                textBox2.AppendText(StimTagArray(n) & ",")
                            Next
                            ' Dropping the trailing comma keeps Split from producing an empty
                            ' final entry that would become an extra trial. With no tags at all,
                            ' Split still returns one empty entry, giving a single trial with an
                            ' empty A.
                            textBox2.Text = textBox2.Text.TrimEnd(",")

                            Dim strar() As String = textBox2.Text.Split(",")
                            ' The entries are sorted first, so the shuffle always starts from the
                            ' same order whatever order the combinations were generated in.
                            Array.Sort(strar)
                            Dim arr As Array = strar

                            For i As Integer = 0 To arr.Length - 1
                                ' Walks the positions from first to last and swaps each one with
                                ' the index that GetRandom returns for the range from i to the
                                ' array length.
                                Dim j As Integer = GetRandom(i, arr.Length)
                                Dim tmp = arr(i)
                                arr(i) = arr(j)
                                arr(j) = tmp
                            Next

                            For Each sg As String In arr
                                Console.WriteLine(sg)
                                ' rtn ends with a trailing comma; textBox1 shows it and it is
                                ' split again below to fill the table.
                                rtn = rtn + sg + ","
                            Next
                            textBox1.Text = rtn

                            Dim a As Integer = 0
                            For Each sg As String In arr
                                a += 1
                                Console.WriteLine(sg)
                                ' Each trial line is "n,A,B,C", cut in three-character slices. Mid
                                ' returns an empty string once its start passes the end of the
                                ' text, so single-tag entries give "1,104,,".
                                rtn2 = rtn2 & a & "," & Mid(sg, 1, 3) & "," & Mid(sg, 4, 3) & "," & Mid(sg, 7, 3) & vbCrLf
                            Next

                            lbltrials1.Content = a

                            textBox4.Text = rtn2

                            ' The trailing comma in rtn leaves an empty last element, but the loop
                            ' below stops at a - 1 and never reaches it.
                            Dim pos() As String = textBox1.Text.Split(",").ToArray

                            seqtable.Clear()
                            ' Unused slots are filled with "NA"; the MG branch reads the same
                            ' marker to infer the stimulus count.
                            For k As Integer = 0 To a - 1
                                Dim row As DataRow = seqtable.NewRow
                                row.Item(0) = (k + 1)

                                row.Item(1) = Mid(pos(k), 1, 3)
                                row.Item(2) = "NA"
                                row.Item(3) = "NA"
                                row.Item(4) = "NA"
                                seqtable.Rows.Add(row)
                            Next

                            SeqDataGrid.Items.Refresh()
                            SeqDataGrid.DataContext = seqtable.DefaultView
                            SeqDataGrid.MinColumnWidth = 56
                            Exit Select
                        Case 1
                            lblstimnumber.Content = "2"

                            ' Pairs each tag with every later tag, so tags 101, 102 and 103 give
                            ' "101102", "101103" and "102103": three trials. Outer passes with f
                            ' at or beyond the last index have an empty inner range and add
                            ' nothing.
                            For f As Integer = 0 To StimTagArray.Length
                                For b As Integer = f + 1 To StimTagArray.Length - 1
                                    textBox2.AppendText(StimTagArray(f) & StimTagArray(b) & ",")
                                Next
                            Next
                            textBox2.Text = textBox2.Text.TrimEnd(",")

                            Dim strar() As String = textBox2.Text.Split(",")
                            Array.Sort(strar)
                            Dim arr As Array = strar

                            For i As Integer = 0 To arr.Length - 1
                                Dim j As Integer = GetRandom(i, arr.Length)
                                Dim tmp = arr(i)
                                arr(i) = arr(j)
                                arr(j) = tmp
                            Next

                            For Each sg As String In arr
                                Console.WriteLine(sg)
                                rtn = rtn + sg + ","
                            Next
                            textBox1.Text = rtn

                            Dim a As Integer = 0
                            For Each sg As String In arr
                                a += 1
                                Console.WriteLine(sg)
                                rtn2 = rtn2 & a & "," & Mid(sg, 1, 3) & "," & Mid(sg, 4, 3) & "," & Mid(sg, 7, 3) & vbCrLf
                            Next

                            lbltrials1.Content = a

                            textBox4.Text = rtn2

                            Dim pos() As String = textBox1.Text.Split(",").ToArray

                            seqtable.Clear()
                            For k As Integer = 0 To a - 1
                                Dim row As DataRow = seqtable.NewRow
                                row.Item(0) = (k + 1)

                                ' The second tag of a pair occupies characters 4 to 6 of the
                                ' combined string.
                                row.Item(1) = Mid(pos(k), 1, 3)
                                row.Item(2) = Mid(pos(k), 4, 3)
                                row.Item(3) = "NA"
                                row.Item(4) = "NA"
                                seqtable.Rows.Add(row)
                            Next

                            SeqDataGrid.Items.Refresh()
                            SeqDataGrid.DataContext = seqtable.DefaultView
                            SeqDataGrid.MinColumnWidth = 56
                            Exit Select
                        Case 2
                            lblstimnumber.Content = "3"

                            ' Every ascending triple of distinct tags; 4 tags give C(4,3) = 4
                            ' trials, e.g. "101102103".
                            For h As Integer = 0 To StimTagArray.Length
                                For f As Integer = h + 1 To StimTagArray.Length - 1
                                    For d As Integer = f + 1 To StimTagArray.Length - 1
                                        textBox2.AppendText(StimTagArray(h) & StimTagArray(f) & StimTagArray(d) & ",")
                                    Next
                                Next
                            Next
                            textBox2.Text = textBox2.Text.TrimEnd(",")

                            Dim strar() As String = textBox2.Text.Split(",")
                            Array.Sort(strar)
                            Dim arr As Array = strar

                            For i As Integer = 0 To arr.Length - 1
                                Dim j As Integer = GetRandom(i, arr.Length)
                                Dim tmp = arr(i)
                                arr(i) = arr(j)
                                arr(j) = tmp
                            Next

                            For Each sg As String In arr
                                Console.WriteLine(sg)
                                rtn = rtn + sg + ","
                            Next
                            textBox1.Text = rtn

                            Dim a As Integer = 0
                            For Each sg As String In arr
                                a += 1
                                Console.WriteLine(sg)
                                rtn2 = rtn2 & a & "," & Mid(sg, 1, 3) & "," & Mid(sg, 4, 3) & "," & Mid(sg, 7, 3) & vbCrLf
                            Next

                            lbltrials1.Content = a

                            textBox4.Text = rtn2

                            Dim pos() As String = textBox1.Text.Split(",").ToArray

                            seqtable.Clear()
                            For k As Integer = 0 To a - 1
                                Dim row As DataRow = seqtable.NewRow
                                row.Item(0) = (k + 1)

                                row.Item(1) = Mid(pos(k), 1, 3)
                                row.Item(2) = Mid(pos(k), 4, 3)
                                row.Item(3) = Mid(pos(k), 7, 3)
                                row.Item(4) = "NA"
                                seqtable.Rows.Add(row)
                            Next

                            SeqDataGrid.Items.Refresh()
                            SeqDataGrid.DataContext = seqtable.DefaultView
                            SeqDataGrid.MinColumnWidth = 56
                            Exit Select
                        Case 3
                            lblstimnumber.Content = "4"

                            ' Every ascending group of four tags; 5 tags give C(5,4) = 5 trials,
                            ' each twelve characters long.
                            For t As Integer = 0 To StimTagArray.Length
                                For h As Integer = t + 1 To StimTagArray.Length - 1
                                    For f As Integer = h + 1 To StimTagArray.Length - 1
                                        For d As Integer = f + 1 To StimTagArray.Length - 1
                                            textBox2.AppendText(StimTagArray(t) & StimTagArray(h) & StimTagArray(f) & StimTagArray(d) & ",")
                                        Next
                                    Next
                                Next
                            Next
                            textBox2.Text = textBox2.Text.TrimEnd(",")

                            Dim strar() As String = textBox2.Text.Split(",")
                            Array.Sort(strar)
                            Dim arr As Array = strar

                            For i As Integer = 0 To arr.Length - 1
                                Dim j As Integer = GetRandom(i, arr.Length)
                                Dim tmp = arr(i)
                                arr(i) = arr(j)
                                arr(j) = tmp
                            Next

                            For Each sg As String In arr
                                Console.WriteLine(sg)
                                rtn = rtn + sg + ","
                            Next
                            textBox1.Text = rtn

                            Dim a As Integer = 0
                            For Each sg As String In arr
                                a += 1
                                Console.WriteLine(sg)
                                ' The text-box listing slices only three tags per line, so the
                                ' fourth tag appears in the table rows below but not in textBox4.
                                rtn2 = rtn2 & a & "," & Mid(sg, 1, 3) & "," & Mid(sg, 4, 3) & "," & Mid(sg, 7, 3) & vbCrLf
                            Next

                            lbltrials1.Content = a

                            textBox4.Text = rtn2

                            Dim pos() As String = textBox1.Text.Split(",").ToArray

                            seqtable.Clear()
                            For k As Integer = 0 To a - 1
                                Dim row As DataRow = seqtable.NewRow
                                row.Item(0) = (k + 1)

                                row.Item(1) = Mid(pos(k), 1, 3)
                                row.Item(2) = Mid(pos(k), 4, 3)
                                row.Item(3) = Mid(pos(k), 7, 3)
                                ' Characters 10 to 12 hold the fourth tag for slot D.
                                row.Item(4) = Mid(pos(k), 10, 3)
                                seqtable.Rows.Add(row)
                            Next

                            SeqDataGrid.Items.Refresh()
                            SeqDataGrid.DataContext = seqtable.DefaultView
                            SeqDataGrid.MinColumnWidth = 56
                    End Select
                    RB2.IsChecked = True
                    seqactive = True
                End If
            End If
            ' A missing sequence folder loads no file, and seqactive stays False.
            If My.Settings.PrefTest5_Seq = "MG" AndAlso My.Computer.FileSystem.DirectoryExists(My.Settings.PrefTest5_SeqFolder) Then
                SeqPath.Text = My.Settings.PrefTest5_SeqFolder
                Dim seqfiles() As String = Directory.GetFiles(My.Settings.PrefTest5_SeqFolder)
                For Each filename As String In seqfiles
                    cb_MUI.Items.Add(filename.Substring((filename.LastIndexOf("\") + 1), (filename.Length - filename.LastIndexOf("\") - 1)))
                Next
                ' The saved index chooses which listed file supplies the trials, so it must fall
                ' within the list just built, or SelectedItem is Nothing and the path ends in a
                ' bare backslash.
                cb_MUI.SelectedIndex = My.Settings.PrefTest5_CBSelected

                Dim selectedfile As String = SeqPath.Text & "\" & cb_MUI.SelectedItem
                ' Every line of the file is one trial. Each line needs at least five
                ' comma-separated fields: the trial label and slots A to D.
                Dim numbertrials = System.IO.File.ReadAllLines(selectedfile).Length

                Dim MStim = From line As String In System.IO.File.ReadLines(selectedfile) Select line.Split(",")
                Dim MT As String()() = MStim.ToArray

                seqtable.Clear()
                For k As Integer = 0 To numbertrials - 1
                    Dim row As DataRow = seqtable.NewRow
                    ' The trial label from the file is padded with two leading spaces before
                    ' display.
                    row.Item(0) = "  " + MT(k)(0)

                    row.Item(1) = MT(k)(1)
                    row.Item(2) = MT(k)(2)
                    row.Item(3) = MT(k)(3)
                    row.Item(4) = MT(k)(4)
                    seqtable.Rows.Add(row)
                Next

                ' The stimulus count is inferred from the second line (index 1) by counting which
                ' of slots B to D are "NA", so the file needs at least two lines. A pattern
                ' matching none of these tests, such as B "NA" with C filled, leaves the label
                ' unchanged.
                If MT(1)(2) = "NA" And MT(1)(3) = "NA" And MT(1)(4) = "NA" Then
                    lblstimnumber.Content = "1"
                End If

                If MT(1)(2) <> "NA" And MT(1)(3) = "NA" And MT(1)(4) = "NA" Then
                    lblstimnumber.Content = "2"
                End If

                If MT(1)(2) <> "NA" And MT(1)(3) <> "NA" And MT(1)(4) = "NA" Then
                    lblstimnumber.Content = "3"
                End If

                If MT(1)(2) <> "NA" And MT(1)(3) <> "NA" And MT(1)(4) <> "NA" Then
                    lblstimnumber.Content = "4"
                End If


                SeqDataGrid.Items.Refresh()
                SeqDataGrid.DataContext = seqtable.DefaultView
                seqactive = True
                ' "M" marks a sequence read from file; Mtrials keeps the file's line count as the
                ' number of trials.
                AorM = "M"
                RB1.IsChecked = True

                lbltrials1.Content = numbertrials
                Mtrials = numbertrials

                SeqDataGrid.MinColumnWidth = 56
            End If
        End If

        ' ControlScreen starts fully transparent. controlscreengo is started first, and its
        ' interval is set to 20 afterwards.
        ControlScreen.Opacity = 0
        controlscreengo.Start()
        controlscreengo.Interval = 20

        ' A VisualBrush paints a live image of its visual, so the two mini views keep mirroring
        ' HumanScreen and the main window's EndScreenRect as they change.
        miniview1.Fill = New VisualBrush(HumanScreen)
        miniview2.Fill = New VisualBrush(CType(Application.Current.MainWindow.FindName("EndScreenRect"), Visual))

        Rectangle1.Visibility = Windows.Visibility.Visible

        timer1.Start()
        ' timer1, feedingtimer and ITItimer only get their intervals set here; of these, only
        ' timer1 is started.
        timer1.Interval = 1

        feedingtimer.Interval = 100

        lblcompid.Content = Dns.GetHostName

        ' Fills each cell of a two-column by sixteen-row grid with BlueBrush; both branches set
        ' the same fill, so every cell looks alike.
        For columns As Integer = 0 To 1
            For rows As Integer = 0 To 15
                Dim rec As New Rectangle
                rec.Stroke = Brushes.Transparent
                rec.StrokeThickness = 2

                If rows Mod 2 <> 0 Then
                    rec.Fill = FindResource("BlueBrush")
                Else
                    rec.Fill = FindResource("BlueBrush")
                End If

                BackGrid.Children.Add(rec)
                Grid.SetColumn(rec, columns)
                Grid.SetRow(rec, rows)
            Next
        Next

        ' A second set of black rectangles is added to the same cells after the blue ones, so it
        ' draws on top and tints them.
        For columns As Integer = 0 To 1
            For rows As Integer = 0 To 15
                Dim rec As New Rectangle
                rec.Stroke = Brushes.Transparent
                rec.StrokeThickness = 2

                ' The overlays alternate opacity, so row 0 gets 0.3, row 1 gets 0.1, row 2 gets
                ' 0.3 and so on, striping the background.
                If rows Mod 2 <> 0 Then
                    rec.Fill = Brushes.Black
                    rec.Opacity = 0.1
                Else
                    rec.Fill = Brushes.Black
                    rec.Opacity = 0.3
                End If

                BackGrid.Children.Add(rec)
                Grid.SetColumn(rec, columns)
                Grid.SetRow(rec, rows)
            Next
        Next

        ' All stimulus rectangles start hidden until a trial shows them.
        RectStimA.Visibility = Windows.Visibility.Hidden
        RectStimB.Visibility = Windows.Visibility.Hidden
        RectStimC.Visibility = Windows.Visibility.Hidden
        RectStimD.Visibility = Windows.Visibility.Hidden

        Rect_StimA.Visibility = Windows.Visibility.Hidden
        Rect_StimB.Visibility = Windows.Visibility.Hidden
        Rect_StimC.Visibility = Windows.Visibility.Hidden
        Rect_StimD.Visibility = Windows.Visibility.Hidden

        ' The position arrays are shuffled before setgrid runs.
        Shuffle(POSshuffle)
        Shuffle1(POSshuffle1)
        setgrid()
        ITItimer.Interval = 1

        If SessionMode = "Set" Then
            TabControl.SelectedIndex = 1
        End If

        ' Builds a stamp such as "MM-dd-yyyy@HH-mm-ss". Replacing the slashes and using dashes in
        ' the time leaves no slash or colon in it.
        mydate = Now()
        mytime = Now()
        datestring = Format(mydate, "MM/dd/yyyy")
        mytimestring = Format(mytime, "HH-mm-ss")
        datestring = datestring.Replace("/", "-")
        lbldbtimestring.Content = datestring + "@" + mytimestring
        lblDateTimeString.Content = lbldbtimestring.Content

        ' The session starts as Clear leaves it, so the first play sets up and shows trial 1; a
        ' queued session starts at once.
        trial = 1
        blackout = 3
        ' seqactive is set only by the AG path with fewer than 17 tags or by the MG path with an
        ' existing sequence folder; a Set session with neither stays idle.
        If SessionMode = "Set" And seqactive = True Then pauseplaygo()
    End Sub

End Class
