' Clicking Mem1But navigates this page's host to the Mem1.xaml page.
Imports System.Windows

Public Class MemMenu

    Private Sub Mem1But_Click(sender As Object, e As RoutedEventArgs) Handles Mem1But.Click
        Me.NavigationService.Navigate(New Uri("Mem1.xaml", UriKind.Relative))
    End Sub

End Class
