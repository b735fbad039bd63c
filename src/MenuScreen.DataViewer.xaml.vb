' Builds the data viewer part of the menu page from up to six queued task runs held in shared
' class state. PopulateDataViewer reads the queue count from application settings and uses it to
' show that many result buttons and a count badge. It then fills each of six slots with a time
' stamp, a task name, a subject and a comma-separated text dump of that slot's trial rows. Last,
' it colours each slot by matching its task name against a fixed list of task titles and loading
' the matching brushes from resources. The trial arrays, trial counts, time stamps and subject
' must already be set in the class before this runs.
Imports System.IO.Ports
Imports Phidget22
Imports Phidget22.Events
Imports MahApps.Metro.Controls
Imports MahApps.Metro.Controls.Dialogs
Imports Microsoft.Expression.Shapes
Imports System.Threading

Partial Public Class MenuScreen
    Inherits System.Windows.Controls.Page

#Region "PopulateDataViewer"
    ''' <summary>
    ''' Works in a fixed order: notification badge, button visibility, six label-and-data blocks,
    ''' then six colour blocks. The colour step reads back the task labels set earlier in this same
    ''' call, so the label assignments must stay ahead of the Select Case blocks that test them. All
    ''' six slots are filled whatever the queue count is. The count only decides which buttons are
    ''' shown, so a hidden slot still gets labels and text from whatever its shared arrays and
    ''' counters hold.
    ''' </summary>
    Private Sub PopulateDataViewer()


        ' The queue count is copied into the class field DVLeftToSave as well as shown on screen,
        ' so right after this line the field equals GQueCount.
        DVLeftToSave = My.Settings.GQueCount
        ' The badge shows that same number. With GQueCount of 4 the label reads 4.
        lblNotification.Content = DVLeftToSave
        ' The grid is shown whatever the count is, zero included, because nothing here checks the
        ' value before making it visible.
        NotificationGrid.Visibility = Windows.Visibility.Visible
        'If one task is finished the first block of buttons is shown, if 2 tasks are done, the first 2 sets are shown
        Select Case My.Settings.GQueCount
            ' Each case shows buttons DVB1 through DVBn and hides the rest. GQueCount of 3 gives
            ' DVB1 to DVB3 visible and DVB4 to DVB6 hidden. A value outside 1 to 6, such as 0 or
            ' 7, matches no case, so every button keeps the visibility it already had.
            Case 1
                ' Hidden, unlike Collapsed, keeps an element's layout space, so the visible
                ' buttons keep their places whatever the count is.
                DVB1.Visibility = Windows.Visibility.Visible
                DVB2.Visibility = Windows.Visibility.Hidden
                DVB3.Visibility = Windows.Visibility.Hidden
                DVB4.Visibility = Windows.Visibility.Hidden
                DVB5.Visibility = Windows.Visibility.Hidden
                DVB6.Visibility = Windows.Visibility.Hidden
            Case 2
                DVB1.Visibility = Windows.Visibility.Visible
                DVB2.Visibility = Windows.Visibility.Visible
                DVB3.Visibility = Windows.Visibility.Hidden
                DVB4.Visibility = Windows.Visibility.Hidden
                DVB5.Visibility = Windows.Visibility.Hidden
                DVB6.Visibility = Windows.Visibility.Hidden
            ' Three finished tasks show the first three button blocks; the pattern is the same in
            ' every case, with one more block visible per step.
            Case 3
                DVB1.Visibility = Windows.Visibility.Visible
                DVB2.Visibility = Windows.Visibility.Visible
                DVB3.Visibility = Windows.Visibility.Visible
                DVB4.Visibility = Windows.Visibility.Hidden
                DVB5.Visibility = Windows.Visibility.Hidden
                DVB6.Visibility = Windows.Visibility.Hidden
            Case 4
                DVB1.Visibility = Windows.Visibility.Visible
                DVB2.Visibility = Windows.Visibility.Visible
                DVB3.Visibility = Windows.Visibility.Visible
                DVB4.Visibility = Windows.Visibility.Visible
                DVB5.Visibility = Windows.Visibility.Hidden
                DVB6.Visibility = Windows.Visibility.Hidden
            Case 5
                DVB1.Visibility = Windows.Visibility.Visible
                DVB2.Visibility = Windows.Visibility.Visible
                DVB3.Visibility = Windows.Visibility.Visible
                DVB4.Visibility = Windows.Visibility.Visible
                DVB5.Visibility = Windows.Visibility.Visible
                DVB6.Visibility = Windows.Visibility.Hidden
            ' Six is the largest count handled, matching the six DVB blocks and the six data slots
            ' filled below.
            Case 6
                DVB1.Visibility = Windows.Visibility.Visible
                DVB2.Visibility = Windows.Visibility.Visible
                DVB3.Visibility = Windows.Visibility.Visible
                DVB4.Visibility = Windows.Visibility.Visible
                DVB5.Visibility = Windows.Visibility.Visible
                DVB6.Visibility = Windows.Visibility.Visible
        End Select

        ' The time stamp is assigned as label content directly, so the label displays it in its
        ' default text form.
        lblDVT1Time.Content = Que1TimeStamp
        ' The task name comes from saved settings, and the colour step below compares against this
        ' exact text. A settings value spelled differently from the listed titles leaves this slot
        ' uncoloured.
        lblDVT1Task.Content = My.Settings.QueName1
        ' QueSubject is a single value used by every slot, so all six subject labels show the same
        ' subject.
        lblDVT1Subject.Content = QueSubject
        'Using the number of trials that were done, sets up a loop that will populate the data viewer textbox with the data from the tasks
        For i = 1 To Que1Trials
            ' Each trial row becomes one text line of 39 fields, indices 0 to 38, joined by 38
            ' commas and ended by a newline. Rows start at index 1, so row 0 of T1Data is never
            ' shown. With Que1Trials of 2 the box gains two lines. With 0 the loop body never runs
            ' and the box is left as it was. Text is added after the box's current content rather
            ' than replacing it.
            T1DataBox.Text = T1DataBox.Text + T1Data(i, 0) + "," + T1Data(i, 1) + "," + T1Data(i, 2) + "," + T1Data(i, 3) + "," _
                + T1Data(i, 4) + "," + T1Data(i, 5) + "," + T1Data(i, 6) + "," + T1Data(i, 7) + "," + T1Data(i, 8) + "," + T1Data(i, 9) + "," _
                + T1Data(i, 10) + "," + T1Data(i, 11) + "," + T1Data(i, 12) + "," + T1Data(i, 13) + "," + T1Data(i, 14) + "," + T1Data(i, 15) + "," _
                + T1Data(i, 16) + "," + T1Data(i, 17) + "," + T1Data(i, 18) + "," + T1Data(i, 19) + "," + T1Data(i, 20) + "," + T1Data(i, 21) + "," _
                + T1Data(i, 22) + "," + T1Data(i, 23) + "," + T1Data(i, 24) + "," + T1Data(i, 25) + "," + T1Data(i, 26) + "," + T1Data(i, 27) + "," _
                + T1Data(i, 28) + "," + T1Data(i, 29) + "," + T1Data(i, 30) + "," + T1Data(i, 31) + "," + T1Data(i, 32) + "," + T1Data(i, 33) + "," _
                + T1Data(i, 34) + "," + T1Data(i, 35) + "," + T1Data(i, 36) + "," + T1Data(i, 37) + "," + T1Data(i, 38) + vbNewLine
        Next

        ' Slot 2 repeats the slot 1 pattern with the second queue's time stamp, its name from
        ' settings and the shared subject.
        lblDVT2Time.Content = Que2TimeStamp
        lblDVT2Task.Content = My.Settings.QueName2
        ' Same shared subject as slot 1, so a change to QueSubject before this call changes all
        ' six labels together.
        lblDVT2Subject.Content = QueSubject
        'Using the number of trials that were done, sets up a loop that will populate the data viewer textbox with the data from the tasks
        For i = 1 To Que2Trials
            ' Same 39-field row layout as slot 1, reading T2Data rows 1 through Que2Trials. Each
            ' slot writes out its own column list, so a new field must be added to all six loops
            ' to keep the rows in step.
            T2DataBox.Text = T2DataBox.Text + T2Data(i, 0) + "," + T2Data(i, 1) + "," + T2Data(i, 2) + "," + T2Data(i, 3) + "," _
                    + T2Data(i, 4) + "," + T2Data(i, 5) + "," + T2Data(i, 6) + "," + T2Data(i, 7) + "," + T2Data(i, 8) + "," + T2Data(i, 9) + "," _
                    + T2Data(i, 10) + "," + T2Data(i, 11) + "," + T2Data(i, 12) + "," + T2Data(i, 13) + "," + T2Data(i, 14) + "," + T2Data(i, 15) + "," _
                    + T2Data(i, 16) + "," + T2Data(i, 17) + "," + T2Data(i, 18) + "," + T2Data(i, 19) + "," + T2Data(i, 20) + "," + T2Data(i, 21) + "," _
                    + T2Data(i, 22) + "," + T2Data(i, 23) + "," + T2Data(i, 24) + "," + T2Data(i, 25) + "," + T2Data(i, 26) + "," + T2Data(i, 27) + "," _
                    + T2Data(i, 28) + "," + T2Data(i, 29) + "," + T2Data(i, 30) + "," + T2Data(i, 31) + "," + T2Data(i, 32) + "," + T2Data(i, 33) + "," _
                    + T2Data(i, 34) + "," + T2Data(i, 35) + "," + T2Data(i, 36) + "," + T2Data(i, 37) + "," + T2Data(i, 38) + vbNewLine
        Next

        ' Third slot, labelled from Que3TimeStamp and QueName3 in the same way as the first two.
        lblDVT3Time.Content = Que3TimeStamp
        lblDVT3Task.Content = My.Settings.QueName3
        lblDVT3Subject.Content = QueSubject
        'Using the number of trials that were done, sets up a loop that will populate the data viewer textbox with the data from the tasks
        For i = 1 To Que3Trials
            ' T3Data row i yields one comma-separated line. A row whose 39 cells all hold values
            ' produces 39 values and 38 commas before the newline, so a reader splitting on commas
            ' gets 39 columns.
            T3DataBox.Text = T3DataBox.Text + T3Data(i, 0) + "," + T3Data(i, 1) + "," + T3Data(i, 2) + "," + T3Data(i, 3) + "," _
                    + T3Data(i, 4) + "," + T3Data(i, 5) + "," + T3Data(i, 6) + "," + T3Data(i, 7) + "," + T3Data(i, 8) + "," + T3Data(i, 9) + "," _
                    + T3Data(i, 10) + "," + T3Data(i, 11) + "," + T3Data(i, 12) + "," + T3Data(i, 13) + "," + T3Data(i, 14) + "," + T3Data(i, 15) + "," _
                    + T3Data(i, 16) + "," + T3Data(i, 17) + "," + T3Data(i, 18) + "," + T3Data(i, 19) + "," + T3Data(i, 20) + "," + T3Data(i, 21) + "," _
                    + T3Data(i, 22) + "," + T3Data(i, 23) + "," + T3Data(i, 24) + "," + T3Data(i, 25) + "," + T3Data(i, 26) + "," + T3Data(i, 27) + "," _
                    + T3Data(i, 28) + "," + T3Data(i, 29) + "," + T3Data(i, 30) + "," + T3Data(i, 31) + "," + T3Data(i, 32) + "," + T3Data(i, 33) + "," _
                    + T3Data(i, 34) + "," + T3Data(i, 35) + "," + T3Data(i, 36) + "," + T3Data(i, 37) + "," + T3Data(i, 38) + vbNewLine
        Next

        ' Fourth slot labels follow the same pattern, from the fourth queue's stamp and settings
        ' name.
        lblDVT4Time.Content = Que4TimeStamp
        lblDVT4Task.Content = My.Settings.QueName4
        lblDVT4Subject.Content = QueSubject
        'Using the number of trials that were done, sets up a loop that will populate the data viewer textbox with the data from the tasks
        For i = 1 To Que4Trials
            ' Appends Que4Trials lines to T4DataBox. If Que4Trials is larger than the rows T4Data
            ' holds, the index i runs past its last row.
            T4DataBox.Text = T4DataBox.Text + T4Data(i, 0) + "," + T4Data(i, 1) + "," + T4Data(i, 2) + "," + T4Data(i, 3) + "," _
                    + T4Data(i, 4) + "," + T4Data(i, 5) + "," + T4Data(i, 6) + "," + T4Data(i, 7) + "," + T4Data(i, 8) + "," + T4Data(i, 9) + "," _
                    + T4Data(i, 10) + "," + T4Data(i, 11) + "," + T4Data(i, 12) + "," + T4Data(i, 13) + "," + T4Data(i, 14) + "," + T4Data(i, 15) + "," _
                    + T4Data(i, 16) + "," + T4Data(i, 17) + "," + T4Data(i, 18) + "," + T4Data(i, 19) + "," + T4Data(i, 20) + "," + T4Data(i, 21) + "," _
                    + T4Data(i, 22) + "," + T4Data(i, 23) + "," + T4Data(i, 24) + "," + T4Data(i, 25) + "," + T4Data(i, 26) + "," + T4Data(i, 27) + "," _
                    + T4Data(i, 28) + "," + T4Data(i, 29) + "," + T4Data(i, 30) + "," + T4Data(i, 31) + "," + T4Data(i, 32) + "," + T4Data(i, 33) + "," _
                    + T4Data(i, 34) + "," + T4Data(i, 35) + "," + T4Data(i, 36) + "," + T4Data(i, 37) + "," + T4Data(i, 38) + vbNewLine
        Next

        ' Fifth slot labels, from Que5TimeStamp and QueName5.
        lblDVT5Time.Content = Que5TimeStamp
        lblDVT5Task.Content = My.Settings.QueName5
        lblDVT5Subject.Content = QueSubject
        'Using the number of trials that were done, sets up a loop that will populate the data viewer textbox with the data from the tasks
        For i = 1 To Que5Trials
            ' Rows 1 through Que5Trials of T5Data, each printed as 39 comma-joined fields on its
            ' own line.
            T5DataBox.Text = T5DataBox.Text + T5Data(i, 0) + "," + T5Data(i, 1) + "," + T5Data(i, 2) + "," + T5Data(i, 3) + "," _
                   + T5Data(i, 4) + "," + T5Data(i, 5) + "," + T5Data(i, 6) + "," + T5Data(i, 7) + "," + T5Data(i, 8) + "," + T5Data(i, 9) + "," _
                   + T5Data(i, 10) + "," + T5Data(i, 11) + "," + T5Data(i, 12) + "," + T5Data(i, 13) + "," + T5Data(i, 14) + "," + T5Data(i, 15) + "," _
                   + T5Data(i, 16) + "," + T5Data(i, 17) + "," + T5Data(i, 18) + "," + T5Data(i, 19) + "," + T5Data(i, 20) + "," + T5Data(i, 21) + "," _
                   + T5Data(i, 22) + "," + T5Data(i, 23) + "," + T5Data(i, 24) + "," + T5Data(i, 25) + "," + T5Data(i, 26) + "," + T5Data(i, 27) + "," _
                   + T5Data(i, 28) + "," + T5Data(i, 29) + "," + T5Data(i, 30) + "," + T5Data(i, 31) + "," + T5Data(i, 32) + "," + T5Data(i, 33) + "," _
                   + T5Data(i, 34) + "," + T5Data(i, 35) + "," + T5Data(i, 36) + "," + T5Data(i, 37) + "," + T5Data(i, 38) + vbNewLine
        Next

        ' Sixth and last slot labels, from Que6TimeStamp and QueName6.
        lblDVT6Time.Content = Que6TimeStamp
        lblDVT6Task.Content = My.Settings.QueName6
        lblDVT6Subject.Content = QueSubject
        'Using the number of trials that were done, sets up a loop that will populate the data viewer textbox with the data from the tasks
        For i = 1 To Que6Trials
            ' After this loop every DataBox has been written, and all six task labels hold their
            ' names for the colour matching that follows.
            T6DataBox.Text = T6DataBox.Text + T6Data(i, 0) + "," + T6Data(i, 1) + "," + T6Data(i, 2) + "," + T6Data(i, 3) + "," _
                + T6Data(i, 4) + "," + T6Data(i, 5) + "," + T6Data(i, 6) + "," + T6Data(i, 7) + "," + T6Data(i, 8) + "," + T6Data(i, 9) + "," _
                + T6Data(i, 10) + "," + T6Data(i, 11) + "," + T6Data(i, 12) + "," + T6Data(i, 13) + "," + T6Data(i, 14) + "," + T6Data(i, 15) + "," _
                + T6Data(i, 16) + "," + T6Data(i, 17) + "," + T6Data(i, 18) + "," + T6Data(i, 19) + "," + T6Data(i, 20) + "," + T6Data(i, 21) + "," _
                + T6Data(i, 22) + "," + T6Data(i, 23) + "," + T6Data(i, 24) + "," + T6Data(i, 25) + "," + T6Data(i, 26) + "," + T6Data(i, 27) + "," _
                + T6Data(i, 28) + "," + T6Data(i, 29) + "," + T6Data(i, 30) + "," + T6Data(i, 31) + "," + T6Data(i, 32) + "," + T6Data(i, 33) + "," _
                + T6Data(i, 34) + "," + T6Data(i, 35) + "," + T6Data(i, 36) + "," + T6Data(i, 37) + "," + T6Data(i, 38) + vbNewLine
        Next

        'According to what task was completed, sets up the image and the title bar for the data viewer button, color coded
        'to the appropriate task
        Select Case lblDVT1Task.Content
            ' The match is made on the label's Content, which was set from QueName1 above, so the
            ' comparison sees the text from settings. Each case sets two brushes: the rectangle
            ' fill belongs to one task, while the title bar background is shared by a family of
            ' tasks. There is no Case Else, so a name that matches no case leaves both brushes as
            ' they were.
            Case "One Dot"
                ' FindResource searches this page, its ancestors and the application resources,
                ' and throws ResourceNotFoundException when the key is absent. Every key named in
                ' these blocks must therefore exist somewhere it can reach. The result is assigned
                ' without a cast, so each key must name a Brush.
                DVT1rect.Fill = Me.FindResource("onedotbrush")
                ' All seven dot tasks share dotbrush for the title bar, so only the rectangle fill
                ' tells them apart.
                DVT1back.Background = Me.FindResource("dotbrush")
            Case "Two Dot"
                DVT1rect.Fill = Me.FindResource("twodotbrush")
                DVT1back.Background = Me.FindResource("dotbrush")
            Case "Two Number Dot"
                DVT1rect.Fill = Me.FindResource("twonumdotbrush")
                DVT1back.Background = Me.FindResource("dotbrush")
            Case "Two Color Dot"
                DVT1rect.Fill = Me.FindResource("twocoldotbrush")
                DVT1back.Background = Me.FindResource("dotbrush")
            Case "Three Color Dot"
                DVT1rect.Fill = Me.FindResource("threecoldotbrush")
                DVT1back.Background = Me.FindResource("dotbrush")
            Case "Three Number Dot"
                DVT1rect.Fill = Me.FindResource("threenumdotbrush")
                DVT1back.Background = Me.FindResource("dotbrush")
            Case "Four Color Dot"
                DVT1rect.Fill = Me.FindResource("fourcoldotbrush")
                DVT1back.Background = Me.FindResource("dotbrush")
            ' The five preference tasks, basic and advanced, share prefbrush as their title bar
            ' colour.
            Case "Pref First Choice"
                DVT1rect.Fill = Me.FindResource("preftestfcbrush")
                DVT1back.Background = Me.FindResource("prefbrush")
            Case "Pref Order"
                DVT1rect.Fill = Me.FindResource("preftestorderbrush")
                DVT1back.Background = Me.FindResource("prefbrush")
            Case "Pref Prosocial"
                DVT1rect.Fill = Me.FindResource("preftestprosocialbrush")
                DVT1back.Background = Me.FindResource("prefbrush")
            ' The advanced preference names are short forms, "Adv Pref FC" and "Adv Pref Ord", and
            ' the saved task name must use these exact strings to match.
            Case "Adv Pref FC"
                DVT1rect.Fill = Me.FindResource("preftestadvfcbrush")
                DVT1back.Background = Me.FindResource("prefbrush")
            Case "Adv Pref Ord"
                DVT1rect.Fill = Me.FindResource("preftestadvordbrush")
                DVT1back.Background = Me.FindResource("prefbrush")
            ' Both two-choice matching tasks share MTSbrush for the title bar. DMTSbrush and
            ' SMTSbrush tell them apart.
            Case "Two Choice DMTS"
                DVT1rect.Fill = Me.FindResource("DMTSbrush")
                DVT1back.Background = Me.FindResource("MTSbrush")
            Case "Two Choice SMTS"
                DVT1rect.Fill = Me.FindResource("SMTSbrush")
                DVT1back.Background = Me.FindResource("MTSbrush")
            ' The three TicTacToe levels share TTTbrush for the title bar and each has its own
            ' rectangle brush, TTT1brush to TTT3brush.
            Case "TicTacToe 1"
                DVT1rect.Fill = Me.FindResource("TTT1brush")
                DVT1back.Background = Me.FindResource("TTTbrush")
            Case "TicTacToe 2"
                DVT1rect.Fill = Me.FindResource("TTT2brush")
                DVT1back.Background = Me.FindResource("TTTbrush")
            Case "TicTacToe 3"
                DVT1rect.Fill = Me.FindResource("TTT3brush")
                DVT1back.Background = Me.FindResource("TTTbrush")
            ' Classic Mem and Dot Probe each have their own title bar brush, MEMbrush and DPbrush,
            ' paired with Mem1brush and DP1brush for the rectangle.
            Case "Classic Mem"
                DVT1rect.Fill = Me.FindResource("Mem1brush")
                DVT1back.Background = Me.FindResource("MEMbrush")
            Case "Dot Probe"
                DVT1rect.Fill = Me.FindResource("DP1brush")
                DVT1back.Background = Me.FindResource("DPbrush")
        End Select

        'According to what task was completed, sets up the image and the title bar for the data viewer button, color coded
        'to the appropriate task
        Select Case lblDVT2Task.Content
            ' Slot 2 uses the same name-to-brush table as slot 1. Adding a task means adding a
            ' matching case to all six Select Case blocks, or that task shows uncoloured in any
            ' slot that lacks it.
            Case "One Dot"
                DVT2rect.Fill = Me.FindResource("onedotbrush")
                DVT2back.Background = Me.FindResource("dotbrush")
            Case "Two Dot"
                DVT2rect.Fill = Me.FindResource("twodotbrush")
                DVT2back.Background = Me.FindResource("dotbrush")
            Case "Two Number Dot"
                DVT2rect.Fill = Me.FindResource("twonumdotbrush")
                DVT2back.Background = Me.FindResource("dotbrush")
            Case "Two Color Dot"
                DVT2rect.Fill = Me.FindResource("twocoldotbrush")
                DVT2back.Background = Me.FindResource("dotbrush")
            Case "Three Color Dot"
                DVT2rect.Fill = Me.FindResource("threecoldotbrush")
                DVT2back.Background = Me.FindResource("dotbrush")
            Case "Three Number Dot"
                DVT2rect.Fill = Me.FindResource("threenumdotbrush")
                DVT2back.Background = Me.FindResource("dotbrush")
            Case "Four Color Dot"
                DVT2rect.Fill = Me.FindResource("fourcoldotbrush")
                DVT2back.Background = Me.FindResource("dotbrush")
            ' Preference family again: prefbrush for the title bar with a rectangle brush for each
            ' task.
            Case "Pref First Choice"
                DVT2rect.Fill = Me.FindResource("preftestfcbrush")
                DVT2back.Background = Me.FindResource("prefbrush")
            Case "Pref Order"
                DVT2rect.Fill = Me.FindResource("preftestorderbrush")
                DVT2back.Background = Me.FindResource("prefbrush")
            Case "Pref Prosocial"
                DVT2rect.Fill = Me.FindResource("preftestprosocialbrush")
                DVT2back.Background = Me.FindResource("prefbrush")
            Case "Adv Pref FC"
                DVT2rect.Fill = Me.FindResource("preftestadvfcbrush")
                DVT2back.Background = Me.FindResource("prefbrush")
            Case "Adv Pref Ord"
                DVT2rect.Fill = Me.FindResource("preftestadvordbrush")
                DVT2back.Background = Me.FindResource("prefbrush")
            ' Matching-task pair for slot 2, sharing MTSbrush as in slot 1.
            Case "Two Choice DMTS"
                DVT2rect.Fill = Me.FindResource("DMTSbrush")
                DVT2back.Background = Me.FindResource("MTSbrush")
            Case "Two Choice SMTS"
                DVT2rect.Fill = Me.FindResource("SMTSbrush")
                DVT2back.Background = Me.FindResource("MTSbrush")
            ' TicTacToe levels for slot 2 use the same TTT brushes as slot 1.
            Case "TicTacToe 1"
                DVT2rect.Fill = Me.FindResource("TTT1brush")
                DVT2back.Background = Me.FindResource("TTTbrush")
            Case "TicTacToe 2"
                DVT2rect.Fill = Me.FindResource("TTT2brush")
                DVT2back.Background = Me.FindResource("TTTbrush")
            Case "TicTacToe 3"
                DVT2rect.Fill = Me.FindResource("TTT3brush")
                DVT2back.Background = Me.FindResource("TTTbrush")
            Case "Classic Mem"
                DVT2rect.Fill = Me.FindResource("Mem1brush")
                DVT2back.Background = Me.FindResource("MEMbrush")
            Case "Dot Probe"
                DVT2rect.Fill = Me.FindResource("DP1brush")
                DVT2back.Background = Me.FindResource("DPbrush")
        End Select

        'According to what task was completed, sets up the image and the title bar for the data viewer button, color coded
        'to the appropriate task
        Select Case lblDVT3Task.Content
            ' Slot 3 colours come from lblDVT3Task, set earlier from QueName3, using the same
            ' table.
            Case "One Dot"
                DVT3rect.Fill = Me.FindResource("onedotbrush")
                DVT3back.Background = Me.FindResource("dotbrush")
            Case "Two Dot"
                DVT3rect.Fill = Me.FindResource("twodotbrush")
                DVT3back.Background = Me.FindResource("dotbrush")
            Case "Two Number Dot"
                DVT3rect.Fill = Me.FindResource("twonumdotbrush")
                DVT3back.Background = Me.FindResource("dotbrush")
            Case "Two Color Dot"
                DVT3rect.Fill = Me.FindResource("twocoldotbrush")
                DVT3back.Background = Me.FindResource("dotbrush")
            Case "Three Color Dot"
                DVT3rect.Fill = Me.FindResource("threecoldotbrush")
                DVT3back.Background = Me.FindResource("dotbrush")
            Case "Three Number Dot"
                DVT3rect.Fill = Me.FindResource("threenumdotbrush")
                DVT3back.Background = Me.FindResource("dotbrush")
            Case "Four Color Dot"
                DVT3rect.Fill = Me.FindResource("fourcoldotbrush")
                DVT3back.Background = Me.FindResource("dotbrush")
            ' Each slot writes only its own DVTnrect and DVTnback, so the six blocks are
            ' independent and can run in any order among themselves.
            Case "Pref First Choice"
                DVT3rect.Fill = Me.FindResource("preftestfcbrush")
                DVT3back.Background = Me.FindResource("prefbrush")
            Case "Pref Order"
                DVT3rect.Fill = Me.FindResource("preftestorderbrush")
                DVT3back.Background = Me.FindResource("prefbrush")
            Case "Pref Prosocial"
                DVT3rect.Fill = Me.FindResource("preftestprosocialbrush")
                DVT3back.Background = Me.FindResource("prefbrush")
            Case "Adv Pref FC"
                DVT3rect.Fill = Me.FindResource("preftestadvfcbrush")
                DVT3back.Background = Me.FindResource("prefbrush")
            Case "Adv Pref Ord"
                DVT3rect.Fill = Me.FindResource("preftestadvordbrush")
                DVT3back.Background = Me.FindResource("prefbrush")
            Case "Two Choice DMTS"
                DVT3rect.Fill = Me.FindResource("DMTSbrush")
                DVT3back.Background = Me.FindResource("MTSbrush")
            Case "Two Choice SMTS"
                DVT3rect.Fill = Me.FindResource("SMTSbrush")
                DVT3back.Background = Me.FindResource("MTSbrush")
            Case "TicTacToe 1"
                DVT3rect.Fill = Me.FindResource("TTT1brush")
                DVT3back.Background = Me.FindResource("TTTbrush")
            Case "TicTacToe 2"
                DVT3rect.Fill = Me.FindResource("TTT2brush")
                DVT3back.Background = Me.FindResource("TTTbrush")
            Case "TicTacToe 3"
                DVT3rect.Fill = Me.FindResource("TTT3brush")
                DVT3back.Background = Me.FindResource("TTTbrush")
            Case "Classic Mem"
                DVT3rect.Fill = Me.FindResource("Mem1brush")
                DVT3back.Background = Me.FindResource("MEMbrush")
            Case "Dot Probe"
                DVT3rect.Fill = Me.FindResource("DP1brush")
                DVT3back.Background = Me.FindResource("DPbrush")
        End Select

        'According to what task was completed, sets up the image and the title bar for the data viewer button, color coded
        'to the appropriate task
        Select Case lblDVT4Task.Content
            ' Slot 4 colour matching, same table, reading lblDVT4Task.
            Case "One Dot"
                DVT4rect.Fill = Me.FindResource("onedotbrush")
                DVT4back.Background = Me.FindResource("dotbrush")
            Case "Two Dot"
                DVT4rect.Fill = Me.FindResource("twodotbrush")
                DVT4back.Background = Me.FindResource("dotbrush")
            Case "Two Number Dot"
                DVT4rect.Fill = Me.FindResource("twonumdotbrush")
                DVT4back.Background = Me.FindResource("dotbrush")
            Case "Two Color Dot"
                DVT4rect.Fill = Me.FindResource("twocoldotbrush")
                DVT4back.Background = Me.FindResource("dotbrush")
            Case "Three Color Dot"
                DVT4rect.Fill = Me.FindResource("threecoldotbrush")
                DVT4back.Background = Me.FindResource("dotbrush")
            Case "Three Number Dot"
                DVT4rect.Fill = Me.FindResource("threenumdotbrush")
                DVT4back.Background = Me.FindResource("dotbrush")
            Case "Four Color Dot"
                DVT4rect.Fill = Me.FindResource("fourcoldotbrush")
                DVT4back.Background = Me.FindResource("dotbrush")
            Case "Pref First Choice"
                DVT4rect.Fill = Me.FindResource("preftestfcbrush")
                DVT4back.Background = Me.FindResource("prefbrush")
            Case "Pref Order"
                DVT4rect.Fill = Me.FindResource("preftestorderbrush")
                DVT4back.Background = Me.FindResource("prefbrush")
            Case "Pref Prosocial"
                DVT4rect.Fill = Me.FindResource("preftestprosocialbrush")
                DVT4back.Background = Me.FindResource("prefbrush")
            ' Advanced preference cases for slot 4 match the same short names as the other slots.
            Case "Adv Pref FC"
                DVT4rect.Fill = Me.FindResource("preftestadvfcbrush")
                DVT4back.Background = Me.FindResource("prefbrush")
            Case "Adv Pref Ord"
                DVT4rect.Fill = Me.FindResource("preftestadvordbrush")
                DVT4back.Background = Me.FindResource("prefbrush")
            Case "Two Choice DMTS"
                DVT4rect.Fill = Me.FindResource("DMTSbrush")
                DVT4back.Background = Me.FindResource("MTSbrush")
            Case "Two Choice SMTS"
                DVT4rect.Fill = Me.FindResource("SMTSbrush")
                DVT4back.Background = Me.FindResource("MTSbrush")
            Case "TicTacToe 1"
                DVT4rect.Fill = Me.FindResource("TTT1brush")
                DVT4back.Background = Me.FindResource("TTTbrush")
            Case "TicTacToe 2"
                DVT4rect.Fill = Me.FindResource("TTT2brush")
                DVT4back.Background = Me.FindResource("TTTbrush")
            Case "TicTacToe 3"
                DVT4rect.Fill = Me.FindResource("TTT3brush")
                DVT4back.Background = Me.FindResource("TTTbrush")
            Case "Classic Mem"
                DVT4rect.Fill = Me.FindResource("Mem1brush")
                DVT4back.Background = Me.FindResource("MEMbrush")
            Case "Dot Probe"
                DVT4rect.Fill = Me.FindResource("DP1brush")
                DVT4back.Background = Me.FindResource("DPbrush")
        End Select

        'According to what task was completed, sets up the image and the title bar for the data viewer button, color coded
        'to the appropriate task
        Select Case lblDVT5Task.Content
            ' Slot 5 colour matching, reading lblDVT5Task.
            Case "One Dot"
                DVT5rect.Fill = Me.FindResource("onedotbrush")
                DVT5back.Background = Me.FindResource("dotbrush")
            Case "Two Dot"
                DVT5rect.Fill = Me.FindResource("twodotbrush")
                DVT5back.Background = Me.FindResource("dotbrush")
            Case "Two Number Dot"
                DVT5rect.Fill = Me.FindResource("twonumdotbrush")
                DVT5back.Background = Me.FindResource("dotbrush")
            Case "Two Color Dot"
                DVT5rect.Fill = Me.FindResource("twocoldotbrush")
                DVT5back.Background = Me.FindResource("dotbrush")
            Case "Three Color Dot"
                DVT5rect.Fill = Me.FindResource("threecoldotbrush")
                DVT5back.Background = Me.FindResource("dotbrush")
            Case "Three Number Dot"
                DVT5rect.Fill = Me.FindResource("threenumdotbrush")
                DVT5back.Background = Me.FindResource("dotbrush")
            Case "Four Color Dot"
                DVT5rect.Fill = Me.FindResource("fourcoldotbrush")
                DVT5back.Background = Me.FindResource("dotbrush")
            Case "Pref First Choice"
                DVT5rect.Fill = Me.FindResource("preftestfcbrush")
                DVT5back.Background = Me.FindResource("prefbrush")
            Case "Pref Order"
                DVT5rect.Fill = Me.FindResource("preftestorderbrush")
                DVT5back.Background = Me.FindResource("prefbrush")
            Case "Pref Prosocial"
                DVT5rect.Fill = Me.FindResource("preftestprosocialbrush")
                DVT5back.Background = Me.FindResource("prefbrush")
            Case "Adv Pref FC"
                DVT5rect.Fill = Me.FindResource("preftestadvfcbrush")
                DVT5back.Background = Me.FindResource("prefbrush")
            Case "Adv Pref Ord"
                DVT5rect.Fill = Me.FindResource("preftestadvordbrush")
                DVT5back.Background = Me.FindResource("prefbrush")
            Case "Two Choice DMTS"
                DVT5rect.Fill = Me.FindResource("DMTSbrush")
                DVT5back.Background = Me.FindResource("MTSbrush")
            Case "Two Choice SMTS"
                DVT5rect.Fill = Me.FindResource("SMTSbrush")
                DVT5back.Background = Me.FindResource("MTSbrush")
            ' TicTacToe levels 1 to 3 for slot 5, each paired with the shared TTTbrush title bar.
            Case "TicTacToe 1"
                DVT5rect.Fill = Me.FindResource("TTT1brush")
                DVT5back.Background = Me.FindResource("TTTbrush")
            Case "TicTacToe 2"
                DVT5rect.Fill = Me.FindResource("TTT2brush")
                DVT5back.Background = Me.FindResource("TTTbrush")
            Case "TicTacToe 3"
                DVT5rect.Fill = Me.FindResource("TTT3brush")
                DVT5back.Background = Me.FindResource("TTTbrush")
            Case "Classic Mem"
                DVT5rect.Fill = Me.FindResource("Mem1brush")
                DVT5back.Background = Me.FindResource("MEMbrush")
            Case "Dot Probe"
                DVT5rect.Fill = Me.FindResource("DP1brush")
                DVT5back.Background = Me.FindResource("DPbrush")
        End Select

        'According to what task was completed, sets up the image and the title bar for the data viewer button, color coded
        'to the appropriate task
        Select Case lblDVT6Task.Content
            ' Slot 6 colour matching. It still runs when the queue count is below 6 and the slot's
            ' button is hidden, so the hidden slot is coloured from whatever name QueName6 holds.
            Case "One Dot"
                DVT6rect.Fill = Me.FindResource("onedotbrush")
                DVT6back.Background = Me.FindResource("dotbrush")
            Case "Two Dot"
                DVT6rect.Fill = Me.FindResource("twodotbrush")
                DVT6back.Background = Me.FindResource("dotbrush")
            Case "Two Number Dot"
                DVT6rect.Fill = Me.FindResource("twonumdotbrush")
                DVT6back.Background = Me.FindResource("dotbrush")
            Case "Two Color Dot"
                DVT6rect.Fill = Me.FindResource("twocoldotbrush")
                DVT6back.Background = Me.FindResource("dotbrush")
            Case "Three Color Dot"
                DVT6rect.Fill = Me.FindResource("threecoldotbrush")
                DVT6back.Background = Me.FindResource("dotbrush")
            Case "Three Number Dot"
                DVT6rect.Fill = Me.FindResource("threenumdotbrush")
                DVT6back.Background = Me.FindResource("dotbrush")
            Case "Four Color Dot"
                DVT6rect.Fill = Me.FindResource("fourcoldotbrush")
                DVT6back.Background = Me.FindResource("dotbrush")
            Case "Pref First Choice"
                DVT6rect.Fill = Me.FindResource("preftestfcbrush")
                DVT6back.Background = Me.FindResource("prefbrush")
            Case "Pref Order"
                DVT6rect.Fill = Me.FindResource("preftestorderbrush")
                DVT6back.Background = Me.FindResource("prefbrush")
            Case "Pref Prosocial"
                DVT6rect.Fill = Me.FindResource("preftestprosocialbrush")
                DVT6back.Background = Me.FindResource("prefbrush")
            Case "Adv Pref FC"
                DVT6rect.Fill = Me.FindResource("preftestadvfcbrush")
                DVT6back.Background = Me.FindResource("prefbrush")
            Case "Adv Pref Ord"
                DVT6rect.Fill = Me.FindResource("preftestadvordbrush")
                DVT6back.Background = Me.FindResource("prefbrush")
            Case "Two Choice DMTS"
                DVT6rect.Fill = Me.FindResource("DMTSbrush")
                DVT6back.Background = Me.FindResource("MTSbrush")
            Case "Two Choice SMTS"
                DVT6rect.Fill = Me.FindResource("SMTSbrush")
                DVT6back.Background = Me.FindResource("MTSbrush")
            ' TicTacToe cases for the last slot, same brush pairs as the other slots.
            Case "TicTacToe 1"
                DVT6rect.Fill = Me.FindResource("TTT1brush")
                DVT6back.Background = Me.FindResource("TTTbrush")
            Case "TicTacToe 2"
                DVT6rect.Fill = Me.FindResource("TTT2brush")
                DVT6back.Background = Me.FindResource("TTTbrush")
            Case "TicTacToe 3"
                DVT6rect.Fill = Me.FindResource("TTT3brush")
                DVT6back.Background = Me.FindResource("TTTbrush")
            Case "Classic Mem"
                DVT6rect.Fill = Me.FindResource("Mem1brush")
                DVT6back.Background = Me.FindResource("MEMbrush")
            ' Dot Probe is the last listed task. With no Case Else, an unmatched name in slot 6
            ' keeps the brushes it already had, which ends the method's work for all six slots.
            Case "Dot Probe"
                DVT6rect.Fill = Me.FindResource("DP1brush")
                DVT6back.Background = Me.FindResource("DPbrush")
        End Select

    End Sub
#End Region
End Class
