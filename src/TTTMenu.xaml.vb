' Three button handlers each navigate the hosting frame to one of three pages, named by relative
' URIs that resolve against this page's own location.
Imports System.Windows
Public Class TTTMenu
    Private Sub TTT1But_Click(sender As Object, e As RoutedEventArgs) Handles TTT1But.Click
        NavigationService.Navigate(New Uri("TTT1.xaml", UriKind.Relative))
    End Sub

    Private Sub TTT2But_Click(sender As Object, e As RoutedEventArgs) Handles TTT2but.Click
        NavigationService.Navigate(New Uri("TTT2.xaml", UriKind.Relative))
    End Sub

    Private Sub TTT3But_Click(sender As Object, e As RoutedEventArgs) Handles TTT3But.Click
        NavigationService.Navigate(New Uri("TTT3.xaml", UriKind.Relative))
    End Sub
End Class
