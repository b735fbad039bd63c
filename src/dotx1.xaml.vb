' Binds a one-dot settings page to persisted My.Settings values. Loading copies the stored trial
' count, inter-trial interval, size and colour into the controls and starts a 10 ms timer. Each
' tick runs on the UI thread, shows the settings grid on the first run and writes the controls
' back to the settings. Unloading stops the timer and hides the grid again. The two colour
' checkboxes act as a mutually exclusive pair.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports MahApps.Metro.Controls
Imports MahApps.Metro.Controls.Dialogs

Partial Public Class Dotx1
    Inherits Page
    Friend WithEvents timer1 As New System.Timers.Timer
    Dim tick As Integer

    Private Sub window_unloading() Handles MyBase.Unloaded
        timer1.Stop()
        SettingsGrid.Visibility = Visibility.Hidden
    End Sub

    Private Sub window_loading() Handles MyBase.Loaded
        ' Starting at 1 means the first tick raises it to 2, the only value that makes the grid
        ' visible.
        tick = 1
        timer1.Interval = 10
        timer1.Start()
        NUD_Trial_OneDot.Value = My.Settings.Set_OneDot_TrialNum
        NUD_ITI_OneDot.Value = My.Settings.Set_OneDot_ITI
        Slider_OneDot.Value = My.Settings.Set_OneDot_Size
        ' A stored colour other than "Black" or "Red" leaves both boxes unchecked and the icon
        ' fill unchanged. Setting IsChecked here raises the Checked handlers below, which write
        ' the same colour back.
        If My.Settings.Set_OneDot_Color = "Black" Then
            Check_Black_OneDot.IsChecked = True
            DotIcon.Fill = Brushes.Black
        End If
        If My.Settings.Set_OneDot_Color = "Red" Then
            Check_Red_OneDot.IsChecked = True
            DotIcon.Fill = Brushes.Red
        End If
    End Sub

    Private Sub timer1_tick(sender As Object, e As EventArgs) Handles timer1.Elapsed
        ' Elapsed fires off the UI thread, so BeginInvoke queues maintimer on the page's
        ' dispatcher before any control is read.
        Dispatcher.BeginInvoke(New Action(AddressOf maintimer))
    End Sub

    Private Sub maintimer()
        tick = tick + 1
        If tick = 2 Then
            SettingsGrid.Visibility = Visibility.Visible
        End If
        ' These writes run on every tick, so control edits reach My.Settings within about 10 ms.
        My.Settings.Set_OneDot_Size = Slider_OneDot.Value
        My.Settings.Set_OneDot_TrialNum = NUD_Trial_OneDot.Value
        My.Settings.Set_OneDot_ITI = CInt(NUD_ITI_OneDot.Value)
    End Sub

    Private Sub CheckBox_Checked(sender As Object, e As RoutedEventArgs) Handles Check_Red_OneDot.Checked
        ' Only Checked is handled, so clearing a box by hand keeps the stored colour. Unchecking
        ' the other box here raises no handler.
        If Check_Red_OneDot.IsChecked = True Then
            Check_Black_OneDot.IsChecked = False
        End If
        If Check_Red_OneDot.IsChecked = True Then
            DotIcon.Fill = Brushes.Red
        End If
        If Check_Red_OneDot.IsChecked = True Then
            My.Settings.Set_OneDot_Color = "Red"
        End If
    End Sub

    Private Sub blackbox_Checked(sender As Object, e As RoutedEventArgs) Handles Check_Black_OneDot.Checked
        If Check_Black_OneDot.IsChecked = True Then
            Check_Red_OneDot.IsChecked = False
        End If
        If Check_Black_OneDot.IsChecked = True Then
            DotIcon.Fill = Brushes.Black
        End If
        If Check_Black_OneDot.IsChecked = True Then
            My.Settings.Set_OneDot_Color = "Black"
        End If
    End Sub

End Class
