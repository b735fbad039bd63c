' Menu page where each button's Click handler sends the hosting navigation service to a different
' Dot page by relative URI, and only these handlers fix which button opens which page.
Imports System.Windows

Public Class DotMenu

    Private Sub ColorDotBut_Click(sender As Object, e As RoutedEventArgs) Handles ColorDotBut.Click
        ' A relative URI resolves against this page's own location, so the Dot pages are looked up
        ' beside DotMenu.xaml.
        Me.NavigationService.Navigate(New Uri("Dot4.xaml", UriKind.Relative))
    End Sub

    Private Sub TwoDotBut_Click(sender As Object, e As RoutedEventArgs) Handles TwoDotBut.Click
        Me.NavigationService.Navigate(New Uri("Dot2.xaml", UriKind.Relative))
    End Sub

    Private Sub OneDotBut_Click(sender As Object, e As RoutedEventArgs) Handles OneDotBut.Click
        Me.NavigationService.Navigate(New Uri("Dot1.xaml", UriKind.Relative))
    End Sub

    ''' <summary>
    ''' VB identifiers ignore case, so NUmDotBut here binds the NumDotBut control.
    ''' </summary>
    Private Sub NumDotBut_Click(sender As Object, e As RoutedEventArgs) Handles NUmDotBut.Click
        Me.NavigationService.Navigate(New Uri("Dot3.xaml", UriKind.Relative))
    End Sub

    Private Sub ThreeColorDotBut_Click(sender As Object, e As RoutedEventArgs) Handles ThreeColorDotBut.Click
        Me.NavigationService.Navigate(New Uri("Dot5.xaml", UriKind.Relative))
    End Sub

    ''' <summary>
    ''' Button names don't follow page numbers: this opens Dot6.
    ''' </summary>
    Private Sub NumDot3But_Click(sender As Object, e As RoutedEventArgs) Handles NumDot3But.Click
        Me.NavigationService.Navigate(New Uri("Dot6.xaml", UriKind.Relative))
    End Sub

    Private Sub FourColorDotBut_Click(sender As Object, e As RoutedEventArgs) Handles FourColorDotBut.Click
        Me.NavigationService.Navigate(New Uri("Dot7.xaml", UriKind.Relative))
    End Sub
End Class
