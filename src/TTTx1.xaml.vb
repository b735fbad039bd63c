' Fills two numeric up-down controls from saved settings when the page loads. A 10 ms repeating
' timer then copies their values back into settings on each tick. Settings are saved when the page
' unloads, and the grid stays hidden until the first tick.
Imports System.Timers
Imports System.Windows
Partial Public Class TTTx1

    Friend WithEvents timer1 As New Timers.Timer()
    Dim tick As Integer

    Private Sub window_unloading() Handles Me.Unloaded
        timer1.Stop()
        My.Settings.Save()
        ' Hiding on unload means the next load starts hidden again until its first tick.
        SettingsGrid.Visibility = Visibility.Hidden
    End Sub

    Private Sub window_loading() Handles Me.Loaded
        tick = 1
        timer1.Interval = 10
        timer1.Start()
        NUD_Trial_TTT1.Value = CDbl(My.Settings.TTT1_TrialNum)
        NUD_ITI_TTT1.Value = My.Settings.TTT1_ITI
    End Sub

    Private Sub timer1_tick(sender As Object, e As EventArgs) Handles timer1.Elapsed
        ' Elapsed is raised on a pool thread, so the tick's control work is queued to the UI
        ' thread instead.
        Dispatcher.BeginInvoke(New Action(AddressOf maintimer))
    End Sub

    Private Sub maintimer()
        tick += 1
        ' Loaded leaves tick at 1, so the grid appears on the first tick.
        If tick = 2 Then
            SettingsGrid.Visibility = Visibility.Visible
        End If
        My.Settings.TTT1_TrialNum = CStr(NUD_Trial_TTT1.Value)
        My.Settings.TTT1_ITI = CInt(NUD_ITI_TTT1.Value)
    End Sub
End Class
