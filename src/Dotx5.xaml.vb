''' <summary>
''' Mirrors the three-colour-dot settings into its controls on load, then every 10 ms copies the
''' control values back into My.Settings, so edits are stored continuously while the page is shown.
''' Unloading stops the timer and hides the grid.
''' </summary>
Class Dotx5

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

        NUD_Trial_ThreeColDot.Value = My.Settings.Set_ThreeColDot_TrialNum
        NUD_ITI_ThreeColDot.Value = My.Settings.Set_ThreeColDot_ITI
        Slider_ThreeColDot.Value = My.Settings.Set_ThreeColDot_Size
        NUD_Timeout_ThreeColDot.Value = Val(My.Settings.Set_ThreeColDot_Timeout)
    End Sub

    Private Sub timer1_tick(sender As Object, e As EventArgs) Handles timer1.Elapsed
        Dispatcher.BeginInvoke(New Action(AddressOf maintimer))
    End Sub

    Private Sub maintimer()
        tick += 1
        ' Tick is reset to 1 on each load, so only the first tick after loading reveals the grid.
        If tick = 2 Then
            SettingsGrid.Visibility = Visibility.Visible
        End If

        My.Settings.Set_ThreeColDot_Size = Slider_ThreeColDot.Value
        My.Settings.Set_ThreeColDot_TrialNum = NUD_Trial_ThreeColDot.Value
        My.Settings.Set_ThreeColDot_ITI = NUD_ITI_ThreeColDot.Value
        My.Settings.Set_ThreeColDot_Timeout = NUD_Timeout_ThreeColDot.Value

    End Sub

End Class
