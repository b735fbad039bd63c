Imports System.IO
Imports Microsoft.Win32
Imports Phidget22
Imports Phidget22.Events
Imports System.Windows.Threading 'for timers
Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging

Partial Public Class Mem1
   Inherits System.Windows.Controls.Page

   'This handler allows the experiemnter to designate a folder full of bitmaps for interchangeable stimuli. The stimuli will be used to populate stimulus selection comboboxes on this screen.
   Private Sub but_stim_browse_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles but_stim_browse.Click
      'Clear out the stim browseboxes and card background browse boxes when changing the folder location of the stimuli. The reason why this is necessary is if you first browse a folder and fill the comboboxes with stimulus options, and then you browse a new folder with different stimuli (but maybe with similar names) then it's hard to tell whether the selected stimuli come from the first or second folder. Also, if image names are simliar, deciphering which of the two images a name refers to is very difficult. 
      cb_StimA.Items.Clear()
      cb_StimB.Items.Clear()
      cb_StimC.Items.Clear()
      cb_StimD.Items.Clear()
      cb_StimE.Items.Clear()
      cb_StimF.Items.Clear()
      cb_StimG.Items.Clear()
      cb_StimH.Items.Clear()
      cb_CardBack.Items.Clear()
      ' Clearing the boxes does not reset the previews, so each one is set back to its
      ' placeholder. Otherwise an image from the old folder would stay on screen.
      ThumbA.Fill = FindResource("brushA")
      ThumbB.Fill = FindResource("brushB")
      ThumbC.Fill = FindResource("brushC")
      ThumbD.Fill = FindResource("brushD")
      ThumbE.Fill = FindResource("brushE")
      ThumbF.Fill = FindResource("brushF")
      ThumbG.Fill = FindResource("brushG")
      ThumbH.Fill = FindResource("brushH")
      ThumbCard.Background = FindResource("cardbrush")

      ' The folder picker comes from Windows Forms, because WPF on this framework offers no folder
      ' dialog.
      Dim FolderDialog As New System.Windows.Forms.FolderBrowserDialog
      Dim result As System.Windows.Forms.DialogResult = FolderDialog.ShowDialog()
      Dim stimulusfolder As String = FolderDialog.SelectedPath 'Store the selected folder path to a variable
      If result <> System.Windows.Forms.DialogResult.OK Then stimulusfolder = My.Settings.m1 'keep the previous folder when no choice is made
      If String.IsNullOrEmpty(stimulusfolder) Then Exit Sub
      ' Every SelectionChanged handler joins this folder with the chosen file name, so it must be
      ' stored before the boxes are refilled. Without a choice the previous folder is kept.
      My.Settings.m1 = stimulusfolder
      lblstimfolderpath.Content = stimulusfolder 'Put the stimulus folder to a label so that experimenter can see which folder they've selected. 

      'Now load the stimus selection boxes with files
      Try
         Dim File As String
         For Each File In System.IO.Directory.GetFiles(stimulusfolder)
            ' Only the extension is tested, in lower case, so upper-case extensions are listed too.
            If IsPictureFile(File) Then 'if the file is a bitmap fill the combobox with its name
               ' GetFiles returns full paths, so only the part after the last backslash is kept.
               ' For "C:\stim\cat.png", LastIndexOf gives 7 and the length is 15, so Substring(8,
               ' 7) yields "cat.png". All nine boxes get the same list.
               cb_StimA.Items.Add(File.Substring(File.LastIndexOf("\") + 1, File.Length - File.LastIndexOf("\") - 1))
               cb_StimB.Items.Add(File.Substring(File.LastIndexOf("\") + 1, File.Length - File.LastIndexOf("\") - 1))
               cb_StimC.Items.Add(File.Substring(File.LastIndexOf("\") + 1, File.Length - File.LastIndexOf("\") - 1))
               cb_StimD.Items.Add(File.Substring(File.LastIndexOf("\") + 1, File.Length - File.LastIndexOf("\") - 1))
               cb_StimE.Items.Add(File.Substring(File.LastIndexOf("\") + 1, File.Length - File.LastIndexOf("\") - 1))
               cb_StimF.Items.Add(File.Substring(File.LastIndexOf("\") + 1, File.Length - File.LastIndexOf("\") - 1))
               cb_StimG.Items.Add(File.Substring(File.LastIndexOf("\") + 1, File.Length - File.LastIndexOf("\") - 1))
               cb_StimH.Items.Add(File.Substring(File.LastIndexOf("\") + 1, File.Length - File.LastIndexOf("\") - 1))
               cb_CardBack.Items.Add(File.Substring(File.LastIndexOf("\") + 1, File.Length - File.LastIndexOf("\") - 1))
            End If
         Next File
      Catch ex As Exception
         'tell the experimenter that the folder could not be read
         System.Windows.MessageBox.Show(ex.Message)
      End Try
   End Sub

   'The following handler displays the selected bitmap in the stimulus selection box. The way the selection comboboxes work are that they contain a list of file names from a folder. Once an item is selected, the ImageBrush of a rectangle on this screen is set to the item. For instance, this form handles changing the combobox selection that is related to stimulus A, so upon selecting a file name, the ImageBrush of the thumbnail for stimulus A is changed.
   'The file name is put together by looking at the directory we previously specified. (stimulusfolder string) and adding to it the name of the file that currently is selected in the combobox. If the file exists, the brush fill of the rectangle is set to the image defined by the file name.
   Private Sub cb_StimA_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_StimA.SelectionChanged
      ' SelectedItem is Nothing after the box is cleared. The path then ends in "\" and names no
      ' file, so the placeholder branch runs.
      Dim ImagePath As String = My.Settings.m1 & "\" & cb_StimA.SelectedItem
      Dim MyBrush = New ImageBrush()
      If My.Computer.FileSystem.FileExists(ImagePath) Then 'if file exists, fill rectangle fill brush with file name
         ' The Uri has to be absolute, which holds only while My.Settings.m1 holds a full folder
         ' path.
         Dim Img = New BitmapImage(New Uri(ImagePath, UriKind.Absolute))
         MyBrush.ImageSource = Img
         ThumbA.Fill = MyBrush
      Else
         ThumbA.Fill = FindResource("brushA") 'If no bitmap file
      End If
      ' Only the file name is saved, not the full path. It gives the right file only together with
      ' the folder saved in My.Settings.m1. It is saved even when the file was not found.
      My.Settings.m1_StimAPath = cb_StimA.SelectedItem
   End Sub

   'same as A
   Private Sub cb_StimB_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_StimB.SelectionChanged
      Dim ImagePath As String = My.Settings.m1 & "\" & cb_StimB.SelectedItem
      Dim MyBrush = New ImageBrush()
      If My.Computer.FileSystem.FileExists(ImagePath) Then
         Dim Img = New BitmapImage(New Uri(ImagePath, UriKind.Absolute))
         MyBrush.ImageSource = Img
         ThumbB.Fill = MyBrush
      Else
         ThumbB.Fill = FindResource("brushB")
      End If
      My.Settings.m1_StimBPath = cb_StimB.SelectedItem
   End Sub

   'same as A
   Private Sub cb_StimC_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_StimC.SelectionChanged
      Dim ImagePath As String = My.Settings.m1 & "\" & cb_StimC.SelectedItem
      Dim MyBrush = New ImageBrush()
      If My.Computer.FileSystem.FileExists(ImagePath) Then
         Dim Img = New BitmapImage(New Uri(ImagePath, UriKind.Absolute))
         MyBrush.ImageSource = Img
         ThumbC.Fill = MyBrush
      Else
         ThumbC.Fill = FindResource("brushC")
      End If
      My.Settings.m1_StimCPath = cb_StimC.SelectedItem
   End Sub

   Private Sub cb_StimD_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_StimD.SelectionChanged
      Dim ImagePath As String = My.Settings.m1 & "\" & cb_StimD.SelectedItem
      Dim MyBrush = New ImageBrush()
      If My.Computer.FileSystem.FileExists(ImagePath) Then
         Dim Img = New BitmapImage(New Uri(ImagePath, UriKind.Absolute))
         MyBrush.ImageSource = Img
         ThumbD.Fill = MyBrush
      Else
         ThumbD.Fill = FindResource("brushD")
      End If
      My.Settings.m1_StimDPath = cb_StimD.SelectedItem
   End Sub

   Private Sub cb_StimE_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_StimE.SelectionChanged
      Dim ImagePath As String = My.Settings.m1 & "\" & cb_StimE.SelectedItem
      Dim MyBrush = New ImageBrush()
      If My.Computer.FileSystem.FileExists(ImagePath) Then
         Dim Img = New BitmapImage(New Uri(ImagePath, UriKind.Absolute))
         MyBrush.ImageSource = Img
         ThumbE.Fill = MyBrush
      Else
         ThumbE.Fill = FindResource("brushE")
      End If
      My.Settings.m1_StimEPath = cb_StimE.SelectedItem
   End Sub

   Private Sub cb_StimF_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_StimF.SelectionChanged
      Dim ImagePath As String = My.Settings.m1 & "\" & cb_StimF.SelectedItem
      Dim MyBrush = New ImageBrush()
      If My.Computer.FileSystem.FileExists(ImagePath) Then
         Dim Img = New BitmapImage(New Uri(ImagePath, UriKind.Absolute))
         MyBrush.ImageSource = Img
         ThumbF.Fill = MyBrush
      Else
         ThumbF.Fill = FindResource("brushF")
      End If
      My.Settings.m1_StimFPath = cb_StimF.SelectedItem
   End Sub

   Private Sub cb_StimG_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_StimG.SelectionChanged
      Dim ImagePath As String = My.Settings.m1 & "\" & cb_StimG.SelectedItem
      Dim MyBrush = New ImageBrush()
      If My.Computer.FileSystem.FileExists(ImagePath) Then
         Dim Img = New BitmapImage(New Uri(ImagePath, UriKind.Absolute))
         MyBrush.ImageSource = Img
         ThumbG.Fill = MyBrush
      Else
         ThumbG.Fill = FindResource("brushG")
      End If
      My.Settings.m1_StimGPath = cb_StimG.SelectedItem
   End Sub

   Private Sub cb_StimH_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_StimH.SelectionChanged
      Dim ImagePath As String = My.Settings.m1 & "\" & cb_StimH.SelectedItem
      Dim MyBrush = New ImageBrush()
      If My.Computer.FileSystem.FileExists(ImagePath) Then
         Dim Img = New BitmapImage(New Uri(ImagePath, UriKind.Absolute))
         MyBrush.ImageSource = Img
         ThumbH.Fill = MyBrush
      Else
         ThumbH.Fill = FindResource("brushH")
      End If
      My.Settings.m1_StimHPath = cb_StimH.SelectedItem
   End Sub

   'This handler displays the selected bitmap as background for the card selection rectangle. The way the selection comboboxes work are that they contain a list of file names from a folder. Once an item is selected, the background brush of the card thumbnail on this screen is set to the item.
   'The file name is put together by looking at the directory we previously specified. (stimulusfolder string) and adding to it the name of the file that currently is selected in the combobox. If the file exists, the background brush is set to the image defined by the file name.
   Private Sub cb_CardBack_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_CardBack.SelectionChanged
      Dim ImagePath As String = My.Settings.m1 & "\" & cb_CardBack.SelectedItem
      Dim MyBrush = New ImageBrush()
      If My.Computer.FileSystem.FileExists(ImagePath) Then
         Dim Img = New BitmapImage(New Uri(ImagePath, UriKind.Absolute))
         MyBrush.ImageSource = Img
         ThumbCard.Background = MyBrush
      Else
         ' The card preview takes its image through Background rather than Fill, so its
         ' placeholder is a separate "cardbrush" resource.
         Me.ThumbCard.Background = Me.FindResource("cardbrush")
      End If
      My.Settings.m1_StimCardpath = cb_CardBack.SelectedItem
   End Sub

   ''' <summary>
   ''' Only the lists are emptied. My.Settings.m1 and the folder label keep the last folder, so a
   ''' later selection still resolves against it.
   ''' </summary>
   Private Sub but_stim_reset_Click(sender As Object, e As RoutedEventArgs) Handles but_stim_reset.Click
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

   Private Sub cb_CardNum_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_CardNum.SelectionChanged
   End Sub

   ''' <summary>
   ''' The handler is attached to KeyUp, so every action here fires when the key is released, not
   ''' when it is pressed.
   ''' </summary>
   Private Sub Form12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.KeyUp
      Select Case e.Key
         Case Key.T, Key.P

            ' Marking T and P handled stops the routed key event from going on to other handlers.
            e.Handled = True
         Case Key.Q
            ' Shutdown ends the whole application, not just this page, and there is no
            ' confirmation step.
            Application.Current.Shutdown()
         Case Key.B
            e.Handled = True
         Case Key.S


         Case Key.R

      End Select
   End Sub


End Class
