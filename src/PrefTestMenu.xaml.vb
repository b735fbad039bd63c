' A WPF menu page whose buttons each navigate the hosting navigation container to one of five
' relative test pages; the handlers share no state and can fire in any order.
Imports System.Windows
Imports MahApps.Metro
Imports System.Windows.Controls.Primitives
Imports Microsoft.Expression.Shapes

Public Class PrefTestMenu

    Private Sub ProsocialBut_Click(sender As Object, e As RoutedEventArgs) Handles ProsocialBut.Click
        ' The page must be hosted in a Frame or NavigationWindow, since NavigationService is
        ' Nothing otherwise.
        Me.NavigationService.Navigate(New Uri("PrefTest3.xaml", UriKind.Relative))
    End Sub

    ''' <summary>
    ''' Page numbering doesn't follow button order: PrefTest3 belongs to the prosocial button above.
    ''' </summary>
    Private Sub FirstChoiceBut_Click(sender As Object, e As RoutedEventArgs) Handles FirstChoiceBut.Click
        Me.NavigationService.Navigate(New Uri("PrefTest1.xaml", UriKind.Relative))
    End Sub

    Private Sub OrderBut_Click(sender As Object, e As RoutedEventArgs) Handles OrderBut.Click
        Me.NavigationService.Navigate(New Uri("PrefTest2.xaml", UriKind.Relative))
    End Sub

    Private Sub AdvFCBut_Click(sender As Object, e As RoutedEventArgs) Handles AdvFCBut.Click
        Me.NavigationService.Navigate(New Uri("PrefTest4.xaml", UriKind.Relative))
    End Sub

    Private Sub AdvOBut_Click(sender As Object, e As RoutedEventArgs) Handles AdvOBut.Click
        Me.NavigationService.Navigate(New Uri("PrefTest5.xaml", UriKind.Relative))
    End Sub
End Class
