Imports System.Windows.Controls
Imports System.Windows.Shapes
Imports Phidget22
Imports System.Windows.Threading

Partial Public Class PrefTest3
    Inherits System.Windows.Controls.Page

#Region "properties"

#End Region

    Private Sub HomeKey_Click(sender As Object, e As RoutedEventArgs) Handles HomeKey.Click
        gohome()
    End Sub

    ''' <summary>
    ''' Leaves for the menu; Unloaded stops the timers.
    ''' </summary>
    Private Sub gohome()
        JustFinished = True
        NavigationService.Navigate(New Uri("MenuScreen.xaml", UriKind.Relative))
    End Sub

    Private Sub subject_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles subject.SelectionChanged
        ' A new subject starts again from the first pairing slot.
        trial = 1
    End Sub

    ''' <summary>
    ''' Odd counts pause (the blackout covers the subject screen), even counts resume. A resume
    ''' shows the trial again unless the ITI is still running, which then shows the next one.
    ''' </summary>
    Private Sub pauseplay_Click(sender As Object, e As RoutedEventArgs) Handles pauseplay.Click
        blackout = blackout + 1
        If blackout Mod 2 <> 0 Then
            Rectangle1.Visibility = Visibility.Visible
            goback.Visibility = Visibility.Visible
            go.Margin = New Thickness(10, 0, 0, 0)
            go.OpacityMask = playbrush
            pausebrush2.Visibility = Visibility.Hidden
            pausebrush3.Visibility = Visibility.Hidden
            pausebrush4.Visibility = Visibility.Hidden
            pausebrush5.Visibility = Visibility.Hidden
            ResponseWatch.Stop()
            ResponseWatch2.Stop()
            DataBox.Text = DataBox.Text + "      pause"
            Pausewatch.Restart()
        Else
            Rectangle1.Visibility = Visibility.Hidden
            goback.Visibility = Visibility.Hidden
            go.OpacityMask = FindResource("pausebrush1")
            go.Margin = New Thickness(0, 0, 0, 0)
            pausebrush2.Visibility = Visibility.Visible
            pausebrush3.Visibility = Visibility.Visible
            pausebrush4.Visibility = Visibility.Visible
            pausebrush5.Visibility = Visibility.Visible
            DataBox.Text = DataBox.Text + " , " + CStr(Pausewatch.ElapsedMilliseconds) + vbCrLf
            If Not feedingtimer.Enabled Then setdot()
        End If
    End Sub

    ''' <summary>
    ''' Picks a new picture folder, saves it and fills the eight lists from it again.
    ''' </summary>
    Private Sub but_PT3_browse_Click(sender As Object, e As RoutedEventArgs) Handles but_PT3_browse.Click
        Dim MainDir As New System.Windows.Forms.FolderBrowserDialog
        If MainDir.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        For Each cb As ComboBox In {cb_pt3_A1, cb_pt3_A2, cb_pt3_A3, cb_pt3_A4, cb_pt3_B1, cb_pt3_B2, cb_pt3_B3, cb_pt3_B4}
            cb.Items.Clear()
        Next
        My.Settings.pt3_foldername = MainDir.SelectedPath
        My.Settings.Save()
        setupimages()
    End Sub

    ''' <summary>
    ''' Shows the chosen picture (or the slot's plain brush) in the slot's preview and keeps the
    ''' choice in its pt3_ setting, as the settings page does.
    ''' </summary>
    Private Sub cb_pt3_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_pt3_A1.SelectionChanged, cb_pt3_A2.SelectionChanged, cb_pt3_A3.SelectionChanged, cb_pt3_A4.SelectionChanged, cb_pt3_B1.SelectionChanged, cb_pt3_B2.SelectionChanged, cb_pt3_B3.SelectionChanged, cb_pt3_B4.SelectionChanged
        Dim slot As String = sender.Name.Substring(7) ' "cb_pt3_A1" gives "A1"
        CType(FindName("rect_pt3_" & slot), Rectangle).Fill = pt3brush(sender, "PixelBrush" & slot)
        My.Settings("pt3_" & slot) = sender.SelectedItem
    End Sub

    Private Sub cb_PT3_Arr_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_PT3_Arr.SelectionChanged
        My.Settings.pt3_arrangement = cb_PT3_Arr.SelectedIndex
    End Sub

    Private Sub cb_PT3_Back_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_PT3_Back.SelectionChanged
        My.Settings.pt3_BackCOlor = cb_PT3_Back.SelectedIndex
    End Sub

    ''' <summary>
    ''' Writes the DataBox, exactly as shown, to a text file the operator names.
    ''' </summary>
    Private Sub Save_Click(sender As Object, e As RoutedEventArgs)
        Dim sfd As New Microsoft.Win32.SaveFileDialog()
        sfd.Filter = "txt files (*.txt)|*.txt"
        sfd.FilterIndex = 2
        sfd.RestoreDirectory = True
        sfd.FileName = "PrefProsocial_" & lbldbtimestring.Content
        Dim saved As Boolean? = sfd.ShowDialog()
        If saved.GetValueOrDefault() AndAlso sfd.FileName <> "" Then
            IO.File.WriteAllText(sfd.FileName, DataBox.Text)
        End If
    End Sub

    ''' <summary>
    ''' Returns the page to its pre-start state: paused (blackout 3, odd), log cleared, trial 1.
    ''' </summary>
    Private Sub Clear_Click(sender As Object, e As RoutedEventArgs)
        blackout = 2
        pauseplay_Click(sender, e)
        ResponseWatch.Reset()
        DataBox.Text = ""
        trial = 1
    End Sub

    ''' <summary>
    ''' Ends the shown trial as if chosen (while running, not in the ITI): logs a force line
    ''' instead of a data row.
    ''' </summary>
    Private Sub Force_Click(sender As Object, e As RoutedEventArgs)
        If blackout Mod 2 = 0 AndAlso Not feedingtimer.Enabled Then
            forcecorrectflag = True
            Dot.Visibility = Visibility.Hidden
            Dot2.Visibility = Visibility.Hidden
            DataBox.Text += "      force correct, " & lbltrialnum.Content & " , " & lblFirstRT.Content & vbCrLf
            TrialFinish()
        End If
    End Sub

End Class
