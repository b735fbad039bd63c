' Stops the page's timing and returns to the menu, appends one comma-separated trial row built
' from labels to a text box, and clears that box.
Imports MahApps.Metro
Partial Public Class ViewMore
    Inherits System.Windows.Controls.Page


    Private Sub gohome()
        Me.controllooptimer.Stop()
        Me.sdwatch.Stop()
        Me.itiwatch.Stop()
        ' Reset zeroes elapsed time, which Stop alone keeps.
        Me.sdwatch.Reset()
        Me.itiwatch.Reset()
        NavigationService.Navigate(New Uri("MenuScreen.xaml", UriKind.Relative))
    End Sub


    Private Sub RecordData()
        ' Mid(x, 1, 2) keeps only the first two characters of each stimulus and choice label, so
        ' "AB12" gives "AB".
        DataBox.Text = DataBox.Text & lbltrialnum.Content & " , " & lblDateTimeString.Content.ToString & " , " & lblSubject.Content & " , " & Mid(lblstim1.Content, 1, 2) & " , " & Mid(lblstim2.Content, 1, 2) & " , " & Mid(lblstim3.Content, 1, 2) & " , " & Mid(lblstim4.Content, 1, 2) & " , " & Mid(lblchoice.Content, 1, 2) & vbNewLine
    End Sub

    Private Sub Button_Click_1(sender As Object, e As RoutedEventArgs)
        DataBox.Text = ""
    End Sub
End Class
