Imports System.Windows.Markup
Imports System
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports Phidget22
Imports Phidget22.Events
Partial Public Class ViewMore
    Inherits Page


    ''' <summary>
    ''' Fills up to eight picture panels for the trial set whose letter starts lblchoice. The
    ''' checked Rb button decides how many panels are filled. For each panel k it takes line k of
    ''' that set's list, shows the whole line in lblslide k, builds the path from lblstimpath plus
    ''' the file name on that line, and paints RectS k with that image. Panels above the chosen count
    ''' are not touched, so they keep whatever fill an earlier call gave them.
    ''' </summary>
    Private Sub setslides()
        ' A fresh brush is made for every panel on every call, whatever the count. Brushes for
        ' panels above the chosen count are simply never assigned.
        Dim myBrushS1 As New ImageBrush()
        ' Each brush is a local of this method. After the call, a brush is reachable only if some
        ' rectangle's Fill holds it. Assigning a new brush, instead of changing ImageSource on the
        ' brush already in RectS2.Fill, means the brush the rectangle held before is replaced
        ' whole and is itself left unchanged. A brush that no block assigns is simply dropped when
        ' the method returns. Creating all eight up front therefore costs a few objects per call
        ' and has no visible effect.
        Dim myBrushS2 As New ImageBrush()
        Dim myBrushS3 As New ImageBrush()
        Dim myBrushS4 As New ImageBrush()
        ' myBrushS5 to myBrushS8 reach the screen only through the five- to eight-panel blocks.
        ' With only Rb1 checked, seven of the eight brushes built here never get an ImageSource
        ' and never reach a rectangle. With only Rb4 checked, myBrushS5 to myBrushS8 stay empty
        ' and are discarded.
        Dim myBrushS5 As New ImageBrush()
        Dim myBrushS6 As New ImageBrush()
        Dim myBrushS7 As New ImageBrush()
        ' myBrushS8 is given an image only in the Rb8 block, and RectS8 is filled nowhere else in
        ' this method. With any smaller count, RectS8 keeps whatever it showed before this call.
        Dim myBrushS8 As New ImageBrush()

        ' IsChecked is a nullable Boolean. Comparing it with True makes a button in the third,
        ' unset state count as unchecked. The eight If blocks are not chained, so every checked
        ' button runs its own block, and a later block rewrites the same labels, fields and
        ' rectangles.
        If Rb1.IsChecked = True Then
            ' Only the first character of lblchoice decides the set, so anything after it is
            ' ignored. If that character is not one of A to T, no case runs. The labels then keep
            ' their earlier text, and the paths below are rebuilt from those old names.
            Select Case Mid(lblchoice.Content, 1, 1)
                ' Select Case compares the one-character string from Mid with each literal in turn
                ' and runs only the first match. Worked case: lblchoice.Content = "D12" gives
                ' Mid(..., 1, 1) = "D", so only the D case runs and only tbD_Mixed is read. An
                ' empty lblchoice makes Mid return an empty string, which equals none of the
                ' literals. The block then goes straight on to the path step with every label as
                ' it was.
                Case "A"
                    ' Split cuts on line feeds only, and index 0 is skipped on purpose, so the
                    ' first line of the list never reaches a panel. Panel k always reads line k.
                    ' For this block the list needs at least 2 pieces (index 0 and 1). With fewer,
                    ' the index throws IndexOutOfRangeException.
                    lblslide1.Content = tbA_Mixed.Text.Split(vbLf)(1)
                ' Only the list whose letter matched is split. The other nineteen tb…_Mixed boxes
                ' are not read in this block, so they can be empty or short without any effect
                ' here. An empty matched list still splits into one piece, an empty string at
                ' index 0, so index 1 is missing and the read throws.
                Case "B"
                    lblslide1.Content = tbB_Mixed.Text.Split(vbLf)(1)
                Case "C"
                    lblslide1.Content = tbC_Mixed.Text.Split(vbLf)(1)
                Case "D"
                    lblslide1.Content = tbD_Mixed.Text.Split(vbLf)(1)
                Case "E"
                    lblslide1.Content = tbE_Mixed.Text.Split(vbLf)(1)
                Case "F"
                    lblslide1.Content = tbF_Mixed.Text.Split(vbLf)(1)
                Case "G"
                    lblslide1.Content = tbG_Mixed.Text.Split(vbLf)(1)
                Case "H"
                    lblslide1.Content = tbH_Mixed.Text.Split(vbLf)(1)
                Case "I"
                    lblslide1.Content = tbI_Mixed.Text.Split(vbLf)(1)
                Case "J"
                    lblslide1.Content = tbJ_Mixed.Text.Split(vbLf)(1)
                Case "K"
                    lblslide1.Content = tbK_Mixed.Text.Split(vbLf)(1)
                Case "L"
                    lblslide1.Content = tbL_Mixed.Text.Split(vbLf)(1)
                Case "M"
                    lblslide1.Content = tbM_Mixed.Text.Split(vbLf)(1)
                Case "N"
                    lblslide1.Content = tbN_Mixed.Text.Split(vbLf)(1)
                Case "O"
                    lblslide1.Content = tbO_Mixed.Text.Split(vbLf)(1)
                Case "P"
                    lblslide1.Content = tbP_Mixed.Text.Split(vbLf)(1)
                Case "Q"
                    lblslide1.Content = tbQ_Mixed.Text.Split(vbLf)(1)
                Case "R"
                    lblslide1.Content = tbR_Mixed.Text.Split(vbLf)(1)
                Case "S"
                    lblslide1.Content = tbS_Mixed.Text.Split(vbLf)(1)
                Case "T"
                    ' T is the last letter with a case. A choice that starts with U or a later
                    ' letter, a digit or a space matches nothing, the same as an empty choice.
                    lblslide1.Content = tbT_Mixed.Text.Split(vbLf)(1)
            End Select

            ' The whole line is the file name; Trim drops the CR that the Lf split leaves.
            Slide1 = lblstimpath.Content & "\" & lblslide1.Content.Trim()

            ' The folder comes from the folder dialog, so the path is absolute.
            myBrushS1.ImageSource = New BitmapImage(New Uri(Slide1, UriKind.Absolute))

            ' All images in a block are loaded before any rectangle is repainted. If a load
            ' throws, no panel shows a mix of old and new pictures, but the labels and Slide
            ' fields already hold the new names.
            RectS1.Fill = myBrushS1

        End If
        ' Two-panel block. Each If repeats the full read, build, load and fill steps for its count
        ' rather than sharing the earlier block's work. A change to the path rule or the line
        ' offset therefore has to be made in all eight blocks.
        If Rb2.IsChecked = True Then
            ' Same set choice as the one-panel block. An unknown first letter leaves lblslide1 and
            ' lblslide2 unchanged.
            Select Case Mid(lblchoice.Content, 1, 1)
                ' Worked split for the two-panel block: tbA_Mixed.Text = "top" & vbCrLf & "a.png"
                ' & vbCrLf & "b.png" splits on vbLf into three pieces: "top" & vbCr, "a.png" &
                ' vbCr and "b.png". Index 1 goes to lblslide1 and index 2 to lblslide2. The first
                ' label therefore shows a trailing carriage return, and the second, being the last
                ' line, has none.
                Case "A"
                    lblslide1.Content = tbA_Mixed.Text.Split(vbLf)(1)
                    ' Each read calls Split again on the whole text instead of indexing one saved
                    ' array. Nothing between the two reads changes the box, so the result is the
                    ' same as one split. With a list of exactly two pieces, the read for lblslide1
                    ' succeeds and this read throws. lblslide1 then names the new set while
                    ' lblslide2 still holds its old text.
                    lblslide2.Content = tbA_Mixed.Text.Split(vbLf)(2)
                Case "B"
                    lblslide1.Content = tbB_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbB_Mixed.Text.Split(vbLf)(2)
                Case "C"
                    lblslide1.Content = tbC_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbC_Mixed.Text.Split(vbLf)(2)
                Case "D"
                    lblslide1.Content = tbD_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbD_Mixed.Text.Split(vbLf)(2)
                Case "E"
                    lblslide1.Content = tbE_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbE_Mixed.Text.Split(vbLf)(2)
                Case "F"
                    lblslide1.Content = tbF_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbF_Mixed.Text.Split(vbLf)(2)
                Case "G"
                    lblslide1.Content = tbG_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbG_Mixed.Text.Split(vbLf)(2)
                Case "H"
                    lblslide1.Content = tbH_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbH_Mixed.Text.Split(vbLf)(2)
                Case "I"
                    lblslide1.Content = tbI_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbI_Mixed.Text.Split(vbLf)(2)
                Case "J"
                    lblslide1.Content = tbJ_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbJ_Mixed.Text.Split(vbLf)(2)
                Case "K"
                    lblslide1.Content = tbK_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbK_Mixed.Text.Split(vbLf)(2)
                Case "L"
                    lblslide1.Content = tbL_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbL_Mixed.Text.Split(vbLf)(2)
                Case "M"
                    lblslide1.Content = tbM_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbM_Mixed.Text.Split(vbLf)(2)
                Case "N"
                    lblslide1.Content = tbN_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbN_Mixed.Text.Split(vbLf)(2)
                Case "O"
                    lblslide1.Content = tbO_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbO_Mixed.Text.Split(vbLf)(2)
                Case "P"
                    lblslide1.Content = tbP_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbP_Mixed.Text.Split(vbLf)(2)
                Case "Q"
                    lblslide1.Content = tbQ_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbQ_Mixed.Text.Split(vbLf)(2)
                Case "R"
                    lblslide1.Content = tbR_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbR_Mixed.Text.Split(vbLf)(2)
                Case "S"
                    lblslide1.Content = tbS_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbS_Mixed.Text.Split(vbLf)(2)
                Case "T"
                    lblslide1.Content = tbT_Mixed.Text.Split(vbLf)(1)
                    ' Both reads in this case come from tbT_Mixed. When a case completes, the
                    ' labels it wrote therefore come from one list, never from two.
                    lblslide2.Content = tbT_Mixed.Text.Split(vbLf)(2)
            End Select

            ' Slide1 and Slide2 are not declared in this method, so the paths built here stay in
            ' place after the call returns.
            Slide1 = lblstimpath.Content & "\" & lblslide1.Content.Trim()
            ' Worked path: lblstimpath.Content = "C:\stim" and lblslide2 holding "b.png" & vbCr
            ' give "C:\stim\b.png", because Trim removes the carriage return. Content is typed
            ' Object, so & turns it into text and Trim is called late-bound on the label's value.
            ' If the folder text already ends in a backslash, the joined path has two backslashes
            ' in a row.
            Slide2 = lblstimpath.Content & "\" & lblslide2.Content.Trim()

            ' Each load uses the file name on the label's line.
            myBrushS1.ImageSource = New BitmapImage(New Uri(Slide1, UriKind.Absolute))
            ' New Uri with UriKind.Absolute throws UriFormatException when the joined text is not
            ' in an absolute form, for example when the folder text is a relative path such as
            ' "stim". That throw leaves the method before either fill below. The rectangles keep
            ' their pictures, and no later block in this call runs.
            myBrushS2.ImageSource = New BitmapImage(New Uri(Slide2, UriKind.Absolute))

            ' Rectangles 3 to 8 keep their previous fill when only two panels are chosen.
            RectS1.Fill = myBrushS1
            RectS2.Fill = myBrushS2

        End If
        ' Three-panel block. The chosen list must split into at least 4 pieces. Worked failure:
        ' "top" & vbLf & "a.png" & vbLf & "b.png" gives 3 pieces. lblslide1 and lblslide2 are set,
        ' the read of index 3 throws IndexOutOfRangeException, and no Slide field, brush or
        ' rectangle in this block changes.
        If Rb3.IsChecked = True Then
            ' The first letter is taken again in each block rather than once at the top. Nothing
            ' in this method writes lblchoice, so every block that runs picks the same list.
            Select Case Mid(lblchoice.Content, 1, 1)
                Case "A"
                    lblslide1.Content = tbA_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbA_Mixed.Text.Split(vbLf)(2)
                    ' When the list text ends in a line feed, its last piece is an empty string.
                    ' With "top" & vbLf & "a" & vbLf & "b" & vbLf, index 3 exists but is empty.
                    ' lblslide3 becomes blank, and Slide3 ends in the bare backslash after the
                    ' folder, with no file name.
                    lblslide3.Content = tbA_Mixed.Text.Split(vbLf)(3)
                Case "B"
                    lblslide1.Content = tbB_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbB_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbB_Mixed.Text.Split(vbLf)(3)
                Case "C"
                    lblslide1.Content = tbC_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbC_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbC_Mixed.Text.Split(vbLf)(3)
                Case "D"
                    lblslide1.Content = tbD_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbD_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbD_Mixed.Text.Split(vbLf)(3)
                Case "E"
                    lblslide1.Content = tbE_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbE_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbE_Mixed.Text.Split(vbLf)(3)
                Case "F"
                    lblslide1.Content = tbF_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbF_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbF_Mixed.Text.Split(vbLf)(3)
                Case "G"
                    lblslide1.Content = tbG_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbG_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbG_Mixed.Text.Split(vbLf)(3)
                Case "H"
                    lblslide1.Content = tbH_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbH_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbH_Mixed.Text.Split(vbLf)(3)
                Case "I"
                    lblslide1.Content = tbI_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbI_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbI_Mixed.Text.Split(vbLf)(3)
                Case "J"
                    lblslide1.Content = tbJ_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbJ_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbJ_Mixed.Text.Split(vbLf)(3)
                Case "K"
                    lblslide1.Content = tbK_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbK_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbK_Mixed.Text.Split(vbLf)(3)
                Case "L"
                    lblslide1.Content = tbL_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbL_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbL_Mixed.Text.Split(vbLf)(3)
                Case "M"
                    lblslide1.Content = tbM_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbM_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbM_Mixed.Text.Split(vbLf)(3)
                Case "N"
                    lblslide1.Content = tbN_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbN_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbN_Mixed.Text.Split(vbLf)(3)
                Case "O"
                    lblslide1.Content = tbO_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbO_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbO_Mixed.Text.Split(vbLf)(3)
                Case "P"
                    lblslide1.Content = tbP_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbP_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbP_Mixed.Text.Split(vbLf)(3)
                Case "Q"
                    lblslide1.Content = tbQ_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbQ_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbQ_Mixed.Text.Split(vbLf)(3)
                Case "R"
                    lblslide1.Content = tbR_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbR_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbR_Mixed.Text.Split(vbLf)(3)
                Case "S"
                    lblslide1.Content = tbS_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbS_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbS_Mixed.Text.Split(vbLf)(3)
                Case "T"
                    lblslide1.Content = tbT_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbT_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbT_Mixed.Text.Split(vbLf)(3)
            End Select

            ' Paths are built from the labels just written, not from the list text, so any label
            ' content left from an earlier call is what gets loaded.
            Slide1 = lblstimpath.Content & "\" & lblslide1.Content.Trim()
            Slide2 = lblstimpath.Content & "\" & lblslide2.Content.Trim()
            ' Slide3 is set only by the blocks for three or more panels. With only Rb1 or Rb2
            ' checked, it keeps the path from the last call that got this far.
            Slide3 = lblstimpath.Content & "\" & lblslide3.Content.Trim()

            ' Three images are loaded before any fill, so a load failure on the third still leaves
            ' RectS1 and RectS2 showing their old pictures.
            myBrushS1.ImageSource = New BitmapImage(New Uri(Slide1, UriKind.Absolute))
            myBrushS2.ImageSource = New BitmapImage(New Uri(Slide2, UriKind.Absolute))
            ' Loads run in panel order. If the third throws, the first two brushes already hold
            ' images, but nothing shows them, because the exception leaves the method before the
            ' fills.
            myBrushS3.ImageSource = New BitmapImage(New Uri(Slide3, UriKind.Absolute))

            ' RectS4 to RectS8 are not assigned in this block.
            RectS1.Fill = myBrushS1
            RectS2.Fill = myBrushS2
            ' RectS3 is the last rectangle this block touches. After a successful block with a
            ' matching letter, RectS1 to RectS3 all show files named in the same list.
            RectS3.Fill = myBrushS3

        End If
        ' Four-panel block. The selected list must split into at least 5 pieces, since indices 1
        ' to 4 are read and index 0 is passed over.
        If Rb4.IsChecked = True Then
            ' Four-panel block. It picks the set the same way as the smaller blocks. Of its eighty
            ' written Split reads, only the four in the matched case run, all on one list.
            Select Case Mid(lblchoice.Content, 1, 1)
                Case "A"
                    ' Each label gets the whole line, including any CR before the line feed.
                    lblslide1.Content = tbA_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbA_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbA_Mixed.Text.Split(vbLf)(3)
                    ' Index 4 is the fifth piece. Worked count: a top line plus four file lines,
                    ' each ended by CR LF except the last, splits into exactly 5 pieces. That is
                    ' the fewest this block accepts.
                    lblslide4.Content = tbA_Mixed.Text.Split(vbLf)(4)
                Case "B"
                    lblslide1.Content = tbB_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbB_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbB_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbB_Mixed.Text.Split(vbLf)(4)
                Case "C"
                    lblslide1.Content = tbC_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbC_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbC_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbC_Mixed.Text.Split(vbLf)(4)
                Case "D"
                    lblslide1.Content = tbD_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbD_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbD_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbD_Mixed.Text.Split(vbLf)(4)
                Case "E"
                    lblslide1.Content = tbE_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbE_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbE_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbE_Mixed.Text.Split(vbLf)(4)
                Case "F"
                    lblslide1.Content = tbF_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbF_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbF_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbF_Mixed.Text.Split(vbLf)(4)
                Case "G"
                    lblslide1.Content = tbG_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbG_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbG_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbG_Mixed.Text.Split(vbLf)(4)
                Case "H"
                    lblslide1.Content = tbH_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbH_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbH_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbH_Mixed.Text.Split(vbLf)(4)
                Case "I"
                    lblslide1.Content = tbI_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbI_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbI_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbI_Mixed.Text.Split(vbLf)(4)
                Case "J"
                    lblslide1.Content = tbJ_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbJ_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbJ_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbJ_Mixed.Text.Split(vbLf)(4)
                Case "K"
                    lblslide1.Content = tbK_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbK_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbK_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbK_Mixed.Text.Split(vbLf)(4)
                Case "L"
                    lblslide1.Content = tbL_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbL_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbL_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbL_Mixed.Text.Split(vbLf)(4)
                Case "M"
                    lblslide1.Content = tbM_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbM_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbM_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbM_Mixed.Text.Split(vbLf)(4)
                Case "N"
                    lblslide1.Content = tbN_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbN_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbN_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbN_Mixed.Text.Split(vbLf)(4)
                Case "O"
                    lblslide1.Content = tbO_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbO_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbO_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbO_Mixed.Text.Split(vbLf)(4)
                Case "P"
                    lblslide1.Content = tbP_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbP_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbP_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbP_Mixed.Text.Split(vbLf)(4)
                Case "Q"
                    lblslide1.Content = tbQ_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbQ_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbQ_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbQ_Mixed.Text.Split(vbLf)(4)
                Case "R"
                    lblslide1.Content = tbR_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbR_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbR_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbR_Mixed.Text.Split(vbLf)(4)
                Case "S"
                    lblslide1.Content = tbS_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbS_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbS_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbS_Mixed.Text.Split(vbLf)(4)
                Case "T"
                    lblslide1.Content = tbT_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbT_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbT_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbT_Mixed.Text.Split(vbLf)(4)
            End Select

            ' Four paths, each made of the stimulus folder, a backslash and the file name on the
            ' matching label.
            Slide1 = lblstimpath.Content & "\" & lblslide1.Content.Trim()
            Slide2 = lblstimpath.Content & "\" & lblslide2.Content.Trim()
            Slide3 = lblstimpath.Content & "\" & lblslide3.Content.Trim()
            ' Trim strips white space at both ends, not only the carriage return. With lblstimpath
            ' "D:\set" and lblslide4 holding "  d.jpg " & vbCr, Slide4 becomes "D:\set\d.jpg".
            ' Spaces inside a name are kept.
            Slide4 = lblstimpath.Content & "\" & lblslide4.Content.Trim()

            ' Every load here takes the absolute path, as with the smaller counts.
            myBrushS1.ImageSource = New BitmapImage(New Uri(Slide1, UriKind.Absolute))
            myBrushS2.ImageSource = New BitmapImage(New Uri(Slide2, UriKind.Absolute))
            myBrushS3.ImageSource = New BitmapImage(New Uri(Slide3, UriKind.Absolute))
            ' myBrushS4 gets an image only in the four- to eight-panel blocks. It is the last load
            ' here, so a bad fourth path stops the method with RectS1 to RectS4 still unchanged.
            myBrushS4.ImageSource = New BitmapImage(New Uri(Slide4, UriKind.Absolute))

            ' Four panels are painted, and RectS5 to RectS8 keep their earlier brushes.
            RectS1.Fill = myBrushS1
            RectS2.Fill = myBrushS2
            RectS3.Fill = myBrushS3
            ' Panel k always shows line k of the list, whatever the count. If Rb4 and a larger
            ' count were both checked, the later block would repaint RectS4 in the same call with
            ' the same file, because both read index 4 of the same list.
            RectS4.Fill = myBrushS4

        End If
        ' Five-panel block. It reads indices 1 to 5, so the list needs at least 6 pieces. A
        ' shorter list stops at the first index it lacks, after the earlier labels are set.
        If Rb5.IsChecked = True Then
            ' Five-panel block. The top line is required even though it is never shown. A list of
            ' five file lines with no top line splits into indices 0 to 4. The first file is then
            ' never displayed, and the read of index 5 throws.
            Select Case Mid(lblchoice.Content, 1, 1)
                Case "A"
                    ' The order of assignment matters only on failure. Labels before the failing
                    ' index already show the new set.
                    lblslide1.Content = tbA_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbA_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbA_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbA_Mixed.Text.Split(vbLf)(4)
                    ' lblslide5 is written only by the blocks for five or more panels. With a
                    ' smaller count it keeps text from an earlier call, and no smaller block reads
                    ' it.
                    lblslide5.Content = tbA_Mixed.Text.Split(vbLf)(5)
                Case "B"
                    lblslide1.Content = tbB_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbB_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbB_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbB_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbB_Mixed.Text.Split(vbLf)(5)
                Case "C"
                    lblslide1.Content = tbC_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbC_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbC_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbC_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbC_Mixed.Text.Split(vbLf)(5)
                Case "D"
                    lblslide1.Content = tbD_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbD_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbD_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbD_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbD_Mixed.Text.Split(vbLf)(5)
                Case "E"
                    lblslide1.Content = tbE_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbE_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbE_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbE_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbE_Mixed.Text.Split(vbLf)(5)
                Case "F"
                    lblslide1.Content = tbF_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbF_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbF_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbF_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbF_Mixed.Text.Split(vbLf)(5)
                Case "G"
                    lblslide1.Content = tbG_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbG_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbG_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbG_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbG_Mixed.Text.Split(vbLf)(5)
                Case "H"
                    lblslide1.Content = tbH_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbH_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbH_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbH_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbH_Mixed.Text.Split(vbLf)(5)
                Case "I"
                    lblslide1.Content = tbI_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbI_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbI_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbI_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbI_Mixed.Text.Split(vbLf)(5)
                Case "J"
                    lblslide1.Content = tbJ_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbJ_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbJ_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbJ_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbJ_Mixed.Text.Split(vbLf)(5)
                Case "K"
                    lblslide1.Content = tbK_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbK_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbK_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbK_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbK_Mixed.Text.Split(vbLf)(5)
                Case "L"
                    lblslide1.Content = tbL_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbL_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbL_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbL_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbL_Mixed.Text.Split(vbLf)(5)
                Case "M"
                    lblslide1.Content = tbM_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbM_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbM_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbM_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbM_Mixed.Text.Split(vbLf)(5)
                Case "N"
                    lblslide1.Content = tbN_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbN_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbN_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbN_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbN_Mixed.Text.Split(vbLf)(5)
                Case "O"
                    lblslide1.Content = tbO_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbO_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbO_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbO_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbO_Mixed.Text.Split(vbLf)(5)
                Case "P"
                    lblslide1.Content = tbP_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbP_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbP_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbP_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbP_Mixed.Text.Split(vbLf)(5)
                Case "Q"
                    lblslide1.Content = tbQ_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbQ_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbQ_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbQ_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbQ_Mixed.Text.Split(vbLf)(5)
                Case "R"
                    lblslide1.Content = tbR_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbR_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbR_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbR_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbR_Mixed.Text.Split(vbLf)(5)
                Case "S"
                    lblslide1.Content = tbS_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbS_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbS_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbS_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbS_Mixed.Text.Split(vbLf)(5)
                Case "T"
                    lblslide1.Content = tbT_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbT_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbT_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbT_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbT_Mixed.Text.Split(vbLf)(5)
            End Select

            ' Five paths are rebuilt from lblslide1 to lblslide5.
            Slide1 = lblstimpath.Content & "\" & lblslide1.Content.Trim()
            Slide2 = lblstimpath.Content & "\" & lblslide2.Content.Trim()
            Slide3 = lblstimpath.Content & "\" & lblslide3.Content.Trim()
            Slide4 = lblstimpath.Content & "\" & lblslide4.Content.Trim()
            ' The late-bound Trim runs before the concatenation is stored. If a label's Content is
            ' Nothing, the call throws NullReferenceException and Slide5 keeps its earlier value.
            ' The fields set on the lines above this one already hold their new paths.
            Slide5 = lblstimpath.Content & "\" & lblslide5.Content.Trim()

            ' Five images are loaded in panel order before any rectangle changes.
            myBrushS1.ImageSource = New BitmapImage(New Uri(Slide1, UriKind.Absolute))
            myBrushS2.ImageSource = New BitmapImage(New Uri(Slide2, UriKind.Absolute))
            myBrushS3.ImageSource = New BitmapImage(New Uri(Slide3, UriKind.Absolute))
            myBrushS4.ImageSource = New BitmapImage(New Uri(Slide4, UriKind.Absolute))
            myBrushS5.ImageSource = New BitmapImage(New Uri(Slide5, UriKind.Absolute))

            ' RectS6 to RectS8 are left as they were.
            RectS1.Fill = myBrushS1
            RectS2.Fill = myBrushS2
            RectS3.Fill = myBrushS3
            RectS4.Fill = myBrushS4
            ' RectS5 is the highest panel this block paints. After an earlier eight-panel call,
            ' RectS6 to RectS8 still show that call's pictures, and lblslide6 to lblslide8 still
            ' name them. Each panel's label and picture stay matched to each other, but they no
            ' longer belong to the chosen set.
            RectS5.Fill = myBrushS5

        End If
        ' Six-panel block. It reads indices 1 to 6, so the chosen list must split into at least 7
        ' pieces.
        If Rb6.IsChecked = True Then
            ' The mapping from letter to list is written out in the code: A reads tbA_Mixed, B
            ' reads tbB_Mixed, and so on up to T. No table or loop is involved, and each case
            ' names its box directly.
            Select Case Mid(lblchoice.Content, 1, 1)
                Case "A"
                    ' The set letter picks one of twenty lists. Each case differs only in which
                    ' tb…_Mixed box it reads.
                    lblslide1.Content = tbA_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbA_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbA_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbA_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbA_Mixed.Text.Split(vbLf)(5)
                    lblslide5.Content = tbA_Mixed.Text.Split(vbLf)(5)
                    ' lblslide6 reads index 6. Counting the skipped top line, panel 6 of set A
                    ' shows the seventh line of tbA_Mixed.
                    lblslide6.Content = tbA_Mixed.Text.Split(vbLf)(6)
                Case "B"
                    lblslide1.Content = tbB_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbB_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbB_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbB_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbB_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbB_Mixed.Text.Split(vbLf)(6)
                Case "C"
                    lblslide1.Content = tbC_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbC_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbC_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbC_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbC_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbC_Mixed.Text.Split(vbLf)(6)
                Case "D"
                    lblslide1.Content = tbD_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbD_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbD_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbD_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbD_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbD_Mixed.Text.Split(vbLf)(6)
                Case "E"
                    lblslide1.Content = tbE_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbE_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbE_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbE_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbE_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbE_Mixed.Text.Split(vbLf)(6)
                Case "F"
                    lblslide1.Content = tbF_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbF_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbF_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbF_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbF_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbF_Mixed.Text.Split(vbLf)(6)
                Case "G"
                    lblslide1.Content = tbG_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbG_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbG_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbG_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbG_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbG_Mixed.Text.Split(vbLf)(6)
                Case "H"
                    lblslide1.Content = tbH_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbH_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbH_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbH_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbH_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbH_Mixed.Text.Split(vbLf)(6)
                Case "I"
                    lblslide1.Content = tbI_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbI_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbI_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbI_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbI_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbI_Mixed.Text.Split(vbLf)(6)
                Case "J"
                    lblslide1.Content = tbJ_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbJ_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbJ_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbJ_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbJ_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbJ_Mixed.Text.Split(vbLf)(6)
                Case "K"
                    lblslide1.Content = tbK_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbK_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbK_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbK_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbK_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbK_Mixed.Text.Split(vbLf)(6)
                Case "L"
                    lblslide1.Content = tbL_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbL_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbL_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbL_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbL_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbL_Mixed.Text.Split(vbLf)(6)
                Case "M"
                    lblslide1.Content = tbM_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbM_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbM_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbM_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbM_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbM_Mixed.Text.Split(vbLf)(6)
                Case "N"
                    lblslide1.Content = tbN_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbN_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbN_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbN_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbN_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbN_Mixed.Text.Split(vbLf)(6)
                Case "O"
                    lblslide1.Content = tbO_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbO_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbO_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbO_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbO_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbO_Mixed.Text.Split(vbLf)(6)
                Case "P"
                    lblslide1.Content = tbP_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbP_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbP_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbP_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbP_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbP_Mixed.Text.Split(vbLf)(6)
                Case "Q"
                    lblslide1.Content = tbQ_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbQ_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbQ_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbQ_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbQ_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbQ_Mixed.Text.Split(vbLf)(6)
                Case "R"
                    lblslide1.Content = tbR_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbR_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbR_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbR_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbR_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbR_Mixed.Text.Split(vbLf)(6)
                Case "S"
                    lblslide1.Content = tbS_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbS_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbS_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbS_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbS_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbS_Mixed.Text.Split(vbLf)(6)
                Case "T"
                    lblslide1.Content = tbT_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbT_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbT_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbT_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbT_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbT_Mixed.Text.Split(vbLf)(6)
            End Select

            ' Six paths are built from the labels just set. Each joins the stimulus folder, a
            ' backslash and the trimmed label text. With lblstimpath "C:\stim" and lblslide6
            ' holding "f.png" & vbCr, Slide6 becomes "C:\stim\f.png". Nothing here checks that the
            ' files exist. The only test a path meets is the Uri and image load below.
            Slide1 = lblstimpath.Content & "\" & lblslide1.Content.Trim()
            Slide2 = lblstimpath.Content & "\" & lblslide2.Content.Trim()
            Slide3 = lblstimpath.Content & "\" & lblslide3.Content.Trim()
            Slide4 = lblstimpath.Content & "\" & lblslide4.Content.Trim()
            Slide5 = lblstimpath.Content & "\" & lblslide5.Content.Trim()
            ' Slide6 is written only by the six-, seven- and eight-panel blocks. With a smaller
            ' count it keeps the path from an earlier call.
            Slide6 = lblstimpath.Content & "\" & lblslide6.Content.Trim()

            ' Six loads, all finished before the fills below, so a failing file leaves every
            ' rectangle on its old picture.
            myBrushS1.ImageSource = New BitmapImage(New Uri(Slide1, UriKind.Absolute))
            myBrushS2.ImageSource = New BitmapImage(New Uri(Slide2, UriKind.Absolute))
            myBrushS3.ImageSource = New BitmapImage(New Uri(Slide3, UriKind.Absolute))
            myBrushS4.ImageSource = New BitmapImage(New Uri(Slide4, UriKind.Absolute))
            myBrushS5.ImageSource = New BitmapImage(New Uri(Slide5, UriKind.Absolute))
            ' myBrushS6 is the sixth and last load of this block. As in every block, all loads
            ' finish before any fill starts.
            myBrushS6.ImageSource = New BitmapImage(New Uri(Slide6, UriKind.Absolute))

            ' RectS7 and RectS8 are not assigned in this block.
            RectS1.Fill = myBrushS1
            RectS2.Fill = myBrushS2
            RectS3.Fill = myBrushS3
            RectS4.Fill = myBrushS4
            RectS5.Fill = myBrushS5
            ' RectS6 gets the sixth brush. A six-panel call after a seven- or eight-panel one
            ' leaves RectS7 and RectS8, and their labels, on the older call's files.
            RectS6.Fill = myBrushS6

        End If
        ' Seven-panel block. It reads indices 1 to 7, so the list needs at least 8 pieces after
        ' splitting on line feeds.
        If Rb7.IsChecked = True Then
            ' Seven-panel block. Mid works on text, so lblchoice.Content is turned into a string
            ' first. Only its first character is compared with the twenty letters.
            Select Case Mid(lblchoice.Content, 1, 1)
                Case "A"
                    ' The first line of the list, index 0, is skipped here just as in every other
                    ' block.
                    lblslide1.Content = tbA_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbA_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbA_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbA_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbA_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbA_Mixed.Text.Split(vbLf)(6)
                    ' lblslide7 reads index 7, so the list needs the top line and at least seven
                    ' more. Eight lines separated by CR LF split into 8 pieces, indices 0 to 7,
                    ' which is just enough.
                    lblslide7.Content = tbA_Mixed.Text.Split(vbLf)(7)
                Case "B"
                    lblslide1.Content = tbB_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbB_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbB_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbB_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbB_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbB_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbB_Mixed.Text.Split(vbLf)(7)
                Case "C"
                    lblslide1.Content = tbC_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbC_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbC_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbC_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbC_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbC_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbC_Mixed.Text.Split(vbLf)(7)
                Case "D"
                    lblslide1.Content = tbD_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbD_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbD_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbD_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbD_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbD_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbD_Mixed.Text.Split(vbLf)(7)
                Case "E"
                    lblslide1.Content = tbE_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbE_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbE_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbE_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbE_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbE_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbE_Mixed.Text.Split(vbLf)(7)
                Case "F"
                    lblslide1.Content = tbF_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbF_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbF_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbF_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbF_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbF_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbF_Mixed.Text.Split(vbLf)(7)
                Case "G"
                    lblslide1.Content = tbG_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbG_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbG_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbG_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbG_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbG_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbG_Mixed.Text.Split(vbLf)(7)
                Case "H"
                    lblslide1.Content = tbH_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbH_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbH_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbH_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbH_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbH_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbH_Mixed.Text.Split(vbLf)(7)
                Case "I"
                    lblslide1.Content = tbI_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbI_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbI_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbI_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbI_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbI_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbI_Mixed.Text.Split(vbLf)(7)
                Case "J"
                    lblslide1.Content = tbJ_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbJ_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbJ_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbJ_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbJ_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbJ_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbJ_Mixed.Text.Split(vbLf)(7)
                Case "K"
                    lblslide1.Content = tbK_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbK_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbK_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbK_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbK_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbK_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbK_Mixed.Text.Split(vbLf)(7)
                Case "L"
                    lblslide1.Content = tbL_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbL_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbL_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbL_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbL_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbL_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbL_Mixed.Text.Split(vbLf)(7)
                Case "M"
                    lblslide1.Content = tbM_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbM_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbM_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbM_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbM_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbM_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbM_Mixed.Text.Split(vbLf)(7)
                Case "N"
                    lblslide1.Content = tbN_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbN_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbN_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbN_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbN_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbN_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbN_Mixed.Text.Split(vbLf)(7)
                Case "O"
                    lblslide1.Content = tbO_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbO_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbO_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbO_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbO_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbO_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbO_Mixed.Text.Split(vbLf)(7)
                Case "P"
                    lblslide1.Content = tbP_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbP_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbP_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbP_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbP_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbP_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbP_Mixed.Text.Split(vbLf)(7)
                Case "Q"
                    lblslide1.Content = tbQ_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbQ_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbQ_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbQ_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbQ_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbQ_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbQ_Mixed.Text.Split(vbLf)(7)
                Case "R"
                    lblslide1.Content = tbR_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbR_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbR_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbR_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbR_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbR_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbR_Mixed.Text.Split(vbLf)(7)
                Case "S"
                    lblslide1.Content = tbS_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbS_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbS_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbS_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbS_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbS_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbS_Mixed.Text.Split(vbLf)(7)
                Case "T"
                    lblslide1.Content = tbT_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbT_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbT_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbT_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbT_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbT_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbT_Mixed.Text.Split(vbLf)(7)
            End Select

            ' Seven paths are built from the label text.
            Slide1 = lblstimpath.Content & "\" & lblslide1.Content.Trim()
            Slide2 = lblstimpath.Content & "\" & lblslide2.Content.Trim()
            Slide3 = lblstimpath.Content & "\" & lblslide3.Content.Trim()
            Slide4 = lblstimpath.Content & "\" & lblslide4.Content.Trim()
            Slide5 = lblstimpath.Content & "\" & lblslide5.Content.Trim()
            Slide6 = lblstimpath.Content & "\" & lblslide6.Content.Trim()
            ' Slide7 is written only by the seven- and eight-panel blocks. It still names a file
            ' from an older call whenever only a smaller count is chosen.
            Slide7 = lblstimpath.Content & "\" & lblslide7.Content.Trim()

            ' Seven absolute-Uri loads, in panel order.
            myBrushS1.ImageSource = New BitmapImage(New Uri(Slide1, UriKind.Absolute))
            myBrushS2.ImageSource = New BitmapImage(New Uri(Slide2, UriKind.Absolute))
            myBrushS3.ImageSource = New BitmapImage(New Uri(Slide3, UriKind.Absolute))
            myBrushS4.ImageSource = New BitmapImage(New Uri(Slide4, UriKind.Absolute))
            myBrushS5.ImageSource = New BitmapImage(New Uri(Slide5, UriKind.Absolute))
            myBrushS6.ImageSource = New BitmapImage(New Uri(Slide6, UriKind.Absolute))
            ' myBrushS7 is the last load here. If it throws, the first six brushes hold images
            ' that are never shown, and RectS1 to RectS7 keep their old fills.
            myBrushS7.ImageSource = New BitmapImage(New Uri(Slide7, UriKind.Absolute))

            ' Only RectS8 keeps its earlier fill when seven panels are chosen.
            RectS1.Fill = myBrushS1
            RectS2.Fill = myBrushS2
            RectS3.Fill = myBrushS3
            RectS4.Fill = myBrushS4
            RectS5.Fill = myBrushS5
            RectS6.Fill = myBrushS6
            ' RectS7 is painted last in this block. The next call with fewer than seven panels
            ' leaves this picture, and lblslide7's text, in place.
            RectS7.Fill = myBrushS7

        End If

        ' Eight-panel block, the largest count. It reads indices 1 to 8, so the chosen list must
        ' split into at least 9 pieces on line feeds.
        If Rb8.IsChecked = True Then
            ' Worked failure for the largest count: a top line with only seven file lines gives 8
            ' pieces. lblslide1 to lblslide7 are set, the read of index 8 throws, and RectS1 to
            ' RectS8 keep their old pictures.
            Select Case Mid(lblchoice.Content, 1, 1)
                Case "A"
                    ' All eight labels are rewritten, so after this block none of them keeps text
                    ' from an earlier call.
                    lblslide1.Content = tbA_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbA_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbA_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbA_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbA_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbA_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbA_Mixed.Text.Split(vbLf)(7)
                    ' Index 8 is read only in this block, and lblslide8 is written nowhere else.
                    ' With a list of exactly nine pieces, this read is the last one.
                    lblslide8.Content = tbA_Mixed.Text.Split(vbLf)(8)
                Case "B"
                    lblslide1.Content = tbB_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbB_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbB_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbB_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbB_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbB_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbB_Mixed.Text.Split(vbLf)(7)
                    lblslide8.Content = tbB_Mixed.Text.Split(vbLf)(8)
                Case "C"
                    lblslide1.Content = tbC_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbC_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbC_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbC_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbC_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbC_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbC_Mixed.Text.Split(vbLf)(7)
                    lblslide8.Content = tbC_Mixed.Text.Split(vbLf)(8)
                Case "D"
                    lblslide1.Content = tbD_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbD_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbD_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbD_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbD_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbD_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbD_Mixed.Text.Split(vbLf)(7)
                    lblslide8.Content = tbD_Mixed.Text.Split(vbLf)(8)
                Case "E"
                    lblslide1.Content = tbE_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbE_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbE_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbE_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbE_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbE_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbE_Mixed.Text.Split(vbLf)(7)
                    lblslide8.Content = tbE_Mixed.Text.Split(vbLf)(8)
                Case "F"
                    lblslide1.Content = tbF_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbF_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbF_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbF_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbF_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbF_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbF_Mixed.Text.Split(vbLf)(7)
                    lblslide8.Content = tbF_Mixed.Text.Split(vbLf)(8)
                Case "G"
                    lblslide1.Content = tbG_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbG_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbG_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbG_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbG_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbG_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbG_Mixed.Text.Split(vbLf)(7)
                    lblslide8.Content = tbG_Mixed.Text.Split(vbLf)(8)
                Case "H"
                    lblslide1.Content = tbH_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbH_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbH_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbH_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbH_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbH_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbH_Mixed.Text.Split(vbLf)(7)
                    lblslide8.Content = tbH_Mixed.Text.Split(vbLf)(8)
                Case "I"
                    lblslide1.Content = tbI_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbI_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbI_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbI_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbI_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbI_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbI_Mixed.Text.Split(vbLf)(7)
                    lblslide8.Content = tbI_Mixed.Text.Split(vbLf)(8)
                Case "J"
                    lblslide1.Content = tbJ_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbJ_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbJ_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbJ_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbJ_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbJ_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbJ_Mixed.Text.Split(vbLf)(7)
                    lblslide8.Content = tbJ_Mixed.Text.Split(vbLf)(8)
                Case "K"
                    lblslide1.Content = tbK_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbK_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbK_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbK_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbK_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbK_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbK_Mixed.Text.Split(vbLf)(7)
                    lblslide8.Content = tbK_Mixed.Text.Split(vbLf)(8)
                Case "L"
                    lblslide1.Content = tbL_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbL_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbL_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbL_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbL_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbL_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbL_Mixed.Text.Split(vbLf)(7)
                    lblslide8.Content = tbL_Mixed.Text.Split(vbLf)(8)
                Case "M"
                    lblslide1.Content = tbM_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbM_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbM_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbM_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbM_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbM_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbM_Mixed.Text.Split(vbLf)(7)
                    lblslide8.Content = tbM_Mixed.Text.Split(vbLf)(8)
                Case "N"
                    lblslide1.Content = tbN_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbN_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbN_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbN_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbN_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbN_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbN_Mixed.Text.Split(vbLf)(7)
                    lblslide8.Content = tbN_Mixed.Text.Split(vbLf)(8)
                Case "O"
                    lblslide1.Content = tbO_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbO_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbO_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbO_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbO_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbO_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbO_Mixed.Text.Split(vbLf)(7)
                    lblslide8.Content = tbO_Mixed.Text.Split(vbLf)(8)
                Case "P"
                    lblslide1.Content = tbP_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbP_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbP_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbP_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbP_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbP_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbP_Mixed.Text.Split(vbLf)(7)
                    lblslide8.Content = tbP_Mixed.Text.Split(vbLf)(8)
                Case "Q"
                    lblslide1.Content = tbQ_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbQ_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbQ_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbQ_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbQ_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbQ_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbQ_Mixed.Text.Split(vbLf)(7)
                    lblslide8.Content = tbQ_Mixed.Text.Split(vbLf)(8)
                Case "R"
                    lblslide1.Content = tbR_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbR_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbR_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbR_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbR_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbR_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbR_Mixed.Text.Split(vbLf)(7)
                    lblslide8.Content = tbR_Mixed.Text.Split(vbLf)(8)
                Case "S"
                    lblslide1.Content = tbS_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbS_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbS_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbS_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbS_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbS_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbS_Mixed.Text.Split(vbLf)(7)
                    lblslide8.Content = tbS_Mixed.Text.Split(vbLf)(8)
                Case "T"
                    lblslide1.Content = tbT_Mixed.Text.Split(vbLf)(1)
                    lblslide2.Content = tbT_Mixed.Text.Split(vbLf)(2)
                    lblslide3.Content = tbT_Mixed.Text.Split(vbLf)(3)
                    lblslide4.Content = tbT_Mixed.Text.Split(vbLf)(4)
                    lblslide5.Content = tbT_Mixed.Text.Split(vbLf)(5)
                    lblslide6.Content = tbT_Mixed.Text.Split(vbLf)(6)
                    lblslide7.Content = tbT_Mixed.Text.Split(vbLf)(7)
                    lblslide8.Content = tbT_Mixed.Text.Split(vbLf)(8)
            End Select

            ' Eight paths, one per panel, built as for the smaller counts.
            Slide1 = lblstimpath.Content & "\" & lblslide1.Content.Trim()
            Slide2 = lblstimpath.Content & "\" & lblslide2.Content.Trim()
            Slide3 = lblstimpath.Content & "\" & lblslide3.Content.Trim()
            Slide4 = lblstimpath.Content & "\" & lblslide4.Content.Trim()
            Slide5 = lblstimpath.Content & "\" & lblslide5.Content.Trim()
            Slide6 = lblstimpath.Content & "\" & lblslide6.Content.Trim()
            Slide7 = lblstimpath.Content & "\" & lblslide7.Content.Trim()
            ' Slide8 gets a value only here. A later call with fewer panels leaves this path in
            ' place.
            Slide8 = lblstimpath.Content & "\" & lblslide8.Content.Trim()

            ' All eight images are loaded before the fills, keeping the rectangles unchanged if
            ' any load throws.
            myBrushS1.ImageSource = New BitmapImage(New Uri(Slide1, UriKind.Absolute))
            myBrushS2.ImageSource = New BitmapImage(New Uri(Slide2, UriKind.Absolute))
            myBrushS3.ImageSource = New BitmapImage(New Uri(Slide3, UriKind.Absolute))
            myBrushS4.ImageSource = New BitmapImage(New Uri(Slide4, UriKind.Absolute))
            myBrushS5.ImageSource = New BitmapImage(New Uri(Slide5, UriKind.Absolute))
            myBrushS6.ImageSource = New BitmapImage(New Uri(Slide6, UriKind.Absolute))
            myBrushS7.ImageSource = New BitmapImage(New Uri(Slide7, UriKind.Absolute))
            ' myBrushS8 is the one brush that gets an image only in this block. It is also the
            ' last load in the method, so if it throws, all eight rectangles keep their previous
            ' fills.
            myBrushS8.ImageSource = New BitmapImage(New Uri(Slide8, UriKind.Absolute))


            ' Every panel is repainted with a new brush, so no rectangle keeps a fill from a
            ' previous call.
            RectS1.Fill = myBrushS1
            RectS2.Fill = myBrushS2
            RectS3.Fill = myBrushS3
            RectS4.Fill = myBrushS4
            RectS5.Fill = myBrushS5
            RectS6.Fill = myBrushS6
            RectS7.Fill = myBrushS7
            ' RectS8 is the last assignment of the method. Its picture stays until another
            ' eight-panel call replaces it, because no smaller count touches RectS8.
            RectS8.Fill = myBrushS8

        End If
    End Sub

End Class
