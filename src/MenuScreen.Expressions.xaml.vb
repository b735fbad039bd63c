' Lets the user pick an image for each of the eight expression slots, ES13 through ES20, and
' stores the chosen file path in application settings. Each button handler runs the same steps: it
' opens a file dialog, shows the file name in the slot's label, paints the slot's rectangle with
' the image, and writes the full path to the slot's own setting. The handlers share no state
' except the settings object and the ImageFileFilter value. A separate handler resets all settings
' to their defaults.
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Media
Imports Microsoft.Win32

Partial Public Class MenuScreen
    Inherits System.Windows.Controls.Page

#Region "Settings Board"
#Region "Expressions"
    ''' <summary>
    ''' Handles the ES13 slot. The later seven handlers repeat these steps with only the control and
    ''' setting names changed, so a change to one usually needs making in all eight.
    ''' </summary>
    Private Sub ES13But_Click(sender As Object, e As RoutedEventArgs) Handles ES13But.Click
        Dim myOpenFileDialog As OpenFileDialog = New OpenFileDialog()
        myOpenFileDialog.Filter = ImageFileFilter
        ' ShowDialog returns a nullable Boolean. Cancel gives False, so nothing is changed and the
        ' previous image and setting stay as they were.
        If myOpenFileDialog.ShowDialog() = True Then
            Dim path As String = myOpenFileDialog.FileName
            ' Keeps only the text after the last backslash. For "C:\pics\smile.png", LastIndexOf
            ' gives 7, so the substring starts at 8 with length 17 - 7 - 1 = 9, which is
            ' "smile.png". With no backslash, LastIndexOf is -1 and the whole path is kept.
            ES13path_lbl.Content = path.Substring(path.LastIndexOf("\") + 1, path.Length - path.LastIndexOf("\") - 1)
            Dim myBrush As New ImageBrush()
            Dim image As System.Windows.Media.Imaging.BitmapImage
            ' The dialog returns a full file path, which lets it be turned into an absolute Uri. A
            ' file that is not a readable image makes BitmapImage throw here, before the rectangle
            ' or setting is touched, but after the label has already changed.
            image = New System.Windows.Media.Imaging.BitmapImage(New Uri(path, UriKind.Absolute))
            myBrush.ImageSource = image
            ES13Rect.Fill = myBrush

            ' The full path is stored, not the short name shown in the label, so the image can be
            ' loaded again from it. This handler does not call Save.
            My.Settings.ES13Path = path
        End If
    End Sub
    ''' <summary>
    ''' Same steps as the ES13 handler, for the ES14 label, rectangle and setting.
    ''' </summary>
    Private Sub ES14But_Click(sender As Object, e As RoutedEventArgs) Handles ES14But.Click
        Dim myOpenFileDialog As OpenFileDialog = New OpenFileDialog()
        myOpenFileDialog.Filter = ImageFileFilter
        If myOpenFileDialog.ShowDialog() = True Then
            Dim path As String = myOpenFileDialog.FileName
            ES14path_lbl.Content = path.Substring(path.LastIndexOf("\") + 1, path.Length - path.LastIndexOf("\") - 1)
            Dim myBrush As New ImageBrush()
            Dim image As System.Windows.Media.Imaging.BitmapImage
            image = New System.Windows.Media.Imaging.BitmapImage(New Uri(path, UriKind.Absolute))
            myBrush.ImageSource = image
            ES14Rect.Fill = myBrush

            My.Settings.ES14Path = path
        End If
    End Sub
    ''' <summary>
    ''' Same steps for the ES15 slot.
    ''' </summary>
    Private Sub ES15But_Click(sender As Object, e As RoutedEventArgs) Handles ES15But.Click
        Dim myOpenFileDialog As OpenFileDialog = New OpenFileDialog()
        myOpenFileDialog.Filter = ImageFileFilter
        If myOpenFileDialog.ShowDialog() = True Then
            Dim path As String = myOpenFileDialog.FileName
            ES15path_lbl.Content = path.Substring(path.LastIndexOf("\") + 1, path.Length - path.LastIndexOf("\") - 1)
            Dim myBrush As New ImageBrush()
            Dim image As System.Windows.Media.Imaging.BitmapImage
            image = New System.Windows.Media.Imaging.BitmapImage(New Uri(path, UriKind.Absolute))
            myBrush.ImageSource = image
            ES15Rect.Fill = myBrush

            My.Settings.ES15Path = path
        End If
    End Sub
    ''' <summary>
    ''' Same steps for the ES16 slot.
    ''' </summary>
    Private Sub ES16But_Click(sender As Object, e As RoutedEventArgs) Handles ES16But.Click
        Dim myOpenFileDialog As OpenFileDialog = New OpenFileDialog()
        myOpenFileDialog.Filter = ImageFileFilter
        If myOpenFileDialog.ShowDialog() = True Then
            Dim path As String = myOpenFileDialog.FileName
            ES16path_lbl.Content = path.Substring(path.LastIndexOf("\") + 1, path.Length - path.LastIndexOf("\") - 1)
            Dim myBrush As New ImageBrush()
            Dim image As System.Windows.Media.Imaging.BitmapImage
            image = New System.Windows.Media.Imaging.BitmapImage(New Uri(path, UriKind.Absolute))
            myBrush.ImageSource = image
            ES16Rect.Fill = myBrush

            My.Settings.ES16Path = path
        End If
    End Sub
    ''' <summary>
    ''' Same steps for the ES17 slot.
    ''' </summary>
    Private Sub ES17But_Click(sender As Object, e As RoutedEventArgs) Handles ES17But.Click
        Dim myOpenFileDialog As OpenFileDialog = New OpenFileDialog()
        myOpenFileDialog.Filter = ImageFileFilter
        If myOpenFileDialog.ShowDialog() = True Then
            Dim path As String = myOpenFileDialog.FileName
            ES17path_lbl.Content = path.Substring(path.LastIndexOf("\") + 1, path.Length - path.LastIndexOf("\") - 1)
            Dim myBrush As New ImageBrush()
            Dim image As System.Windows.Media.Imaging.BitmapImage
            image = New System.Windows.Media.Imaging.BitmapImage(New Uri(path, UriKind.Absolute))
            myBrush.ImageSource = image
            ES17Rect.Fill = myBrush

            My.Settings.ES17Path = path
        End If
    End Sub
    ''' <summary>
    ''' Same steps for the ES18 slot.
    ''' </summary>
    Private Sub ES18But_Click(sender As Object, e As RoutedEventArgs) Handles ES18But.Click
        Dim myOpenFileDialog As OpenFileDialog = New OpenFileDialog()
        myOpenFileDialog.Filter = ImageFileFilter
        If myOpenFileDialog.ShowDialog() = True Then
            Dim path As String = myOpenFileDialog.FileName
            ES18path_lbl.Content = path.Substring(path.LastIndexOf("\") + 1, path.Length - path.LastIndexOf("\") - 1)
            Dim myBrush As New ImageBrush()
            Dim image As System.Windows.Media.Imaging.BitmapImage
            image = New System.Windows.Media.Imaging.BitmapImage(New Uri(path, UriKind.Absolute))
            myBrush.ImageSource = image
            ES18Rect.Fill = myBrush

            My.Settings.ES18Path = path
        End If
    End Sub
    ''' <summary>
    ''' Same steps for the ES19 slot.
    ''' </summary>
    Private Sub ES19But_Click(sender As Object, e As RoutedEventArgs) Handles ES19But.Click
        Dim myOpenFileDialog As OpenFileDialog = New OpenFileDialog()
        myOpenFileDialog.Filter = ImageFileFilter
        If myOpenFileDialog.ShowDialog() = True Then
            Dim path As String = myOpenFileDialog.FileName
            ES19path_lbl.Content = path.Substring(path.LastIndexOf("\") + 1, path.Length - path.LastIndexOf("\") - 1)
            Dim myBrush As New ImageBrush()
            Dim image As System.Windows.Media.Imaging.BitmapImage
            image = New System.Windows.Media.Imaging.BitmapImage(New Uri(path, UriKind.Absolute))
            myBrush.ImageSource = image
            ES19Rect.Fill = myBrush

            My.Settings.ES19Path = path
        End If
    End Sub
    ''' <summary>
    ''' Same steps for the ES20 slot, the last of the eight.
    ''' </summary>
    Private Sub ES20But_Click(sender As Object, e As RoutedEventArgs) Handles ES20But.Click
        Dim myOpenFileDialog As OpenFileDialog = New OpenFileDialog()
        myOpenFileDialog.Filter = ImageFileFilter
        If myOpenFileDialog.ShowDialog() = True Then
            Dim path As String = myOpenFileDialog.FileName
            ES20path_lbl.Content = path.Substring(path.LastIndexOf("\") + 1, path.Length - path.LastIndexOf("\") - 1)
            Dim myBrush As New ImageBrush()
            Dim image As System.Windows.Media.Imaging.BitmapImage
            image = New System.Windows.Media.Imaging.BitmapImage(New Uri(path, UriKind.Absolute))
            myBrush.ImageSource = image
            ES20Rect.Fill = myBrush

            My.Settings.ES20Path = path
        End If
    End Sub
#End Region
    ''' <summary>
    ''' This method has no Handles clause, unlike the slot handlers, so it is not bound to a button
    ''' by this declaration.
    ''' </summary>
    Private Sub ButClearSettings_Click(sender As Object, e As RoutedEventArgs)
        ' Restores every setting, including all eight image paths, to its default value. The
        ' labels and rectangles already shown on the page are not updated here.
        My.Settings.Reset()
    End Sub
#End Region

End Class
