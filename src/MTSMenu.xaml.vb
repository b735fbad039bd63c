' Menu page whose two buttons each send the hosting navigation service to a different page, MTS1
' or MTS2.
Imports System.Windows
Imports System.Windows.Controls.Grid
Imports System.Xml.Serialization
Partial Public Class MTSMenu


    Private Sub FirstChoiceBut_Click(sender As Object, e As RoutedEventArgs) Handles FirstChoiceBut.Click
        ' The URI is relative, so the target page is resolved against this page's location.
        NavigationService.Navigate(New Uri("MTS1.xaml", UriKind.Relative))

    End Sub

    Private Sub OrderBut_Click(sender As Object, e As RoutedEventArgs) Handles OrderBut.Click
        NavigationService.Navigate(New Uri("MTS2.xaml", UriKind.Relative))

    End Sub
End Class
