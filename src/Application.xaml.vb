''' <summary>
''' The start: Application.xaml opens MainWindow, and the markup compiler writes Sub Main.
''' </summary>
Class Application
End Class
