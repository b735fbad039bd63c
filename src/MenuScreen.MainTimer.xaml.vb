' Keeps the menu page in step with stored settings and manages its participant, experimenter and
' queue lists, all kept in numbered My.Settings slots. Each call to maintimer reads the cursor
' toggle, the selected task button, the queue count and the subject list, then copies them into
' shared fields and labels. The add handlers write a new name into the next numbered slot, rebuild
' lst1 or list2 from the slots and save, so the next maintimer pass shows the new subject labels.
' Quitting clears the queue slots before saving and shutting down, and each play button marks the
' session open before navigating to a task menu page.
Imports System.Windows.Threading

Imports System.Data.OleDb


Partial Public Class MenuScreen
    Inherits System.Windows.Controls.Page


    ''' <summary>
    ''' Each call re-syncs settings, fields and labels from current state; values that match no case
    ''' are left as they were, so repeated calls mostly rewrite the same values.
    ''' </summary>
    Private Sub maintimer()
        ' tick counts calls to this method, rising by one each time, and nothing here resets it.
        tick = tick + 1
        ' IsChecked is nullable; in the indeterminate state Not Nothing is Nothing, which If
        ' treats as false, so the Else branch sets CursorViz to True and only an explicit
        ' unchecked state turns it off.
        If Not cursortoggle.IsChecked Then
            My.Settings.CursorViz = False
        Else
            My.Settings.CursorViz = True
        End If

        ' Maps the button key to a task name and that task's stored trial count, each read from
        ' its own setting; some keys differ from the stored name, e.g. "Two Num Dot" yields "Two
        ' Number Dot". A selectedbutton matching no case leaves frame visibility and both fields
        ' unchanged.
        Select Case selectedbutton
            Case "One Dot"
                SettingsNavFrame.Visibility = Windows.Visibility.Visible
                currentlyselectedtask = "One Dot"
                currentlyselectedtrialnum = My.Settings.Set_OneDot_TrialNum
            Case "Two Dot"
                SettingsNavFrame.Visibility = Windows.Visibility.Visible
                currentlyselectedtask = "Two Dot"
                currentlyselectedtrialnum = My.Settings.Set_TwoDot_TrialNum
            Case "Two Num Dot"
                SettingsNavFrame.Visibility = Windows.Visibility.Visible
                currentlyselectedtask = "Two Number Dot"
                currentlyselectedtrialnum = My.Settings.Set_TwoNumDot_TrialNum
            Case "Two Col Dot"
                SettingsNavFrame.Visibility = Windows.Visibility.Visible
                currentlyselectedtask = "Two Color Dot"
                currentlyselectedtrialnum = My.Settings.Set_TwoColDot_TrialNum
            Case "Three Col Dot"
                SettingsNavFrame.Visibility = Windows.Visibility.Visible
                currentlyselectedtask = "Three Color Dot"
                currentlyselectedtrialnum = My.Settings.Set_ThreeColDot_TrialNum
            Case "Three Num Dot"
                SettingsNavFrame.Visibility = Windows.Visibility.Visible
                currentlyselectedtask = "Three Number Dot"
                currentlyselectedtrialnum = My.Settings.Set_ThreeNumDot_TrialNum
            Case "Four Col Dot"
                SettingsNavFrame.Visibility = Windows.Visibility.Visible
                currentlyselectedtask = "Four Color Dot"
                currentlyselectedtrialnum = My.Settings.Set_FourColDot_TrialNum

            Case "Pref First Choice"
                SettingsNavFrame.Visibility = Windows.Visibility.Visible
                currentlyselectedtask = "Pref First Choice"
                currentlyselectedtrialnum = My.Settings.pt1_trialnum
            Case "Pref Order"
                SettingsNavFrame.Visibility = Windows.Visibility.Visible
                currentlyselectedtask = "Pref Order"
                currentlyselectedtrialnum = My.Settings.pt2_trialnum
            Case "Pref Prosocial"
                SettingsNavFrame.Visibility = Windows.Visibility.Visible
                currentlyselectedtask = "Pref Prosocial"
                currentlyselectedtrialnum = My.Settings.pt3_trialnum


            Case "Adv Pref FO"
                SettingsNavFrame.Visibility = Windows.Visibility.Visible
                currentlyselectedtask = "Adv Pref FC"
                currentlyselectedtrialnum = My.Settings.PrefTest4_TrialNum
            Case "Adv Pref Ord"
                SettingsNavFrame.Visibility = Windows.Visibility.Visible
                currentlyselectedtask = "Adv Pref Ord"
                currentlyselectedtrialnum = My.Settings.PrefTest5_TrialNum


            Case "Two Choice DMTS"
                SettingsNavFrame.Visibility = Windows.Visibility.Visible
                currentlyselectedtask = "Two Choice DMTS"
                currentlyselectedtrialnum = My.Settings.MTS1_TrialNum
            Case "Two Choice SMTS"
                SettingsNavFrame.Visibility = Windows.Visibility.Visible
                currentlyselectedtask = "Two Choice SMTS"
                currentlyselectedtrialnum = My.Settings.MTS2_TrialNum


            Case "TicTacToe 1"
                SettingsNavFrame.Visibility = Windows.Visibility.Visible
                currentlyselectedtask = "TicTacToe 1"
                currentlyselectedtrialnum = My.Settings.TTT1_TrialNum
            Case "TicTacToe 2"
                SettingsNavFrame.Visibility = Windows.Visibility.Visible
                currentlyselectedtask = "TicTacToe 2"
                currentlyselectedtrialnum = My.Settings.TTT2_TrialNum
            Case "TicTacToe 3"
                SettingsNavFrame.Visibility = Windows.Visibility.Visible
                currentlyselectedtask = "TicTacToe 3"
                currentlyselectedtrialnum = My.Settings.TTT3_TrialNum


            Case "Classic Mem"
                SettingsNavFrame.Visibility = Windows.Visibility.Visible
                currentlyselectedtask = "Classic Mem"
                currentlyselectedtrialnum = My.Settings.m1_TrialNum


            Case "Dot Probe"
                SettingsNavFrame.Visibility = Windows.Visibility.Visible
                currentlyselectedtask = "Dot Probe"
                currentlyselectedtrialnum = My.Settings.DotProbe_TrialNum

        End Select


        ' For a count N from 1 to 6, labels 1 to N take list7 and list8 at indexes 0 to N-1, so
        ' both must hold at least N entries; e.g. N = 2 fills lblquename1, lblquename2,
        ' lblquetrial1 and lblquetrial2. Only case 0 blanks the labels, so for N above 0 any label
        ' after N keeps its earlier content, and counts outside 0 to 6 change nothing.
        Select Case My.Settings.GQueCount
            Case 0
                lblquename1.Content = ""
                lblquename2.Content = ""
                lblquename3.Content = ""
                lblquename4.Content = ""
                lblquename5.Content = ""
                lblquename6.Content = ""
                lblquetrial1.Content = ""
                lblquetrial2.Content = ""
                lblquetrial3.Content = ""
                lblquetrial4.Content = ""
                lblquetrial5.Content = ""
                lblquetrial6.Content = ""
            Case 1
                lblquename1.Content = list7(0)
                lblquetrial1.Content = list8(0)
            Case 2
                lblquename1.Content = list7(0)
                lblquename2.Content = list7(1)
                lblquetrial1.Content = list8(0)
                lblquetrial2.Content = list8(1)
            Case 3
                lblquename1.Content = list7(0)
                lblquename2.Content = list7(1)
                lblquename3.Content = list7(2)
                lblquetrial1.Content = list8(0)
                lblquetrial2.Content = list8(1)
                lblquetrial3.Content = list8(2)
            Case 4
                lblquename1.Content = list7(0)
                lblquename2.Content = list7(1)
                lblquename3.Content = list7(2)
                lblquename4.Content = list7(3)
                lblquetrial1.Content = list8(0)
                lblquetrial2.Content = list8(1)
                lblquetrial3.Content = list8(2)
                lblquetrial4.Content = list8(3)
            Case 5
                lblquename1.Content = list7(0)
                lblquename2.Content = list7(1)
                lblquename3.Content = list7(2)
                lblquename4.Content = list7(3)
                lblquename5.Content = list7(4)
                lblquetrial1.Content = list8(0)
                lblquetrial2.Content = list8(1)
                lblquetrial3.Content = list8(2)
                lblquetrial4.Content = list8(3)
                lblquetrial5.Content = list8(4)
            Case 6
                lblquename1.Content = list7(0)
                lblquename2.Content = list7(1)
                lblquename3.Content = list7(2)
                lblquename4.Content = list7(3)
                lblquename5.Content = list7(4)
                lblquename6.Content = list7(5)
                lblquetrial1.Content = list8(0)
                lblquetrial2.Content = list8(1)
                lblquetrial3.Content = list8(2)
                lblquetrial4.Content = list8(3)
                lblquetrial5.Content = list8(4)
                lblquetrial6.Content = list8(5)
        End Select

        ' The remaining count is shown on every pass; once it is zero or below, the notification
        ' grid is hidden and all six arrays are zeroed, and this repeats on every pass while the
        ' count stays there.
        lblNotification.Content = DVLeftToSave
        If DVLeftToSave <= 0 Then
            NotificationGrid.Visibility = Windows.Visibility.Hidden
            Array.Clear(T1Data, 0, T1Data.Length)
            Array.Clear(T2Data, 0, T2Data.Length)
            Array.Clear(T3Data, 0, T3Data.Length)
            Array.Clear(T4Data, 0, T4Data.Length)
            Array.Clear(T5Data, 0, T5Data.Length)
            Array.Clear(T6Data, 0, T6Data.Length)

        End If

        ' Copies up to the first twenty subjects into their labels, each line guarded by Count so
        ' a shorter list leaves the later labels untouched; items past index 19 are never shown.
        If lst1.Count > 0 Then ES1Sub_lbl.Content = lst1.Item(0)
        If lst1.Count > 1 Then ES2Sub_lbl.Content = lst1.Item(1)
        If lst1.Count > 2 Then ES3Sub_lbl.Content = lst1.Item(2)
        If lst1.Count > 3 Then ES4Sub_lbl.Content = lst1.Item(3)
        If lst1.Count > 4 Then ES5Sub_lbl.Content = lst1.Item(4)
        If lst1.Count > 5 Then ES6Sub_lbl.Content = lst1.Item(5)
        If lst1.Count > 6 Then ES7Sub_lbl.Content = lst1.Item(6)
        If lst1.Count > 7 Then ES8Sub_lbl.Content = lst1.Item(7)
        If lst1.Count > 8 Then ES9Sub_lbl.Content = lst1.Item(8)
        If lst1.Count > 9 Then ES10Sub_lbl.Content = lst1.Item(9)
        If lst1.Count > 10 Then ES11Sub_lbl.Content = lst1.Item(10)
        If lst1.Count > 11 Then ES12Sub_lbl.Content = lst1.Item(11)
        If lst1.Count > 12 Then ES13Sub_lbl.Content = lst1.Item(12)
        If lst1.Count > 13 Then ES14Sub_lbl.Content = lst1.Item(13)
        If lst1.Count > 14 Then ES15Sub_lbl.Content = lst1.Item(14)
        If lst1.Count > 15 Then ES16Sub_lbl.Content = lst1.Item(15)
        If lst1.Count > 16 Then ES17Sub_lbl.Content = lst1.Item(16)
        If lst1.Count > 17 Then ES18Sub_lbl.Content = lst1.Item(17)
        If lst1.Count > 18 Then ES19Sub_lbl.Content = lst1.Item(18)
        If lst1.Count > 19 Then ES20Sub_lbl.Content = lst1.Item(19)
    End Sub


    ''' <summary>
    ''' Keeps selectedparticipant in step with the combo box; when the selection is cleared
    ''' SelectedItem is Nothing and so is the field.
    ''' </summary>
    Private Sub selectchanged() Handles cbsubj.SelectionChanged
        selectedparticipant = cbsubj.SelectedItem
    End Sub

#Region "New Session"

    ''' <summary>
    ''' The queue is reset before Save so the cleared queue is what gets stored, and Save runs
    ''' before Shutdown so those values are written out explicitly.
    ''' </summary>
    Private Sub ButQuit_Click(sender As Object, e As RoutedEventArgs)
        Resettobeginning()
        My.Settings.Save()
        Application.Current.Shutdown()
    End Sub

#End Region

    ''' <summary>
    ''' Zeroes the queue count and blanks all six queue name and trial-number slots; subject and
    ''' experimenter slots are not touched.
    ''' </summary>
    Private Sub Resettobeginning()
        My.Settings.GQueCount = 0
        My.Settings.QueName1 = ""
        My.Settings.QueName2 = ""
        My.Settings.QueName3 = ""
        My.Settings.QueName4 = ""
        My.Settings.QueName5 = ""
        My.Settings.QueName6 = ""
        My.Settings.QueTrialNum1 = 0
        My.Settings.QueTrialNum2 = 0
        My.Settings.QueTrialNum3 = 0
        My.Settings.QueTrialNum4 = 0
        My.Settings.QueTrialNum5 = 0
        My.Settings.QueTrialNum6 = 0
    End Sub

    ''' <summary>
    ''' Each play handler sets SessionMode to "Open" before calling Navigate, so the value is
    ''' already set when navigation begins; the handlers below repeat this with a different target
    ''' page.
    ''' </summary>
    Private Sub pauseplay_Click(sender As Object, e As RoutedEventArgs) Handles pauseplay.Click
        SessionMode = "Open"
        NavigationService.Navigate(New Uri("DotMenu.xaml", UriKind.Relative))
    End Sub

    Private Sub pauseplay1_Click(sender As Object, e As RoutedEventArgs) Handles pauseplay1.Click
        SessionMode = "Open"
        NavigationService.Navigate(New Uri("PrefTestMenu.xaml", UriKind.Relative))
    End Sub

    Private Sub MTSpauseplay_Click(sender As Object, e As RoutedEventArgs) Handles MTSpauseplay.Click
        SessionMode = "Open"
        NavigationService.Navigate(New Uri("MTSMenu.xaml", UriKind.Relative))
    End Sub

    Private Sub MemoryPlay_Click(sender As Object, e As RoutedEventArgs) Handles MemoryPlay.Click
        SessionMode = "Open"
        NavigationService.Navigate(New Uri("MemMenu.xaml", UriKind.Relative))
    End Sub

    Private Sub TTTpauseplay_Click(sender As Object, e As RoutedEventArgs) Handles TTTpauseplay.Click
        SessionMode = "Open"
        NavigationService.Navigate(New Uri("TTTMenu.xaml", UriKind.Relative))
    End Sub

    Private Sub SSpauseplay_Click(sender As Object, e As RoutedEventArgs) Handles SSpauseplay.Click
        SessionMode = "Open"
        NavigationService.Navigate(New Uri("ViewMore.xaml", UriKind.Relative))
    End Sub

    Private Sub dppauseplay_Click(sender As Object, e As RoutedEventArgs) Handles dppauseplay.Click
        SessionMode = "Open"
        NavigationService.Navigate(New Uri("DotProbe.xaml", UriKind.Relative))
    End Sub

    ''' <summary>
    ''' Puts the typed subject into the next free numbered slot; only an empty string is rejected,
    ''' so text made of spaces is accepted as a name.
    ''' </summary>
    Private Sub ButAddSub_Click(sender As Object, e As RoutedEventArgs)
        'reset textbox if add button is clicked and some new text has been entered
        If TBoxAddSub.Text <> "" Then
            ' The count is raised first and the new value picks the slot, e.g. G1Count 3 becomes 4
            ' and the text goes into Subject4.
            My.Settings.G1Count = My.Settings.G1Count + 1

            Select Case My.Settings.G1Count
                Case 1
                    My.Settings.Subject1 = TBoxAddSub.Text
                Case 2
                    My.Settings.Subject2 = TBoxAddSub.Text
                Case 3
                    My.Settings.Subject3 = TBoxAddSub.Text
                Case 4
                    My.Settings.Subject4 = TBoxAddSub.Text
                Case 5
                    My.Settings.Subject5 = TBoxAddSub.Text
                Case 6
                    My.Settings.Subject6 = TBoxAddSub.Text
                Case 7
                    My.Settings.Subject7 = TBoxAddSub.Text
                Case 8
                    My.Settings.Subject8 = TBoxAddSub.Text
                Case 9
                    My.Settings.Subject9 = TBoxAddSub.Text
                Case 10
                    My.Settings.Subject10 = TBoxAddSub.Text
                Case 11
                    My.Settings.Subject11 = TBoxAddSub.Text
                Case 12
                    My.Settings.Subject12 = TBoxAddSub.Text
                Case 13
                    My.Settings.Subject13 = TBoxAddSub.Text
                Case 14
                    My.Settings.Subject14 = TBoxAddSub.Text
                Case 15
                    My.Settings.Subject15 = TBoxAddSub.Text
                Case 16
                    My.Settings.Subject16 = TBoxAddSub.Text
                Case 17
                    My.Settings.Subject17 = TBoxAddSub.Text
                Case 18
                    My.Settings.Subject18 = TBoxAddSub.Text
                Case 19
                    My.Settings.Subject19 = TBoxAddSub.Text
                Case 20
                    My.Settings.Subject20 = TBoxAddSub.Text
                ' The count went past 20 above, so it is taken back before it is saved.
                Case Is >= 21
                    My.Settings.G1Count = My.Settings.G1Count - 1
                    MsgBox("Maximum number of subjects has been reached")
            End Select
            ' Runs on both the add path and the limit path, so the textbox is emptied even when
            ' the name was refused; the rebuilt lst1 is what maintimer later copies into the
            ' subject labels.
            redrawlist()

            ' Saving comes after the rollback in the limit case, so a refused twenty-first name
            ' never stores a count of 21.
            My.Settings.Save()
            TBoxAddSub.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds lst1 from Subject1 through the slot numbered G1Count, in slot order; with a count
    ''' of 0 the loop body never runs and lst1 stays empty.
    ''' </summary>
    Private Sub redrawlist()
        'reset textbox so user can easily add a new subject
        TBoxAddSub.Text = ""

        'reset list
        lst1.Clear()
        ' Loop indexes above 20 match no case and add nothing, so lst1 never holds more than
        ' twenty items.
        For i As Integer = 1 To My.Settings.G1Count
            Select Case i
                Case 1
                    lst1.Add(My.Settings.Subject1)
                Case 2
                    lst1.Add(My.Settings.Subject2)
                Case 3
                    lst1.Add(My.Settings.Subject3)
                Case 4
                    lst1.Add(My.Settings.Subject4)
                Case 5
                    lst1.Add(My.Settings.Subject5)
                Case 6
                    lst1.Add(My.Settings.Subject6)
                Case 7
                    lst1.Add(My.Settings.Subject7)
                Case 8
                    lst1.Add(My.Settings.Subject8)
                Case 9
                    lst1.Add(My.Settings.Subject9)
                Case 10
                    lst1.Add(My.Settings.Subject10)
                Case 11
                    lst1.Add(My.Settings.Subject11)
                Case 12
                    lst1.Add(My.Settings.Subject12)
                Case 13
                    lst1.Add(My.Settings.Subject13)
                Case 14
                    lst1.Add(My.Settings.Subject14)
                Case 15
                    lst1.Add(My.Settings.Subject15)
                Case 16
                    lst1.Add(My.Settings.Subject16)
                Case 17
                    lst1.Add(My.Settings.Subject17)
                Case 18
                    lst1.Add(My.Settings.Subject18)
                Case 19
                    lst1.Add(My.Settings.Subject19)
                Case 20
                    lst1.Add(My.Settings.Subject20)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Works like the subject add with a limit of three: G2Count 3 becomes 4, hits Case Is &gt;= 4,
    ''' drops back to 3 and shows the message without storing the text.
    ''' </summary>
    Private Sub ButAddExp_Click(sender As Object, e As RoutedEventArgs)
        If TBoxAddExp.Text <> "" Then
            My.Settings.G2Count = My.Settings.G2Count + 1
            Select Case My.Settings.G2Count
                Case 1
                    My.Settings.Experimenter1 = TBoxAddExp.Text
                Case 2
                    My.Settings.Experimenter2 = TBoxAddExp.Text
                Case 3
                    My.Settings.Experimenter3 = TBoxAddExp.Text
                Case Is >= 4
                    My.Settings.G2Count = My.Settings.G2Count - 1
                    MsgBox("Maximum number of experimenters (3) has been reached")
            End Select

            ' Runs on both paths, so the textbox is cleared and list2 rebuilt before the settings
            ' are saved.
            redrawlist2()
            My.Settings.Save()
            TBoxAddExp.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds list2 from Experimenter1 through the slot numbered G2Count; indexes above 3 match
    ''' no case and add nothing.
    ''' </summary>
    Private Sub redrawlist2()
        'reset textbox for easier entry of new experimenter
        TBoxAddExp.Text = ""

        'rebuild list2
        list2.Clear()
        For i As Integer = 1 To My.Settings.G2Count
            Select Case i
                Case 1
                    list2.Add(My.Settings.Experimenter1)
                Case 2
                    list2.Add(My.Settings.Experimenter2)
                Case 3
                    list2.Add(My.Settings.Experimenter3)
            End Select
        Next
    End Sub


    ''' <summary>
    ''' Blanks all twenty subject slots, zeroes G1Count and clears lst1, then saves, so the next add
    ''' lands in Subject1 again. The subject labels are not blanked here, and maintimer writes only
    ''' labels that have a matching item, so they keep their last text until new subjects replace
    ''' them.
    ''' </summary>
    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        My.Settings.Subject1 = ""
        My.Settings.Subject2 = ""
        My.Settings.Subject3 = ""
        My.Settings.Subject4 = ""
        My.Settings.Subject5 = ""
        My.Settings.Subject6 = ""
        My.Settings.Subject7 = ""
        My.Settings.Subject8 = ""
        My.Settings.Subject9 = ""
        My.Settings.Subject10 = ""
        My.Settings.Subject11 = ""
        My.Settings.Subject12 = ""
        My.Settings.Subject13 = ""
        My.Settings.Subject14 = ""
        My.Settings.Subject15 = ""
        My.Settings.Subject16 = ""
        My.Settings.Subject17 = ""
        My.Settings.Subject18 = ""
        My.Settings.Subject19 = ""
        My.Settings.Subject20 = ""
        My.Settings.G1Count = 0
        lst1.Clear()
        My.Settings.Save()
    End Sub
End Class
