''' <summary>
''' Settings page for Preference First Choice, after Set2PrefProsocial. Each choice goes straight
''' into the pt1_ settings that PrefTest1 and the queue read; the layout letter goes into
''' prefFC_stateindex.
''' </summary>
Public Class set1test
    Inherits Page

    ''' <summary>
    ''' Layout letters A to O, in order, written as pairs shown (1-4) and the dividers 1|2, 2|3, 3|4
    ''' (1 = ticked), with the number of A/B pairings each letter gives, as PrefTest1's maintimer
    ''' counts them.
    ''' </summary>
    Private ReadOnly layouts() As String = {"1000", "2000", "2100", "3000", "3100", "3010", "3110", "4000", "4100", "4010", "4001", "4110", "4101", "4011", "4111"}
    Private ReadOnly products() As Integer = {1, 4, 2, 9, 5, 5, 3, 16, 10, 8, 10, 6, 6, 6, 4}

    ''' <summary>
    ''' Restores every saved choice. The letter is read first, since the lists' handlers rewrite
    ''' it; the radio button goes before the dividers, as a divider past the pairs is cleared.
    ''' </summary>
    Private Sub window_loading() Handles Me.Loaded
        Dim layout As String = layouts(Asc(My.Settings.prefFC_stateindex) - Asc("A"))
        lblpt1folderpath.Content = My.Settings.pt1_foldername
        If cb_pt1_A1.Items.Count = 0 Then fillpictures()

        cb_pt1_A1.SelectedItem = My.Settings.pt1_A1
        cb_pt1_A2.SelectedItem = My.Settings.pt1_A2
        cb_pt1_A3.SelectedItem = My.Settings.pt1_A3
        cb_pt1_A4.SelectedItem = My.Settings.pt1_A4
        cb_pt1_B1.SelectedItem = My.Settings.pt1_B1
        cb_pt1_B2.SelectedItem = My.Settings.pt1_B2
        cb_pt1_B3.SelectedItem = My.Settings.pt1_B3
        cb_pt1_B4.SelectedItem = My.Settings.pt1_B4

        cb_PT1_Arr.SelectedIndex = My.Settings.pt1_arrangement
        cb_PT1_Back.SelectedIndex = My.Settings.pt1_Backcolor
        cb_pt1_ITI.SelectedIndex = My.Settings.pt1_ITI
        cb_pt1_MTL.SelectedIndex = My.Settings.pt1_MTL
        cb_pt1_loop.SelectedIndex = My.Settings.pt1_loopcount

        RB_PT1_1.IsChecked = layout(0) = "1"
        RB_PT1_2.IsChecked = layout(0) = "2"
        RB_PT1_3.IsChecked = layout(0) = "3"
        RB_PT1_4.IsChecked = layout(0) = "4"
        CB12_Divider.IsChecked = layout(1) = "1"
        CB23_Divider.IsChecked = layout(2) = "1"
        CB34_Divider.IsChecked = layout(3) = "1"
        redolayout()
    End Sub

    ''' <summary>
    ''' Turns the radio buttons and dividers into the layout letter, its pairing count and the trial
    ''' count: every pairing once per time through the list. The queue reads pt1_trialnum as a number.
    ''' </summary>
    Private Sub redolayout() Handles RB_PT1_1.Checked, RB_PT1_2.Checked, RB_PT1_3.Checked, RB_PT1_4.Checked, CB12_Divider.Checked, CB12_Divider.Unchecked, CB23_Divider.Checked, CB23_Divider.Unchecked, CB34_Divider.Checked, CB34_Divider.Unchecked
        Dim pairs As Integer = 1
        If RB_PT1_2.IsChecked Then pairs = 2
        If RB_PT1_3.IsChecked Then pairs = 3
        If RB_PT1_4.IsChecked Then pairs = 4

        CB12_Divider.IsEnabled = pairs > 1
        CB23_Divider.IsEnabled = pairs > 2
        CB34_Divider.IsEnabled = pairs > 3
        If pairs < 2 Then CB12_Divider.IsChecked = False
        If pairs < 3 Then CB23_Divider.IsChecked = False
        If pairs < 4 Then CB34_Divider.IsChecked = False

        Dim i As Integer = Array.IndexOf(layouts, pairs & If(CB12_Divider.IsChecked, "1", "0") & If(CB23_Divider.IsChecked, "1", "0") & If(CB34_Divider.IsChecked, "1", "0"))
        My.Settings.prefFC_stateindex = Chr(Asc("A") + i)
        My.Settings.pt1_ABProduct = products(i)
        My.Settings.pt1_trialnum = products(i) * (My.Settings.pt1_loopcount + 1)
        lblpt1ABProduct.Content = My.Settings.pt1_ABProduct
        lbltrialnumber.Content = My.Settings.pt1_trialnum
    End Sub

    ''' <summary>
    ''' Lists the folder's pictures by file name in all eight lists. An unreadable folder leaves
    ''' them empty.
    ''' </summary>
    Private Sub fillpictures()
        Dim lists() As ComboBox = {cb_pt1_A1, cb_pt1_A2, cb_pt1_A3, cb_pt1_A4, cb_pt1_B1, cb_pt1_B2, cb_pt1_B3, cb_pt1_B4}
        For Each list As ComboBox In lists
            list.Items.Clear()
        Next
        Try
            For Each sFile As String In IO.Directory.GetFiles(My.Settings.pt1_foldername)
                If IsPictureFile(sFile) Then
                    For Each list As ComboBox In lists
                        list.Items.Add(IO.Path.GetFileName(sFile))
                    Next
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub but_PT1_browse_Click() Handles but_PT1_browse.Click
        Dim MainDir As New System.Windows.Forms.FolderBrowserDialog
        If MainDir.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        My.Settings.pt1_foldername = MainDir.SelectedPath
        lblpt1folderpath.Content = My.Settings.pt1_foldername
        My.Settings.Save()
        fillpictures()
    End Sub

    ''' <summary>
    ''' Each picture list saves under its own name without the cb_ prefix, cb_pt1_A1 into pt1_A1.
    ''' </summary>
    Private Sub picture_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_pt1_A1.SelectionChanged, cb_pt1_A2.SelectionChanged, cb_pt1_A3.SelectionChanged, cb_pt1_A4.SelectionChanged, cb_pt1_B1.SelectionChanged, cb_pt1_B2.SelectionChanged, cb_pt1_B3.SelectionChanged, cb_pt1_B4.SelectionChanged
        My.Settings(sender.Name.Substring(3)) = sender.SelectedItem
    End Sub

    Private Sub cb_PT1_Arr_SelectionChanged() Handles cb_PT1_Arr.SelectionChanged
        My.Settings.pt1_arrangement = cb_PT1_Arr.SelectedIndex
    End Sub

    Private Sub cb_PT1_Back_SelectionChanged() Handles cb_PT1_Back.SelectionChanged
        My.Settings.pt1_Backcolor = cb_PT1_Back.SelectedIndex
    End Sub

    Private Sub cb_pt1_ITI_SelectionChanged() Handles cb_pt1_ITI.SelectionChanged
        My.Settings.pt1_ITI = cb_pt1_ITI.SelectedIndex
    End Sub

    Private Sub cb_pt1_MTL_SelectionChanged() Handles cb_pt1_MTL.SelectionChanged
        My.Settings.pt1_MTL = cb_pt1_MTL.SelectedIndex
    End Sub

    Private Sub cb_pt1_loop_SelectionChanged() Handles cb_pt1_loop.SelectionChanged
        My.Settings.pt1_loopcount = cb_pt1_loop.SelectedIndex
        redolayout()
    End Sub

End Class
