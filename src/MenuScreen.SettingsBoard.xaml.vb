' Handles the settings-board buttons of the MenuScreen page in three groups: saving per-trial data
' text to files, choosing, testing and clearing three sounds, and choosing images for the numbered
' expression slots. Each save handler builds a default file name from three labels of its trial
' and writes that trial's text box. On success it hides a panel and lowers the shared DVLeftToSave
' counter. The sound handlers keep a path and a file name in My.Settings in step with two text
' boxes per sound. The image handlers show the picked file's name, paint the image into a
' rectangle and store the full path in settings.
Imports System.IO
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Media.Imaging

Partial Public Class MenuScreen
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' Saves trial 1's data. The handlers for trials 2 to 6 repeat these steps with their own
    ''' labels, text box and panel. Only a confirmed dialog writes anything, so cancelling leaves
    ''' the panel visible and the counter unchanged.
    ''' </summary>
    Private Sub ButSaveT1_Click(sender As Object, e As RoutedEventArgs) Handles ButSaveT1.Click

        'get data file name, save data from this trial to it
        Dim sfd As New Microsoft.Win32.SaveFileDialog()
        sfd.Filter = "txt files (*.txt)|*.txt"
        sfd.FilterIndex = 2
        sfd.RestoreDirectory = True
        ' Each label's Content is an Object, and the & operator turns it into text. The parts are
        ' joined with underscores and a trial suffix is added, so labels showing Sub, Task and
        ' Time give the suggested name "Sub_Task_Time_T1".
        sfd.FileName = lblDVT1Subject.Content & "_" & lblDVT1Task.Content & "_" & lblDVT1Time.Content & "_T1"

        If sfd.ShowDialog() = True Then
            ' WriteAllText creates or overwrites the chosen file. Nothing here catches an IO
            ' exception, so a failed write leaves the handler before the panel is hidden or the
            ' counter is lowered.
            IO.File.WriteAllText(sfd.FileName, T1DataBox.Text)
            DVB1.Visibility = Visibility.Hidden
            ' DVLeftToSave is shared by all six save handlers. Each confirmed save lowers it by
            ' one, so it tracks how many trial saves are still outstanding.
            DVLeftToSave = DVLeftToSave - 1
        End If

    End Sub

    ''' <summary>
    ''' Same flow as trial 1, with the _T2 suffix keeping this trial's file name apart from the
    ''' others built from similar labels.
    ''' </summary>
    Private Sub ButSaveT2_Click(sender As Object, e As RoutedEventArgs) Handles ButSaveT2.Click
        'get data file name, save data from this trial to it
        Dim sfd As New Microsoft.Win32.SaveFileDialog()
        sfd.Filter = "txt files (*.txt)|*.txt"
        sfd.FilterIndex = 2
        sfd.RestoreDirectory = True
        sfd.FileName = lblDVT2Subject.Content & "_" & lblDVT2Task.Content & "_" & lblDVT2Time.Content & "_T2"

        If sfd.ShowDialog() = True Then
            IO.File.WriteAllText(sfd.FileName, T2DataBox.Text)
            DVB2.Visibility = Visibility.Hidden
            DVLeftToSave = DVLeftToSave - 1
        End If
    End Sub

    ''' <summary>
    ''' Trial 3 save: reads T3DataBox, hides DVB3 and lowers the shared counter only after a
    ''' confirmed dialog.
    ''' </summary>
    Private Sub ButSaveT3_Click(sender As Object, e As RoutedEventArgs) Handles ButSaveT3.Click
        Dim sfd As New Microsoft.Win32.SaveFileDialog()
        sfd.Filter = "txt files (*.txt)|*.txt"
        sfd.FilterIndex = 2
        sfd.RestoreDirectory = True
        sfd.FileName = lblDVT3Subject.Content & "_" & lblDVT3Task.Content & "_" & lblDVT3Time.Content & "_T3"

        If sfd.ShowDialog() = True Then
            IO.File.WriteAllText(sfd.FileName, T3DataBox.Text)
            DVB3.Visibility = Visibility.Hidden
            DVLeftToSave = DVLeftToSave - 1
        End If
    End Sub

    ''' <summary>
    ''' Trial 4 save, following the same order: write the file first, then hide the panel and lower
    ''' the counter.
    ''' </summary>
    Private Sub ButSaveT4_Click(sender As Object, e As RoutedEventArgs) Handles ButSaveT4.Click
        Dim sfd As New Microsoft.Win32.SaveFileDialog()
        sfd.Filter = "txt files (*.txt)|*.txt"
        sfd.FilterIndex = 2
        sfd.RestoreDirectory = True
        sfd.FileName = lblDVT4Subject.Content & "_" & lblDVT4Task.Content & "_" & lblDVT4Time.Content & "_T4"

        If sfd.ShowDialog() = True Then
            IO.File.WriteAllText(sfd.FileName, T4DataBox.Text)
            DVB4.Visibility = Visibility.Hidden
            DVLeftToSave = DVLeftToSave - 1
        End If
    End Sub

    ''' <summary>
    ''' Trial 5 save. The suggested name comes from the lblDVT5 labels plus the _T5 suffix.
    ''' </summary>
    Private Sub ButSaveT5_Click(sender As Object, e As RoutedEventArgs) Handles ButSaveT5.Click
        Dim sfd As New Microsoft.Win32.SaveFileDialog()
        sfd.Filter = "txt files (*.txt)|*.txt"
        sfd.FilterIndex = 2
        sfd.RestoreDirectory = True
        sfd.FileName = lblDVT5Subject.Content & "_" & lblDVT5Task.Content & "_" & lblDVT5Time.Content & "_T5"

        If sfd.ShowDialog() = True Then
            IO.File.WriteAllText(sfd.FileName, T5DataBox.Text)
            DVB5.Visibility = Visibility.Hidden
            DVLeftToSave = DVLeftToSave - 1
        End If
    End Sub

    ''' <summary>
    ''' Trial 6 save, the last of the six handlers that share DVLeftToSave.
    ''' </summary>
    Private Sub ButSaveT6_Click(sender As Object, e As RoutedEventArgs) Handles ButSaveT6.Click
        Dim sfd As New Microsoft.Win32.SaveFileDialog()
        sfd.Filter = "txt files (*.txt)|*.txt"
        sfd.FilterIndex = 2
        sfd.RestoreDirectory = True
        sfd.FileName = lblDVT6Subject.Content & "_" & lblDVT6Task.Content & "_" & lblDVT6Time.Content & "_T6"

        If sfd.ShowDialog() = True Then
            IO.File.WriteAllText(sfd.FileName, T6DataBox.Text)
            DVB6.Visibility = Visibility.Hidden
            DVLeftToSave = DVLeftToSave - 1
        End If
    End Sub

    ''' <summary>
    ''' Plays whatever path the chime text box holds. The chime chooser, default and clear buttons
    ''' keep that box equal to SoundPath0, whereas the A and B tests read their paths from settings.
    ''' </summary>
    Private Sub testChimeSound_Click(sender As Object, e As RoutedEventArgs) Handles testChimeSound.Click
        Dim chimetest As String = soundchimetxt.Text
        Try
            ' Background mode returns at once while the sound keeps playing. Any exception from
            ' Play, such as for a path that names no playable file, is caught and turned into a
            ' prompt to load a sound.
            My.Computer.Audio.Play(chimetest, AudioPlayMode.Background)
        Catch ex As Exception
            MsgBox("Load a sound.")
        End Try
    End Sub

 
    ''' <summary>
    ''' Tests sound A from the stored SoundPath1, so it plays the last chosen or cleared value, not
    ''' anything typed elsewhere.
    ''' </summary>
    Private Sub testASound_Click(sender As Object, e As RoutedEventArgs) Handles testASound.Click
        Dim atest1 As String = My.Settings.SoundPath1
        Try
            My.Computer.Audio.Play(atest1, AudioPlayMode.Background)
        Catch ex As Exception
            MsgBox("Load a sound.")
        End Try

    End Sub
    ''' <summary>
    ''' Tests sound B from SoundPath2, with the same catch-all message when Play fails.
    ''' </summary>
    Private Sub testBSound_Click(sender As Object, e As RoutedEventArgs) Handles testBSound.Click
        Dim btest1 As String = My.Settings.SoundPath2
        Try
            My.Computer.Audio.Play(btest1, AudioPlayMode.Background)
        Catch ex As Exception
            MsgBox("Load a sound.")
        End Try

    End Sub

    ''' <summary>
    ''' Chooses sound A. The path, its display box, the bare file name and the stored name are set
    ''' only when the dialog is confirmed.
    ''' </summary>
    Private Sub bsound1_Click(sender As Object, e As RoutedEventArgs) Handles bsound1.Click

        Dim ofd As New Microsoft.Win32.OpenFileDialog

        ' DefaultExt and the single filter limit the dialog to .wav files, which is the format the
        ' test buttons pass to Audio.Play.
        ofd.DefaultExt = ".wav"
        ofd.Filter = "Wav Files (.wav)|*.wav"


        If (ofd.ShowDialog() = True) Then


            Dim sound1 As String = ofd.FileName
            My.Settings.SoundPath1 = sound1
            sound1txt.Text = My.Settings.SoundPath1

            ' The name is the text after the last backslash. For "C:\snd\a.wav" (length 12), the
            ' last backslash is at index 6, so the substring starts at 7 and takes 12 − 6 − 1 = 5
            ' characters, giving "a.wav". With no backslash, the index is −1 and the whole path is
            ' kept.
            sound1nametxt.Text = My.Settings.SoundPath1.Substring(My.Settings.SoundPath1.LastIndexOf("\") + 1, My.Settings.SoundPath1.Length - My.Settings.SoundPath1.LastIndexOf("\") - 1)
            ' The stored name is copied from the text box just filled, so settings and display
            ' hold the same string.
            My.Settings.Sound1Name = sound1nametxt.Text
        End If

    End Sub

    ''' <summary>
    ''' Chooses sound B, mirroring sound A but writing SoundPath2 and Sound2Name.
    ''' </summary>
    Private Sub bsound2_Click(sender As Object, e As RoutedEventArgs) Handles bsound2.Click
        Dim ofd As New Microsoft.Win32.OpenFileDialog

        ofd.DefaultExt = ".wav"

        ofd.Filter = "Wav Files (.wav)|*.wav"


        If (ofd.ShowDialog() = True) Then

            Dim sound2 As String = ofd.FileName
            My.Settings.SoundPath2 = sound2
            sound2txt.Text = My.Settings.SoundPath2
            ' Same last-backslash extraction as for sound A, producing the file name with its
            ' extension.
            sound2nametxt.Text = My.Settings.SoundPath2.Substring(My.Settings.SoundPath2.LastIndexOf("\") + 1, My.Settings.SoundPath2.Length - My.Settings.SoundPath2.LastIndexOf("\") - 1)
            My.Settings.Sound2Name = sound2nametxt.Text
        End If
    End Sub

    ''' <summary>
    ''' Clearing the chime stores an empty string as both path and name. This differs from the A and
    ''' B clear buttons, which store the literal "blank".
    ''' </summary>
    Private Sub clearchimeSound_Click(sender As Object, e As RoutedEventArgs) Handles clearchimeSound.Click
        Dim ssblankpath As String = ""
        My.Settings.SoundPath0 = ssblankpath
        soundchimetxt.Text = My.Settings.SoundPath0
        soundchimenametxt.Text = ""
        My.Settings.Sound0Name = soundchimenametxt.Text
    End Sub

    Private Sub chimedefult_Click(sender As Object, e As RoutedEventArgs) Handles chimedefult.Click
        ' This path is relative, so it is resolved against the process's current directory when
        ' played. The path and the name are stored in settings.
        soundchimetxt.Text = "Stimuli/DingDing.Wav"
        soundchimenametxt.Text = "DingDing"
        ' The settings are filled from the text boxes after those are set, so both hold the
        ' relative path and the name without an extension.
        My.Settings.SoundPath0 = soundchimetxt.Text
        My.Settings.Sound0Name = soundchimenametxt.Text
    End Sub

    ''' <summary>
    ''' Clearing sound A writes the literal "blank" into the stored path, the path box, the name box
    ''' and the stored name. A later A test passes "blank" to Audio.Play.
    ''' </summary>
    Private Sub clearASound_Click(sender As Object, e As RoutedEventArgs) Handles clearASound.Click
        Dim sblankpath As String = "blank"
        My.Settings.SoundPath1 = sblankpath
        sound1txt.Text = My.Settings.SoundPath1
        sound1nametxt.Text = "blank"
        My.Settings.Sound1Name = sound1nametxt.Text
    End Sub
    ''' <summary>
    ''' Clearing sound B has the same effect on SoundPath2, sound2txt, sound2nametxt and Sound2Name.
    ''' </summary>
    Private Sub clearBSound_Click(sender As Object, e As RoutedEventArgs) Handles clearBSound.Click

        Dim sblankpath As String = "blank"
        My.Settings.SoundPath2 = sblankpath
        sound2txt.Text = My.Settings.SoundPath2
        sound2nametxt.Text = "blank"
        My.Settings.Sound2Name = sound2nametxt.Text
    End Sub


    ''' <summary>
    ''' Chooses the chime sound, following the same steps as bsound1 but writing SoundPath0 and
    ''' Sound0Name, which the chime test then plays from its text box.
    ''' </summary>
    Private Sub chimesound1_Click(sender As Object, e As RoutedEventArgs) Handles chimesound1.Click

        Dim ofd As New Microsoft.Win32.OpenFileDialog

        ofd.DefaultExt = ".wav"
        ofd.Filter = "Wav Files (.wav)|*.wav"


        If (ofd.ShowDialog() = True) Then


            Dim soundchime As String = ofd.FileName
            My.Settings.SoundPath0 = soundchime
            soundchimetxt.Text = My.Settings.SoundPath0

            ' The file name is extracted as for sounds A and B: for example, "D:\x\chime.wav"
            ' gives "chime.wav".
            soundchimenametxt.Text = My.Settings.SoundPath0.Substring(My.Settings.SoundPath0.LastIndexOf("\") + 1, My.Settings.SoundPath0.Length - My.Settings.SoundPath0.LastIndexOf("\") - 1)
            My.Settings.Sound0Name = soundchimenametxt.Text
        End If

    End Sub

    ''' <summary>
    ''' The file filter of every expression slot's dialog (ES1 to ES20): image files, which
    ''' BitmapImage can load.
    ''' </summary>
    Private Const ImageFileFilter As String = "Image files (*.jpg, *.jpeg, *.png) | *.jpg; *.jpeg; *.png"

    ''' <summary>
    ''' Chooses the image for expression slot 1. Each later slot handler repeats this with its own
    ''' label, rectangle and setting. Cancelling the dialog changes nothing.
    ''' </summary>
    Private Sub ES1But_Click(sender As Object, e As RoutedEventArgs) Handles ES1But.Click
        Dim stimFileDialog As New Microsoft.Win32.OpenFileDialog
        stimFileDialog.Filter = ImageFileFilter

        If (stimFileDialog.ShowDialog() = True) Then

            Dim fullStimPath As String = stimFileDialog.FileName
            ' The label shows only the file name after the last backslash, so for
            ' "C:\img\face.png" it reads "face.png".
            ES1path_lbl.Content = fullStimPath.Substring(fullStimPath.LastIndexOf("\") + 1, fullStimPath.Length - fullStimPath.LastIndexOf("\") - 1)
            Dim newStimBrush As New ImageBrush
            ' The dialog returns a full path, which UriKind.RelativeOrAbsolute accepts as an
            ' absolute URI. BitmapImage loads the file here. If it throws, the label has already
            ' changed, but the rectangle's fill and the stored path keep their earlier values.
            newStimBrush.ImageSource = New BitmapImage(New Uri(fullStimPath, UriKind.RelativeOrAbsolute))
            ES1Rect.Fill = newStimBrush
            ' Settings keep the full path while the label shows only the name.
            My.Settings.ES1Path = fullStimPath
        End If

    End Sub

    ''' <summary>
    ''' Slot 2: the same steps applied to ES2path_lbl, ES2Rect and ES2Path.
    ''' </summary>
    Private Sub ES2But_Click(sender As Object, e As RoutedEventArgs) Handles ES2But.Click
        Dim stimFileDialog As New Microsoft.Win32.OpenFileDialog
        stimFileDialog.Filter = ImageFileFilter

        If (stimFileDialog.ShowDialog() = True) Then

            Dim fullStimPath As String = stimFileDialog.FileName
            ES2path_lbl.Content = fullStimPath.Substring(fullStimPath.LastIndexOf("\") + 1, fullStimPath.Length - fullStimPath.LastIndexOf("\") - 1)
            Dim newStimBrush As New ImageBrush
            newStimBrush.ImageSource = New BitmapImage(New Uri(fullStimPath, UriKind.RelativeOrAbsolute))
            ES2Rect.Fill = newStimBrush
            My.Settings.ES2Path = fullStimPath
        End If
    End Sub

    ''' <summary>
    ''' Slot 3 follows the same sequence: label first, then brush and fill, then the setting.
    ''' </summary>
    Private Sub ES3But_Click(sender As Object, e As RoutedEventArgs) Handles ES3But.Click
        Dim stimFileDialog As New Microsoft.Win32.OpenFileDialog
        stimFileDialog.Filter = ImageFileFilter

        If (stimFileDialog.ShowDialog() = True) Then

            Dim fullStimPath As String = stimFileDialog.FileName
            ES3path_lbl.Content = fullStimPath.Substring(fullStimPath.LastIndexOf("\") + 1, fullStimPath.Length - fullStimPath.LastIndexOf("\") - 1)
            Dim newStimBrush As New ImageBrush
            newStimBrush.ImageSource = New BitmapImage(New Uri(fullStimPath, UriKind.RelativeOrAbsolute))
            ES3Rect.Fill = newStimBrush
            My.Settings.ES3Path = fullStimPath
        End If
    End Sub

    ''' <summary>
    ''' Slot 4 handler. A new ImageBrush is created on every pick, so the rectangle never shares a
    ''' brush with another slot.
    ''' </summary>
    Private Sub ES4But_Click(sender As Object, e As RoutedEventArgs) Handles ES4But.Click
        Dim stimFileDialog As New Microsoft.Win32.OpenFileDialog
        stimFileDialog.Filter = ImageFileFilter

        If (stimFileDialog.ShowDialog() = True) Then

            Dim fullStimPath As String = stimFileDialog.FileName
            ES4path_lbl.Content = fullStimPath.Substring(fullStimPath.LastIndexOf("\") + 1, fullStimPath.Length - fullStimPath.LastIndexOf("\") - 1)
            Dim newStimBrush As New ImageBrush
            newStimBrush.ImageSource = New BitmapImage(New Uri(fullStimPath, UriKind.RelativeOrAbsolute))
            ES4Rect.Fill = newStimBrush
            My.Settings.ES4Path = fullStimPath
        End If
    End Sub

    ''' <summary>
    ''' Slot 5 handler, storing into ES5Path only after the image has been assigned to ES5Rect.
    ''' </summary>
    Private Sub ES5But_Click(sender As Object, e As RoutedEventArgs) Handles ES5But.Click
        Dim stimFileDialog As New Microsoft.Win32.OpenFileDialog
        stimFileDialog.Filter = ImageFileFilter

        If (stimFileDialog.ShowDialog() = True) Then

            Dim fullStimPath As String = stimFileDialog.FileName
            ES5path_lbl.Content = fullStimPath.Substring(fullStimPath.LastIndexOf("\") + 1, fullStimPath.Length - fullStimPath.LastIndexOf("\") - 1)
            Dim newStimBrush As New ImageBrush
            newStimBrush.ImageSource = New BitmapImage(New Uri(fullStimPath, UriKind.RelativeOrAbsolute))
            ES5Rect.Fill = newStimBrush
            My.Settings.ES5Path = fullStimPath
        End If
    End Sub


    ''' <summary>
    ''' Slot 6 handler. The shared ImageFileFilter restricts the choice to jpg, jpeg and png files.
    ''' </summary>
    Private Sub ES6But_Click(sender As Object, e As RoutedEventArgs) Handles ES6But.Click
        Dim stimFileDialog As New Microsoft.Win32.OpenFileDialog
        stimFileDialog.Filter = ImageFileFilter

        If (stimFileDialog.ShowDialog() = True) Then

            Dim fullStimPath As String = stimFileDialog.FileName
            ES6path_lbl.Content = fullStimPath.Substring(fullStimPath.LastIndexOf("\") + 1, fullStimPath.Length - fullStimPath.LastIndexOf("\") - 1)
            Dim newStimBrush As New ImageBrush
            newStimBrush.ImageSource = New BitmapImage(New Uri(fullStimPath, UriKind.RelativeOrAbsolute))
            ES6Rect.Fill = newStimBrush
            My.Settings.ES6Path = fullStimPath
        End If
    End Sub

    ''' <summary>
    ''' Slot 7 handler, identical in flow to slot 1.
    ''' </summary>
    Private Sub ES7But_Click(sender As Object, e As RoutedEventArgs) Handles ES7But.Click
        Dim stimFileDialog As New Microsoft.Win32.OpenFileDialog
        stimFileDialog.Filter = ImageFileFilter

        If (stimFileDialog.ShowDialog() = True) Then

            Dim fullStimPath As String = stimFileDialog.FileName
            ES7path_lbl.Content = fullStimPath.Substring(fullStimPath.LastIndexOf("\") + 1, fullStimPath.Length - fullStimPath.LastIndexOf("\") - 1)
            Dim newStimBrush As New ImageBrush
            newStimBrush.ImageSource = New BitmapImage(New Uri(fullStimPath, UriKind.RelativeOrAbsolute))
            ES7Rect.Fill = newStimBrush
            My.Settings.ES7Path = fullStimPath
        End If
    End Sub

    ''' <summary>
    ''' Slot 8 handler, updating ES8path_lbl, ES8Rect and ES8Path.
    ''' </summary>
    Private Sub ES8But_Click(sender As Object, e As RoutedEventArgs) Handles ES8But.Click
        Dim stimFileDialog As New Microsoft.Win32.OpenFileDialog
        stimFileDialog.Filter = ImageFileFilter

        If (stimFileDialog.ShowDialog() = True) Then

            Dim fullStimPath As String = stimFileDialog.FileName
            ES8path_lbl.Content = fullStimPath.Substring(fullStimPath.LastIndexOf("\") + 1, fullStimPath.Length - fullStimPath.LastIndexOf("\") - 1)
            Dim newStimBrush As New ImageBrush
            newStimBrush.ImageSource = New BitmapImage(New Uri(fullStimPath, UriKind.RelativeOrAbsolute))
            ES8Rect.Fill = newStimBrush
            My.Settings.ES8Path = fullStimPath
        End If
    End Sub

    ''' <summary>
    ''' Slot 9 handler. A cancelled dialog keeps the slot's current picture and setting.
    ''' </summary>
    Private Sub ES9But_Click(sender As Object, e As RoutedEventArgs) Handles ES9But.Click
        Dim stimFileDialog As New Microsoft.Win32.OpenFileDialog
        stimFileDialog.Filter = ImageFileFilter

        If (stimFileDialog.ShowDialog() = True) Then

            Dim fullStimPath As String = stimFileDialog.FileName
            ES9path_lbl.Content = fullStimPath.Substring(fullStimPath.LastIndexOf("\") + 1, fullStimPath.Length - fullStimPath.LastIndexOf("\") - 1)
            Dim newStimBrush As New ImageBrush
            newStimBrush.ImageSource = New BitmapImage(New Uri(fullStimPath, UriKind.RelativeOrAbsolute))
            ES9Rect.Fill = newStimBrush
            My.Settings.ES9Path = fullStimPath
        End If
    End Sub

    ''' <summary>
    ''' Slot 10 handler, with the same last-backslash name extraction for its label.
    ''' </summary>
    Private Sub ES10But_Click(sender As Object, e As RoutedEventArgs) Handles ES10But.Click
        Dim stimFileDialog As New Microsoft.Win32.OpenFileDialog
        stimFileDialog.Filter = ImageFileFilter

        If (stimFileDialog.ShowDialog() = True) Then

            Dim fullStimPath As String = stimFileDialog.FileName
            ES10path_lbl.Content = fullStimPath.Substring(fullStimPath.LastIndexOf("\") + 1, fullStimPath.Length - fullStimPath.LastIndexOf("\") - 1)
            Dim newStimBrush As New ImageBrush
            newStimBrush.ImageSource = New BitmapImage(New Uri(fullStimPath, UriKind.RelativeOrAbsolute))
            ES10Rect.Fill = newStimBrush
            My.Settings.ES10Path = fullStimPath
        End If
    End Sub

    ''' <summary>
    ''' Slot 11 handler, writing the full chosen path to ES11Path.
    ''' </summary>
    Private Sub ES11But_Click(sender As Object, e As RoutedEventArgs) Handles ES11But.Click
        Dim stimFileDialog As New Microsoft.Win32.OpenFileDialog
        stimFileDialog.Filter = ImageFileFilter

        If (stimFileDialog.ShowDialog() = True) Then

            Dim fullStimPath As String = stimFileDialog.FileName
            ES11path_lbl.Content = fullStimPath.Substring(fullStimPath.LastIndexOf("\") + 1, fullStimPath.Length - fullStimPath.LastIndexOf("\") - 1)
            Dim newStimBrush As New ImageBrush
            newStimBrush.ImageSource = New BitmapImage(New Uri(fullStimPath, UriKind.RelativeOrAbsolute))
            ES11Rect.Fill = newStimBrush
            My.Settings.ES11Path = fullStimPath
        End If
    End Sub

    ''' <summary>
    ''' Slot 12 handler, the last slot handled in this part of the class.
    ''' </summary>
    Private Sub ES12But_Click(sender As Object, e As RoutedEventArgs) Handles ES12But.Click
        Dim stimFileDialog As New Microsoft.Win32.OpenFileDialog
        stimFileDialog.Filter = ImageFileFilter

        If (stimFileDialog.ShowDialog() = True) Then

            Dim fullStimPath As String = stimFileDialog.FileName
            ES12path_lbl.Content = fullStimPath.Substring(fullStimPath.LastIndexOf("\") + 1, fullStimPath.Length - fullStimPath.LastIndexOf("\") - 1)
            Dim newStimBrush As New ImageBrush
            newStimBrush.ImageSource = New BitmapImage(New Uri(fullStimPath, UriKind.RelativeOrAbsolute))
            ES12Rect.Fill = newStimBrush
            My.Settings.ES12Path = fullStimPath
        End If
    End Sub


End Class
