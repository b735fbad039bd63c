Imports System.Timers
Imports System.Windows
Partial Public Class TTTx2

    Friend WithEvents timer1 As New Timers.Timer()
    ''' <summary>
    ''' Counts timer callbacks on the UI thread; window_loading resets it to 1, so only the first
    ''' callback after each load sees 2.
    ''' </summary>
    Dim tick As Integer

    Private Sub window_unloading() Handles Me.Unloaded
        timer1.Stop()
        ' Saves the values maintimer last copied from the controls.
        My.Settings.Save()
        SettingsGrid.Visibility = Visibility.Hidden
    End Sub

    Private Sub window_loading() Handles Me.Loaded
        tick = 1
        timer1.Interval = 10
        timer1.Start()
        ' The trial number is stored as a string, so it is converted to Double for the control.
        NUD_Trial_TTT2.Value = CDbl(My.Settings.TTT2_TrialNum)
        NUD_ITI_TTT2.Value = My.Settings.TTT2_ITI
    End Sub

    Private Sub timer1_tick(sender As Object, e As EventArgs) Handles timer1.Elapsed
        ' Elapsed runs on a pool thread; controls are only touched through the Dispatcher.
        Dispatcher.BeginInvoke(New Action(AddressOf maintimer))
    End Sub

    Private Sub maintimer()
        tick += 1
        ' The grid shows only on the first callback after load, once the saved values are already
        ' in the controls.
        If tick = 2 Then
            SettingsGrid.Visibility = Visibility.Visible
        End If
        ' Copies both controls to settings every 10 ms.
        My.Settings.TTT2_TrialNum = CStr(NUD_Trial_TTT2.Value)
        My.Settings.TTT2_ITI = CInt(NUD_ITI_TTT2.Value)
    End Sub
End Class
