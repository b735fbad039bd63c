' Works like the first settings page, but for the third task's trial count and ITI settings. A
' pool-thread timer queues each tick to the dispatcher, which copies the control values into
' settings. The page saves those settings and re-hides its grid on unload.
Imports System.Timers
Imports System.Windows
Partial Public Class TTTx3

    Friend WithEvents timer1 As New Timers.Timer()
    Dim tick As Integer

    Private Sub window_unloading() Handles Me.Unloaded
        timer1.Stop()
        My.Settings.Save()
        SettingsGrid.Visibility = Visibility.Hidden
    End Sub

    Private Sub window_loading() Handles Me.Loaded
        tick = 1
        timer1.Interval = 10
        timer1.Start()
        NUD_Trial_TTT3.Value = CDbl(My.Settings.TTT3_TrialNum)
        ' Both settings are stored as strings, so loading converts them with CDbl and each tick
        ' converts back with CStr.
        NUD_ITI_TTT3.Value = CDbl(My.Settings.TTT3_ITI)
    End Sub

    Private Sub timer1_tick(sender As Object, e As EventArgs) Handles timer1.Elapsed
        Dispatcher.BeginInvoke(New Action(AddressOf maintimer))
    End Sub

    Private Sub maintimer()
        tick += 1
        ' Shows the grid on the first tick after each load.
        If tick = 2 Then
            SettingsGrid.Visibility = Visibility.Visible
        End If
        My.Settings.TTT3_TrialNum = CStr(NUD_Trial_TTT3.Value)
        My.Settings.TTT3_ITI = CStr(NUD_ITI_TTT3.Value)
    End Sub

End Class
