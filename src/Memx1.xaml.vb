' Stimulus setup page for a card task. Loading the page fills nine combo boxes with the picture
' files in the saved folder, restores the saved choices and starts a 10 ms timer. Each timer tick
' is passed to the UI thread, where it reveals the settings grid once and copies the trial, ITI
' and card-count inputs into My.Settings. Changing a combo box swaps that role's thumbnail for the
' chosen image and saves the file name. Browsing picks a new folder and relists it, while reset
' only empties the lists; all of these share the folder stored in My.Settings.m1.
Imports System.IO.Ports
Imports System.Threading
Imports System.Timers
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Windows.Threading
Imports MahApps.Metro
Imports Microsoft.Win32
Imports MahApps.Metro.Controls.Dialogs

Partial Public Class Memx1

    Inherits Page

    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a pool thread, not the UI thread, so its handler must
    ''' hand work to the Dispatcher before touching controls.
    ''' </summary>
    Friend WithEvents timer1 As New Timers.Timer
    ''' <summary>
    ''' Counts Loaded calls plus timer ticks; maintimer compares it with 2 to decide when to show
    ''' the settings grid.
    ''' </summary>
    Dim tick As Integer

    ''' <summary>
    ''' Without this stop the timer keeps firing after the page leaves and keeps overwriting the
    ''' three settings from this page's controls.
    ''' </summary>
    Private Sub window_unloading() Handles Me.Unloaded
        timer1.Stop()
    End Sub

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The timer copies the box back into m1_TrialNum, so it starts from the saved value.
        NUDTRIAL.Value = My.Settings.m1_TrialNum
        ' Restored before the timer starts, since the first tick writes these inputs straight back
        ' into the same settings.
        NUDITI.Value = My.Settings.m1_ITI
        cb_CardNum.SelectedIndex = My.Settings.m1_CardNum

        lblstimfolderpath.Content = My.Settings.m1
        ' Only cb_StimA is checked; all nine lists are filled together, so one empty list stands
        ' for all of them. This also keeps a second Loaded from listing every file twice.
        If cb_StimA.Items.Count = 0 Then
            Try
                ' A missing or empty saved folder makes GetFiles throw, and the empty Catch then
                ' leaves every list empty without any message.
                For Each filename As String In System.IO.Directory.GetFiles(lblstimfolderpath.Content)
                    ' The test ignores case and looks only at the file's extension.
                    If IsPictureFile(filename) Then
                        ' Keeps only the text after the last backslash. For "C:\stim\a.png",
                        ' LastIndexOf gives 7 and the length is 13, so Substring(8, 5) returns
                        ' "a.png". With no backslash, LastIndexOf is -1 and the whole string is
                        ' kept.
                        cb_StimA.Items.Add(filename.Substring(filename.LastIndexOf("\") + 1, filename.Length - filename.LastIndexOf("\") - 1))
                        cb_StimB.Items.Add(filename.Substring(filename.LastIndexOf("\") + 1, filename.Length - filename.LastIndexOf("\") - 1))
                        cb_StimC.Items.Add(filename.Substring(filename.LastIndexOf("\") + 1, filename.Length - filename.LastIndexOf("\") - 1))
                        cb_StimD.Items.Add(filename.Substring(filename.LastIndexOf("\") + 1, filename.Length - filename.LastIndexOf("\") - 1))
                        cb_StimE.Items.Add(filename.Substring(filename.LastIndexOf("\") + 1, filename.Length - filename.LastIndexOf("\") - 1))
                        cb_StimF.Items.Add(filename.Substring(filename.LastIndexOf("\") + 1, filename.Length - filename.LastIndexOf("\") - 1))
                        cb_StimG.Items.Add(filename.Substring(filename.LastIndexOf("\") + 1, filename.Length - filename.LastIndexOf("\") - 1))
                        cb_StimH.Items.Add(filename.Substring(filename.LastIndexOf("\") + 1, filename.Length - filename.LastIndexOf("\") - 1))
                        cb_CardBack.Items.Add(filename.Substring(filename.LastIndexOf("\") + 1, filename.Length - filename.LastIndexOf("\") - 1))
                    End If
                Next
            Catch ex As Exception
            End Try
        End If

        ' Assigning SelectedItem raises each box's SelectionChanged handler, which loads the
        ' matching thumbnail and saves the name again.
        cb_StimA.SelectedItem = My.Settings.m1_StimAPath
        cb_StimB.SelectedItem = My.Settings.m1_StimBPath
        cb_StimC.SelectedItem = My.Settings.m1_StimCPath
        cb_StimD.SelectedItem = My.Settings.m1_StimDPath
        cb_StimE.SelectedItem = My.Settings.m1_StimEPath
        cb_StimF.SelectedItem = My.Settings.m1_StimFPath
        cb_StimG.SelectedItem = My.Settings.m1_StimGPath
        cb_StimH.SelectedItem = My.Settings.m1_StimHPath
        cb_CardBack.SelectedItem = My.Settings.m1_StimCardpath

        ' First Loaded call takes tick to 1, so the first timer tick raises it to 2 and shows the
        ' settings grid after about 10 ms.
        tick += 1
        timer1.Interval = 10
        timer1.Start()

    End Sub

    Private Sub timer1_tick(sender As Object, e As EventArgs) Handles timer1.Elapsed
        ' BeginInvoke queues maintimer on the UI thread without blocking the timer thread.
        Me.Dispatcher.BeginInvoke(New Action(AddressOf maintimer))
    End Sub

    'incriment recognition
    Private Sub maintimer()
        ' tick equals 2 only once, so the grid is shown once. Later ticks pass 2 and only keep
        ' running the settings copy below.
        tick += 1

        'show settings after 2 ticks
        If tick = 2 Then
            SettingsGrid.Visibility = Windows.Visibility.Visible
        End If

        'update variables with input values
        My.Settings.m1_TrialNum = NUDTRIAL.Value
        My.Settings.m1_ITI = NUDITI.Value
        My.Settings.m1_CardNum = cb_CardNum.SelectedIndex
    End Sub

    'select other stimulus folder
    Private Sub but_stim_browse_Click(sender As Object, e As RoutedEventArgs) Handles but_stim_browse.Click
        ' When a box had a selection, clearing it raises SelectionChanged with no item selected.
        ' The handler then finds no file at "folder\" and stores Nothing in that role's setting.
        cb_StimA.Items.Clear()
        cb_StimB.Items.Clear()
        cb_StimC.Items.Clear()
        cb_StimD.Items.Clear()
        cb_StimE.Items.Clear()
        cb_StimF.Items.Clear()
        cb_StimG.Items.Clear()
        cb_StimH.Items.Clear()
        cb_CardBack.Items.Clear()

        ' Thumbnails go back to the default resource brushes so no old image is left showing for a
        ' file that may not be in the new folder.
        ThumbA.Fill = FindResource("brushA")
        ThumbB.Fill = FindResource("brushB")
        ThumbC.Fill = FindResource("brushC")
        ThumbD.Fill = FindResource("brushD")
        ThumbE.Fill = FindResource("brushE")
        ThumbF.Fill = FindResource("brushF")
        ThumbG.Fill = FindResource("brushG")
        ThumbH.Fill = FindResource("brushH")
        ThumbCard.Background = FindResource("cardbrush")


        Dim fbd As New Forms.FolderBrowserDialog
        Dim result As Forms.DialogResult = fbd.ShowDialog()
        Dim filepath As String = fbd.SelectedPath
        ' If the dialog is cancelled, the saved folder is reused and reloaded. If no folder was
        ' ever saved, the method leaves with the lists already cleared.
        If result <> Forms.DialogResult.OK Then filepath = My.Settings.m1
        If String.IsNullOrEmpty(filepath) Then Exit Sub
        My.Settings.m1 = filepath
        lblstimfolderpath.Content = filepath

        Try
            Dim filearray As String() = Nothing
            Dim filename As String
            ' Unlike the load path, a failure here is shown to the user in a message box.
            filearray = System.IO.Directory.GetFiles(filepath)
            For Each filename In filearray
                If IsPictureFile(filename) Then
                    cb_StimA.Items.Add(filename.Substring(filename.LastIndexOf("\") + 1, filename.Length - filename.LastIndexOf("\") - 1))
                    cb_StimB.Items.Add(filename.Substring(filename.LastIndexOf("\") + 1, filename.Length - filename.LastIndexOf("\") - 1))
                    cb_StimC.Items.Add(filename.Substring(filename.LastIndexOf("\") + 1, filename.Length - filename.LastIndexOf("\") - 1))
                    cb_StimD.Items.Add(filename.Substring(filename.LastIndexOf("\") + 1, filename.Length - filename.LastIndexOf("\") - 1))
                    cb_StimE.Items.Add(filename.Substring(filename.LastIndexOf("\") + 1, filename.Length - filename.LastIndexOf("\") - 1))
                    cb_StimF.Items.Add(filename.Substring(filename.LastIndexOf("\") + 1, filename.Length - filename.LastIndexOf("\") - 1))
                    cb_StimG.Items.Add(filename.Substring(filename.LastIndexOf("\") + 1, filename.Length - filename.LastIndexOf("\") - 1))
                    cb_StimH.Items.Add(filename.Substring(filename.LastIndexOf("\") + 1, filename.Length - filename.LastIndexOf("\") - 1))
                    cb_CardBack.Items.Add(filename.Substring(filename.LastIndexOf("\") + 1, filename.Length - filename.LastIndexOf("\") - 1))
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    'add images to thumbnail view for reach card role
    Private Sub cb_StimA_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_StimA.SelectionChanged
        ' The path is rebuilt from the saved folder plus the listed file name, so the thumbnail
        ' depends on My.Settings.m1 still naming the folder the list came from.
        Dim SelectedFilePath As String = My.Settings.m1 & "\" & cb_StimA.SelectedItem

        ' A cleared selection or a deleted file fails this test, and the role falls back to its
        ' default brush.
        If My.Computer.FileSystem.FileExists(SelectedFilePath) Then
            Dim ib As New ImageBrush()
            ' BitmapImage is built from an absolute file URI taken from the full path.
            ib.ImageSource = New BitmapImage(New Uri(SelectedFilePath, UriKind.RelativeOrAbsolute))
            ThumbA.Fill = ib
        Else
            ThumbA.Fill = FindResource("brushA")
        End If
        ' The saved name is what Window_Loaded later uses to reselect this box; Nothing is stored
        ' when the selection is cleared.
        My.Settings.m1_StimAPath = cb_StimA.SelectedItem
    End Sub
    ''' <summary>
    ''' Same steps as cb_StimA_SelectionChanged, applied to role B's thumbnail and setting.
    ''' </summary>
    Private Sub cb_StimB_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_StimB.SelectionChanged
        Dim SelectedFilePath As String = My.Settings.m1 & "\" & cb_StimB.SelectedItem
        If My.Computer.FileSystem.FileExists(SelectedFilePath) Then
            Dim ib As New ImageBrush()
            ib.ImageSource = New BitmapImage(New Uri(SelectedFilePath, UriKind.RelativeOrAbsolute))
            ThumbB.Fill = ib
        Else
            ThumbB.Fill = FindResource("brushB")
        End If
        My.Settings.m1_StimBPath = cb_StimB.SelectedItem
    End Sub
    ''' <summary>
    ''' Same steps as cb_StimA_SelectionChanged, applied to role C's thumbnail and setting.
    ''' </summary>
    Private Sub cb_StimC_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_StimC.SelectionChanged
        Dim SelectedFilePath As String = My.Settings.m1 & "\" & cb_StimC.SelectedItem
        If My.Computer.FileSystem.FileExists(SelectedFilePath) Then
            Dim ib As New ImageBrush()
            ib.ImageSource = New BitmapImage(New Uri(SelectedFilePath, UriKind.RelativeOrAbsolute))
            ThumbC.Fill = ib
        Else
            ThumbC.Fill = FindResource("brushC")
        End If
        My.Settings.m1_StimCPath = cb_StimC.SelectedItem
    End Sub
    ''' <summary>
    ''' Same steps as cb_StimA_SelectionChanged, applied to role D's thumbnail and setting.
    ''' </summary>
    Private Sub cb_StimD_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_StimD.SelectionChanged
        Dim SelectedFilePath As String = My.Settings.m1 & "\" & cb_StimD.SelectedItem
        If My.Computer.FileSystem.FileExists(SelectedFilePath) Then
            Dim ib As New ImageBrush()
            ib.ImageSource = New BitmapImage(New Uri(SelectedFilePath, UriKind.RelativeOrAbsolute))
            ThumbD.Fill = ib
        Else
            ThumbD.Fill = FindResource("brushD")
        End If
        My.Settings.m1_StimDPath = cb_StimD.SelectedItem
    End Sub
    ''' <summary>
    ''' Same steps as cb_StimA_SelectionChanged, applied to role E's thumbnail and setting.
    ''' </summary>
    Private Sub cb_StimE_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_StimE.SelectionChanged
        Dim SelectedFilePath As String = My.Settings.m1 & "\" & cb_StimE.SelectedItem
        If My.Computer.FileSystem.FileExists(SelectedFilePath) Then
            Dim ib As New ImageBrush()
            ib.ImageSource = New BitmapImage(New Uri(SelectedFilePath, UriKind.RelativeOrAbsolute))
            ThumbE.Fill = ib
        Else
            ThumbE.Fill = FindResource("brushE")
        End If
        My.Settings.m1_StimEPath = cb_StimE.SelectedItem
    End Sub
    ''' <summary>
    ''' Same steps as cb_StimA_SelectionChanged, applied to role F's thumbnail and setting.
    ''' </summary>
    Private Sub cb_StimF_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_StimF.SelectionChanged
        Dim SelectedFilePath As String = My.Settings.m1 & "\" & cb_StimF.SelectedItem
        If My.Computer.FileSystem.FileExists(SelectedFilePath) Then
            Dim ib As New ImageBrush()
            ib.ImageSource = New BitmapImage(New Uri(SelectedFilePath, UriKind.RelativeOrAbsolute))
            ThumbF.Fill = ib
        Else
            ThumbF.Fill = FindResource("brushF")
        End If
        My.Settings.m1_StimFPath = cb_StimF.SelectedItem
    End Sub
    ''' <summary>
    ''' Same steps as cb_StimA_SelectionChanged, applied to role G's thumbnail and setting.
    ''' </summary>
    Private Sub cb_StimG_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_StimG.SelectionChanged
        Dim SelectedFilePath As String = My.Settings.m1 & "\" & cb_StimG.SelectedItem
        If My.Computer.FileSystem.FileExists(SelectedFilePath) Then
            Dim ib As New ImageBrush()
            ib.ImageSource = New BitmapImage(New Uri(SelectedFilePath, UriKind.RelativeOrAbsolute))
            ThumbG.Fill = ib
        Else
            ThumbG.Fill = FindResource("brushG")
        End If
        My.Settings.m1_StimGPath = cb_StimG.SelectedItem
    End Sub
    ''' <summary>
    ''' Same steps as cb_StimA_SelectionChanged, applied to role H's thumbnail and setting.
    ''' </summary>
    Private Sub cb_StimH_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_StimH.SelectionChanged
        Dim SelectedFilePath As String = My.Settings.m1 & "\" & cb_StimH.SelectedItem
        If My.Computer.FileSystem.FileExists(SelectedFilePath) Then
            Dim ib As New ImageBrush()
            ib.ImageSource = New BitmapImage(New Uri(SelectedFilePath, UriKind.RelativeOrAbsolute))
            ThumbH.Fill = ib
        Else
            ThumbH.Fill = FindResource("brushH")
        End If
        My.Settings.m1_StimHPath = cb_StimH.SelectedItem
    End Sub
    ''' <summary>
    ''' Card back uses the same steps, but sets ThumbCard.Background and uses the "cardbrush"
    ''' default.
    ''' </summary>
    Private Sub cb_CardBack_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_CardBack.SelectionChanged
        Dim SelectedFilePath As String = My.Settings.m1 & "\" & cb_CardBack.SelectedItem
        If My.Computer.FileSystem.FileExists(SelectedFilePath) Then
            Dim ib As New ImageBrush()
            ib.ImageSource = New BitmapImage(New Uri(SelectedFilePath, UriKind.RelativeOrAbsolute))
            ThumbCard.Background = ib
        Else
            ThumbCard.Background = FindResource("cardbrush")
        End If
        My.Settings.m1_StimCardpath = cb_CardBack.SelectedItem
    End Sub

    'reset to default card layout
    Private Sub but_stim_reset_Click(sender As Object, e As RoutedEventArgs) Handles but_stim_reset.Click
        ' Only the lists are cleared. Thumbnails and saved names return to their defaults through
        ' the SelectionChanged handlers that clearing a selected box triggers. The folder setting
        ' is kept, so the next Loaded or browse lists the same folder again.
        cb_StimA.Items.Clear()
        cb_StimA.Items.Clear()
        cb_StimB.Items.Clear()
        cb_StimC.Items.Clear()
        cb_StimD.Items.Clear()
        cb_StimE.Items.Clear()
        cb_StimF.Items.Clear()
        cb_StimG.Items.Clear()
        cb_StimH.Items.Clear()
        cb_CardBack.Items.Clear()
    End Sub

End Class
