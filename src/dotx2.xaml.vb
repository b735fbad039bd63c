' Works like the one-dot page for the two-dot settings, without a colour choice. Loading fills the
' controls from My.Settings and starts a 10 ms timer. Its ticks run on the UI thread, show the
' grid once and copy the controls back into the settings.
Imports System.Windows
Imports System.Windows.Controls
Imports MahApps.Metro.Controls
Imports MahApps.Metro.Controls.Dialogs


Partial Public Class Dotx2
    Inherits Page
    Friend WithEvents timer1 As New System.Timers.Timer
    Dim tick As Integer

    Private Sub window_unloading() Handles MyBase.Unloaded
        timer1.Stop()
        SettingsGrid.Visibility = Visibility.Hidden
    End Sub

    Private Sub window_loading() Handles MyBase.Loaded
        ' Reset on each load so that the grid, hidden on unload, appears again on the first tick
        ' after the page returns.
        tick = 1
        timer1.Interval = 10
        timer1.Start()
        NUD_Trial_TwoDot.Value = My.Settings.Set_TwoDot_TrialNum
        NUD_ITI_TwoDot.Value = My.Settings.Set_TwoDot_ITI
        Slider_TwoDot.Value = My.Settings.Set_TwoDot_Size
    End Sub

    Private Sub timer1_tick(sender As Object, e As EventArgs) Handles timer1.Elapsed
        Dispatcher.BeginInvoke(New Action(AddressOf maintimer))
    End Sub

    Private Sub maintimer()
        tick = tick + 1
        If tick = 2 Then
            SettingsGrid.Visibility = Visibility.Visible
        End If
        My.Settings.Set_TwoDot_Size =Slider_TwoDot.Value
        My.Settings.Set_TwoDot_TrialNum = NUD_Trial_TwoDot.Value
        My.Settings.Set_TwoDot_ITI = CInt(NUD_ITI_TwoDot.Value)
    End Sub

End Class
