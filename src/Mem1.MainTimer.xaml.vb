' Refreshes the Mem1 page's on-screen state from its shared fields each time maintimer runs. It
' first converts separators in the date and time strings, then copies stopwatch readings, trial
' counters, memory counts, match and flip counts and the eight visibility flags into labels. Next
' it reads the letter A to H held in each of four location labels and loads a picture into the
' matching image brush, either the file chosen in that letter's stimulus combo box or a bundled
' default. Last it sets the card-back picture on the eight card borders. Nothing is accumulated
' between calls, so each call redraws from whatever the fields hold at that moment.
Imports System.Windows.Controls
Imports System.Windows.Media.Imaging
Imports Phidget22
Imports Microsoft.Win32

Partial Public Class Mem1
    Inherits Page

    ''' <summary>
    ''' Takes no arguments and returns nothing; every input is a page field, control or setting, and
    ''' every output is a label, brush or field written in place. A new BitmapImage is created for
    ''' each matched location and for a chosen card back on every call.
    ''' </summary>
    Private Sub maintimer()
        'handles main timer events
        datestring = datestring.Replace("/", "-")
        ' Spaces are removed before colons become dashes, so a value such as 10:05:30 AM ends as
        ' 10-05-30AM.
        TimeString = TimeString.Replace(" ", "")
        TimeString = TimeString.Replace(":", "-")
        ' Both labels receive the same text, the converted date and mytimestring joined by an at
        ' sign.
        lblDateTimeString.Content = datestring & "@" & mytimestring
        lbldbtimestring.Content = datestring & "@" & mytimestring
        ' Stopwatch readings are shown in whole milliseconds; they keep rising while the
        ' stopwatches run but the labels change only when this method is called, so they can lag
        ' the true value by up to one call interval.
        lblRT.Content = ResponseWatch.ElapsedMilliseconds
        ' The configured inter-trial interval is read straight from its numeric control, so it can
        ' be compared with the ITI stopwatch reading on the next line.
        lblITI.Content = NUDITI.Value
        lblITIcounter.Content = ITIWatch.ElapsedMilliseconds
        lbltrialnum.Content = trial
        lblSubject.Content = subject.Text
        ' In Set mode the trial-count control is overwritten from My.Settings.m1_TrialNum on every
        ' call, so a value typed into NUDTRIAL is replaced until the mode changes, and
        ' QueCurrentTrial is kept equal to trial. In any other mode the trial setting label shows
        ' NA and QueCurrentTrial is left untouched.
        If SessionMode = "Set" Then
            NUDTRIAL.Value = My.Settings.m1_TrialNum
            lbltrialsetting.Content = NUDTRIAL.Value
            QueCurrentTrial = trial
        Else
            lbltrialsetting.Content = "NA"
        End If
        ' Memory counts, match number and flip count are only read here; this method never changes
        ' them.
        lblMemcountA.Content = MemCountA
        lblMemcountB.Content = MemCountB
        lblMemcountC.Content = MemCountC
        lblMemcountD.Content = MemCountD
        lblMatchNum.Content = MatchNum
        lblFlipCount.Content = FlipCount

        ' The eight visibility flags, two for each location letter A to D, are echoed unchanged,
        ' one per label.
        lblA1Vis.Content = A1visflag
        lblA2Vis.Content = A2visflag
        lblB1Vis.Content = B1visflag
        lblB2Vis.Content = B2visflag
        lblC1Vis.Content = C1visflag
        lblC2Vis.Content = C2visflag
        lblD1Vis.Content = D1visflag
        lblD2Vis.Content = D2visflag


        '______________________________________________________________________________________
        'location A1
        Select Case lblA1Con.Content
            ' The letter in lblA1Con picks which stimulus combo box supplies the picture for
            ' image1. Content is compared as a string through late binding; if it holds anything
            ' other than A to H, including Nothing, no case runs and image1 keeps the picture from
            ' an earlier call.
            Case "A"

                ' The path is the folder in My.Settings.m1 joined with the selected file name; New
                ' Uri requires an absolute path, so a relative folder setting would make the Uri
                ' constructor throw.
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimA.SelectedItem
                ' SelectedItem is an Object, and Visual Basic treats Nothing as equal to an empty
                ' string in this comparison, so no selection and an empty entry both fall to the
                ' bundled default.
                If cb_StimA.SelectedItem <> "" Then

                    ' If a file name is selected but the file is missing from the folder, the
                    ' brush is left unchanged instead of falling back to the default, so the
                    ' previous picture stays visible.
                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        image1.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    ' The fallback uses a relative Uri that WPF resolves against the application,
                    ' so each letter has its own bundled picture named after it.
                    image1.ImageSource = New BitmapImage(New Uri("Stimuli/A.png", UriKind.Relative))

                End If
            ' Cases B to H repeat the A logic with their own combo box and bundled picture; a
            ' change to one case usually has to be made in all eight cases and in all four
            ' location blocks.
            Case "B"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimB.SelectedItem
                If cb_StimB.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        image1.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    image1.ImageSource = New BitmapImage(New Uri("Stimuli/B.png", UriKind.Relative))

                End If
            Case "C"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimC.SelectedItem
                If cb_StimC.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        image1.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    image1.ImageSource = New BitmapImage(New Uri("Stimuli/C.png", UriKind.Relative))

                End If
            Case "D"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimD.SelectedItem
                If cb_StimD.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        image1.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    image1.ImageSource = New BitmapImage(New Uri("Stimuli/D.png", UriKind.Relative))

                End If
            ' Letters E to H are valid here although only four locations are drawn in this method,
            ' so a location label may hold any of eight stimulus letters.
            Case "E"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimE.SelectedItem
                If cb_StimE.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        image1.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    image1.ImageSource = New BitmapImage(New Uri("Stimuli/E.png", UriKind.Relative))

                End If
            Case "F"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimF.SelectedItem
                If cb_StimF.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        image1.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    image1.ImageSource = New BitmapImage(New Uri("Stimuli/F.png", UriKind.Relative))

                End If
            Case "G"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimG.SelectedItem
                If cb_StimG.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        image1.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    image1.ImageSource = New BitmapImage(New Uri("Stimuli/G.png", UriKind.Relative))

                End If
            Case "H"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimH.SelectedItem
                If cb_StimH.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        image1.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    image1.ImageSource = New BitmapImage(New Uri("Stimuli/H.png", UriKind.Relative))

                End If

        End Select
        '______________________________________________________________________________________
        'location B1
        Select Case lblB1Con.Content
            ' Location B1 follows the same letter-to-picture rules as A1, driven by lblB1Con and
            ' writing to image2; the two brushes are independent, so two locations can show the
            ' same stimulus.
            Case "A"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimA.SelectedItem
                If cb_StimA.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        image2.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    image2.ImageSource = New BitmapImage(New Uri("Stimuli/A.png", UriKind.Relative))

                End If
            Case "B"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimB.SelectedItem
                If cb_StimB.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        image2.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    image2.ImageSource = New BitmapImage(New Uri("Stimuli/B.png", UriKind.Relative))

                End If
            Case "C"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimC.SelectedItem
                If cb_StimC.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        image2.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    image2.ImageSource = New BitmapImage(New Uri("Stimuli/C.png", UriKind.Relative))

                End If
            Case "D"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimD.SelectedItem
                If cb_StimD.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        image2.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    image2.ImageSource = New BitmapImage(New Uri("Stimuli/D.png", UriKind.Relative))

                End If
            Case "E"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimE.SelectedItem
                If cb_StimE.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        image2.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    image2.ImageSource = New BitmapImage(New Uri("Stimuli/E.png", UriKind.Relative))

                End If
            Case "F"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimF.SelectedItem
                If cb_StimF.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        image2.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    image2.ImageSource = New BitmapImage(New Uri("Stimuli/F.png", UriKind.Relative))

                End If
            Case "G"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimG.SelectedItem
                If cb_StimG.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        image2.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    image2.ImageSource = New BitmapImage(New Uri("Stimuli/G.png", UriKind.Relative))

                End If
            Case "H"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimH.SelectedItem
                If cb_StimH.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        image2.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    image2.ImageSource = New BitmapImage(New Uri("Stimuli/H.png", UriKind.Relative))

                End If

        End Select

        '______________________________________________________________________________________
        'location C1

        Select Case lblC1Con.Content
            ' Location C1 applies the same rules from lblC1Con to Image3; an unmatched letter
            ' likewise leaves Image3 unchanged.
            Case "A"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimA.SelectedItem
                If cb_StimA.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        Image3.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    Image3.ImageSource = New BitmapImage(New Uri("Stimuli/A.png", UriKind.Relative))

                End If
            Case "B"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimB.SelectedItem
                If cb_StimB.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        Image3.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    Image3.ImageSource = New BitmapImage(New Uri("Stimuli/B.png", UriKind.Relative))

                End If
            Case "C"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimC.SelectedItem
                If cb_StimC.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        Image3.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    Image3.ImageSource = New BitmapImage(New Uri("Stimuli/C.png", UriKind.Relative))

                End If
            Case "D"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimD.SelectedItem
                If cb_StimD.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        Image3.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    Image3.ImageSource = New BitmapImage(New Uri("Stimuli/D.png", UriKind.Relative))

                End If
            Case "E"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimE.SelectedItem
                If cb_StimE.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        Image3.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    Image3.ImageSource = New BitmapImage(New Uri("Stimuli/E.png", UriKind.Relative))

                End If
            Case "F"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimF.SelectedItem
                If cb_StimF.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        Image3.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    Image3.ImageSource = New BitmapImage(New Uri("Stimuli/F.png", UriKind.Relative))

                End If
            Case "G"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimG.SelectedItem
                If cb_StimG.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        Image3.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    Image3.ImageSource = New BitmapImage(New Uri("Stimuli/G.png", UriKind.Relative))

                End If
            Case "H"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimH.SelectedItem
                If cb_StimH.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        Image3.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    Image3.ImageSource = New BitmapImage(New Uri("Stimuli/H.png", UriKind.Relative))

                End If
        End Select

        '______________________________________________________________________________________
        'location D1

        Select Case lblD1Con.Content

            ' Location D1 completes the four brushes, writing to image4 from lblD1Con under the
            ' same rules.
            Case "A"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimA.SelectedItem
                If cb_StimA.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        image4.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    image4.ImageSource = New BitmapImage(New Uri("Stimuli/A.png", UriKind.Relative))

                End If
            Case "B"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimB.SelectedItem
                If cb_StimB.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        image4.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    image4.ImageSource = New BitmapImage(New Uri("Stimuli/B.png", UriKind.Relative))

                End If

            Case "C"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimC.SelectedItem
                If cb_StimC.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        image4.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    image4.ImageSource = New BitmapImage(New Uri("Stimuli/C.png", UriKind.Relative))

                End If

            Case "D"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimD.SelectedItem
                If cb_StimD.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        image4.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    image4.ImageSource = New BitmapImage(New Uri("Stimuli/D.png", UriKind.Relative))

                End If

            Case "E"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimE.SelectedItem
                If cb_StimE.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        image4.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    image4.ImageSource = New BitmapImage(New Uri("Stimuli/E.png", UriKind.Relative))

                End If
            Case "F"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimF.SelectedItem
                If cb_StimF.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        image4.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    image4.ImageSource = New BitmapImage(New Uri("Stimuli/F.png", UriKind.Relative))

                End If

            Case "G"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimG.SelectedItem
                If cb_StimG.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        image4.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    image4.ImageSource = New BitmapImage(New Uri("Stimuli/G.png", UriKind.Relative))

                End If
            Case "H"
                Dim chosenpic As String = My.Settings.m1 & "\" & cb_StimH.SelectedItem
                If cb_StimH.SelectedItem <> "" Then

                    If My.Computer.FileSystem.FileExists(chosenpic) Then
                        image4.ImageSource = New BitmapImage(New Uri(chosenpic))

                    End If
                Else
                    image4.ImageSource = New BitmapImage(New Uri("Stimuli/H.png", UriKind.Relative))

                End If

        End Select


        ' The card back is applied after the four stimulus brushes and does not depend on them. An
        ' empty or absent selection restores the cardbrush resource, while a selected file that
        ' does not exist leaves every border as it is.
        If cb_CardBack.SelectedItem <> "" Then
            Dim chosenpic As String = My.Settings.m1 & "\" & cb_CardBack.SelectedItem
            If My.Computer.FileSystem.FileExists(chosenpic) Then

                ' cardimage is one brush assigned to all eight borders, so they share a single
                ' instance and a later change to its ImageSource shows on every border at once.
                cardimage.ImageSource = New BitmapImage(New Uri(chosenpic))
                Border1.Background = cardimage
                Border2.Background = cardimage
                Border3.Background = cardimage
                Border4.Background = cardimage
                Border5.Background = cardimage
                Border6.Background = cardimage
                Border7.Background = cardimage
                Border8.Background = cardimage

            End If
        Else
            ' FindResource searches the element tree and application resources and throws if
            ' cardbrush is not found, so that key must stay defined for this branch to run.
            Border1.Background = FindResource("cardbrush")
            Border2.Background = FindResource("cardbrush")
            Border3.Background = FindResource("cardbrush")
            Border4.Background = FindResource("cardbrush")
            Border5.Background = FindResource("cardbrush")
            Border6.Background = FindResource("cardbrush")
            Border7.Background = FindResource("cardbrush")
            Border8.Background = FindResource("cardbrush")
            ' ThumbCard receives the default brush only in this branch; the custom picture branch
            ' above does not touch it, so it keeps its earlier background when a card-back file is
            ' chosen.
            ThumbCard.Background = FindResource("cardbrush")
        End If
    End Sub

End Class
