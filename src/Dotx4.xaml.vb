''' <summary>
''' Edits the TwoColDot settings, with four values and no FCR. On load it fills the trial count,
''' ITI, size and timeout controls and starts a 10 ms timer whose ticks reach maintimer through the
''' Dispatcher. The first maintimer call moves tick from 1 to 2 and shows SettingsGrid; each call
''' saves the four control values to My.Settings. Unload stops the timer and hides the grid.
''' </summary>
Class Dotx4

    Dim WithEvents timer1 As New Timers.Timer
    Dim tick As Integer

    Private Sub window_unloading() Handles Me.Unloaded
        timer1.Stop()

        SettingsGrid.Visibility = Visibility.Hidden

    End Sub
    Private Sub window_loading() Handles Me.Loaded
        tick = 1
        timer1.Interval = 10
        timer1.Start()

        NUD_Trial_TwoColDot.Value = My.Settings.Set_TwoColDot_TrialNum
        NUD_ITI_TwoColDot.Value = My.Settings.Set_TwoColDot_ITI
        Slider_TwoColDot.Value = My.Settings.Set_TwoColDot_Size
        NUD_Timeout_TwoColDot.Value = Val(My.Settings.Set_TwoColDot_Timeout)
    End Sub

    Private Sub timer1_tick(sender As Object, e As EventArgs) Handles timer1.Elapsed
        Dispatcher.BeginInvoke(New Action(AddressOf maintimer))
    End Sub

    Private Sub maintimer()
        tick += 1
        If tick = 2 Then
            SettingsGrid.Visibility = Visibility.Visible
        End If

        My.Settings.Set_TwoColDot_Size = Slider_TwoColDot.Value
        My.Settings.Set_TwoColDot_TrialNum = NUD_Trial_TwoColDot.Value
        My.Settings.Set_TwoColDot_ITI = NUD_ITI_TwoColDot.Value
        My.Settings.Set_TwoColDot_Timeout = NUD_Timeout_TwoColDot.Value

    End Sub

End Class
