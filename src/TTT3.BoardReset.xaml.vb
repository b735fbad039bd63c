' Clears and re-arms the TTT3 game board, picks the hit cell for the F and H rows, switches the
' page between paused and running, and leaves the page. A click on pauseplay goes through
' pauseplaysub, which flips the parity of blackout. On the even (resume) branch it runs
' resetlabelboard, then setstim, then resets counter, then setbrushes. On the odd (pause) branch
' it covers the board and removes the on-board elements. The routines share class state: blackout,
' the rtn/rtn2/rtn3 accumulators and counts, the remainders strings, and the helper labels that
' preFcontingencies and preHcontingencies read. Because resetlabelboard empties all of these, it
' has to run before a new round writes fresh values.
Imports Phidget22
Imports Phidget22.Events
Imports System.IO.StreamReader
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Threading
Imports System.Media
Imports System.Data.SqlClient
Imports System.Xml.XPath
Imports System.Windows.Ink


Partial Public Class TTT3
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' Picks the F row's hit cell. Each PF label showing "+" appends its own digit to
    ''' prefcontingency, so marking PF2 and PF5 gives "25". After that only the string's length is
    ''' used, as the count of marked positions. With marks, a position is drawn using length+1 as
    ''' GetRandom's upper argument, and the character at that position of lblblockerspreF becomes
    ''' lblHitF. With no marks, the character comes from lblpossiblesF instead, using its length+1
    ''' the same way.
    ''' </summary>
    Private Sub preFcontingencies()
        Dim prefcontingency As String = ""
        If PF1.Content = "+" Then
            ' The Integer 1 converts to the string "1". PF1 is tested first, so prefcontingency is
            ' still empty and assigning here loses nothing that appending would keep.
            prefcontingency = 1
        End If

        If PF2.Content = "+" Then
            prefcontingency = prefcontingency & 2
        End If

        If PF3.Content = "+" Then
            prefcontingency = prefcontingency & 3
        End If
        If PF4.Content = "+" Then
            prefcontingency = prefcontingency & 4
        End If
        If PF5.Content = "+" Then
            prefcontingency = prefcontingency & 5
        End If
        If PF6.Content = "+" Then
            prefcontingency = prefcontingency & 6
        End If
        If PF7.Content = "+" Then
            prefcontingency = prefcontingency & 7
        End If
        If PF8.Content = "+" Then
            prefcontingency = prefcontingency & 8
        End If
        If PF9.Content = "+" Then
            prefcontingency = prefcontingency & 9
        End If
        Dim randomnumber As Integer
        ' The number of marks bounds the draw, not the length of lblblockerspreF. Worked case:
        ' "25" has length 2, so GetRandom(1, 3) is called. The result is stored in lblblockpreF so
        ' that the Mid call below can read it back.
        If prefcontingency.Length <> 0 Then
            Dim range As Integer = prefcontingency.Length + 1
            randomnumber = GetRandom(1, range)
            lblblockpreF.Content = randomnumber
        End If
        Dim actualblock As String
        If prefcontingency.Length > 0 Then
            ' Mid is 1-based and returns one character here. Its start position is the number just
            ' stored as lblblockpreF's content.
            actualblock = Mid(lblblockerspreF.Content, lblblockpreF.Content, 1)
            lblHitF.Content = actualblock
        End If

        ' This is the fallback when no PF label is marked. That is always the state right after
        ' resetlabelboard clears PF1 to PF9.
        If prefcontingency.Length = 0 Then
            Dim randomnumber2 As Integer
            randomnumber2 = GetRandom(1, lblpossiblesF.Content.Length + 1)
            lblblockpreF.Content = randomnumber2
            actualblock = Mid(lblpossiblesF.Content, lblblockpreF.Content, 1)
            lblHitF.Content = actualblock
        End If
    End Sub
    ''' <summary>
    ''' Follows the same procedure as preFcontingencies, but for the H row. Marks come from FPH1 to
    ''' FPH9, and the drawn position is kept in lblblockpreH. The character is taken from
    ''' lblblockerspreH, or from lblpossiblesH when nothing is marked, and is written into lblHitH.
    ''' </summary>
    Private Sub preHcontingencies()
        Dim prefcontingency As String = ""
        If FPH1.Content = "+" Then
            prefcontingency = 1
        End If

        If FPH2.Content = "+" Then
            prefcontingency = prefcontingency & 2
        End If

        If FPH3.Content = "+" Then
            prefcontingency = prefcontingency & 3
        End If
        If FPH4.Content = "+" Then
            prefcontingency = prefcontingency & 4
        End If
        If FPH5.Content = "+" Then
            prefcontingency = prefcontingency & 5
        End If
        If FPH6.Content = "+" Then
            prefcontingency = prefcontingency & 6
        End If
        If FPH7.Content = "+" Then
            prefcontingency = prefcontingency & 7
        End If
        If FPH8.Content = "+" Then
            prefcontingency = prefcontingency & 8
        End If
        If FPH9.Content = "+" Then
            prefcontingency = prefcontingency & 9
        End If
        Dim randomnumber As Integer
        If prefcontingency.Length <> 0 Then
            Dim range As Integer = prefcontingency.Length + 1
            randomnumber = GetRandom(1, range)
            lblblockpreH.Content = randomnumber
        End If
        Dim actualblock As String
        If prefcontingency.Length > 0 Then
            actualblock = Mid(lblblockerspreH.Content, lblblockpreH.Content, 1)
            lblHitH.Content = actualblock
        End If

        If prefcontingency.Length = 0 Then
            Dim randomnumber2 As Integer
            randomnumber2 = GetRandom(1, lblpossiblesH.Content.Length + 1)
            lblblockpreH.Content = randomnumber2
            actualblock = Mid(lblpossiblesH.Content, lblblockpreH.Content, 1)
            lblHitH.Content = actualblock
        End If
    End Sub

    Private Sub pauseplay_Click(sender As Object, e As RoutedEventArgs) Handles pauseplay.Click
        pauseplaysub()


    End Sub
    ''' <summary>
    ''' Each call increments blackout, so its parity picks the branch: even runs the resume path and
    ''' odd runs the pause path. The two tests are exclusive, so exactly one branch runs per call.
    ''' </summary>
    Private Sub pauseplaysub()
        blackout = blackout + 1
        If blackout Mod 2 = 0 Then
            ' The resume path hides the cover rectangles and goback, then shows the pause icon and
            ' its extra brushes. It clears the board before setstim and setbrushes build the next
            ' round, so no cell text from the previous round survives into it.
            Rectangle1.Visibility = Windows.Visibility.Hidden
            blackrect2.Visibility = Windows.Visibility.Hidden
            goback.Visibility = Windows.Visibility.Hidden
            go.OpacityMask = DirectCast(Me.FindResource("pausebrush1"), Brush)
            go.Margin = New Thickness(0, 0, 0, 0)
            pausebrush2.Visibility = Windows.Visibility.Visible
            pausebrush3.Visibility = Windows.Visibility.Visible
            pausebrush4.Visibility = Windows.Visibility.Visible
            pausebrush5.Visibility = Windows.Visibility.Visible
            ' Resuming sets counter to 0 after setstim has run and before the brushes are set;
            ' trial keeps its count, so earlier rows stay.
            resetlabelboard()
            setstim()
            counter = 0

            setbrushes()
        End If
        If blackout Mod 2 <> 0 Then
            ' The pause path shows the cover rectangles, moves go and switches it to the play
            ' brush, and hides the pause brushes.
            Rectangle1.Visibility = Windows.Visibility.Visible
            blackrect2.Visibility = Windows.Visibility.Visible

            go.Margin = New Thickness(10, 0, 0, 0)
            go.OpacityMask = playbrush
            goback.Visibility = Windows.Visibility.Visible
            pausebrush2.Visibility = Windows.Visibility.Hidden
            pausebrush3.Visibility = Windows.Visibility.Hidden
            pausebrush4.Visibility = Windows.Visibility.Hidden
            pausebrush5.Visibility = Windows.Visibility.Hidden

            Dim i As Integer
            ' Elements 1 to 15 of y are taken out of grid2 before the brush clean-up. ForceTouch
            ' uses the same loop while the page is running.
            For i = 1 To 15
                grid2.Children.Remove(y(i))
            Next
            dissapearbrushes()
            removebrushes()
            BackRect1.Fill = System.Windows.Media.Brushes.Transparent

            ' Emptying varwin on every pause means the next resume always starts with it blank.
            varwin = ""
        End If
    End Sub
    Private Sub Form12_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyUp

        Dim left As Boolean = False
    End Sub

    ''' <summary>
    ''' killtimers runs before navigating so that maintimer stops and no tick runs against this page
    ''' after it has been left.
    ''' </summary>
    Private Sub gohome()
        killtimers()
        NavigationService.Navigate(New Uri("MenuScreen.xaml", UriKind.Relative))
    End Sub

    Private Sub HomeKey1_Click(sender As Object, e As RoutedEventArgs) Handles HomeKey1.Click
        gohome()
    End Sub

    ''' <summary>
    ''' Shuffles the array in place by swapping. For each index i, a partner index is drawn with
    ''' GetRandom(i, Length) and the two elements are exchanged, so each element is swapped only
    ''' with itself or a later one. The Do…Loop While body runs exactly once, because runs starts at
    ''' 1 and has become 2 by the time it is tested.
    ''' </summary>
    Private Sub Shuffle(ByRef shuffleArray() As Object)
        Dim runs As Integer = 1

        Do
            ' The shared count is reset at the start of every shuffle.
            count = 0
            For i As Integer = 0 To shuffleArray.Length - 1
                Dim randomIndex As Integer = GetRandom(i, shuffleArray.Length)
                Dim backup As Object = shuffleArray(i)
                shuffleArray(i) = shuffleArray(randomIndex)
                shuffleArray(randomIndex) = backup
            Next
            ' The text is read from PBSetarrayshuffle, not from the parameter, and each item is
            ' appended to rtn. rtn is emptied only by resetlabelboard. LblHitB takes rtn's first
            ' character, so repeated calls keep showing the first character from the first call
            ' since the last reset.
            For Each p As String In PBSetarrayshuffle
                Console.WriteLine(p)
                rtn = rtn & p
            Next
            LblHitB.Content = Mid(rtn, 1, 1)
            runs += 1
        Loop While runs <= 1

    End Sub
    ''' <summary>
    ''' Uses the same single-pass swap shuffle as Shuffle, but resets count2 and builds rtn2 from
    ''' remainders1.
    ''' </summary>
    Private Sub Shuffle2(ByRef shuffleArray() As Object)
        Dim runs As Integer = 1

        Do
            count2 = 0
            For i As Integer = 0 To shuffleArray.Length - 1
                Dim randomIndex As Integer = GetRandom(i, shuffleArray.Length)
                Dim backup As Object = shuffleArray(i)
                shuffleArray(i) = shuffleArray(randomIndex)
                shuffleArray(randomIndex) = backup
            Next
            For Each p As String In remainders1
                Console.WriteLine(p)
                rtn2 = rtn2 & p
            Next
            ' LblPreD shows the whole of rtn2, not one character. It therefore grows with every
            ' call until resetlabelboard clears rtn2.
            LblPreD.Content = rtn2
            runs += 1
        Loop While runs <= 1

    End Sub
    ''' <summary>
    ''' Empties every cell of rows A to I, their hit labels, the preview rows PB, PD, PF and FPH,
    ''' and the AAA to III label sets. It also makes the BBBB, DDDD, FFFF and HHHH backgrounds
    ''' transparent. Then it clears the remainders strings, the helper labels read by
    ''' preFcontingencies and preHcontingencies, the rtn accumulators with their counts, and turn.
    ''' Those helper labels must be refilled before either contingency routine runs again.
    ''' </summary>
    Private Sub resetlabelboard()
        A1.Content = ""
        A2.Content = ""
        A3.Content = ""
        A4.Content = ""
        A5.Content = ""
        A6.Content = ""
        A7.Content = ""
        A8.Content = ""
        A9.Content = ""
        lblHitA.Content = ""
        '   B row
        PB1.Content = ""
        PB2.Content = ""
        PB3.Content = ""
        PB4.Content = ""
        PB5.Content = ""
        PB6.Content = ""
        PB7.Content = ""
        PB8.Content = ""
        PB9.Content = ""
        lblPreB.Content = ""
        B1.Content = ""
        B2.Content = ""
        B3.Content = ""
        B4.Content = ""
        B5.Content = ""
        B6.Content = ""
        B7.Content = ""
        B8.Content = ""
        B9.Content = ""
        LblHitB.Content = ""
        '   C row
        C1.Content = ""
        C2.Content = ""
        C3.Content = ""
        C4.Content = ""
        C5.Content = ""
        C6.Content = ""
        C7.Content = ""
        C8.Content = ""
        C9.Content = ""
        lblHitC.Content = ""
        '   D row
        PD1.Content = ""
        PD2.Content = ""
        PD3.Content = ""
        PD4.Content = ""
        PD5.Content = ""
        PD6.Content = ""
        PD7.Content = ""
        PD8.Content = ""
        PD9.Content = ""
        LblPreD.Content = ""
        D1.Content = ""
        D2.Content = ""
        D3.Content = ""
        D4.Content = ""
        D5.Content = ""
        D6.Content = ""
        D7.Content = ""
        D8.Content = ""
        D9.Content = ""
        lblHitD.Content = ""
        '   E row
        E1.Content = ""
        E2.Content = ""
        E3.Content = ""
        E4.Content = ""
        E5.Content = ""
        E6.Content = ""
        E7.Content = ""
        E8.Content = ""
        E9.Content = ""
        lblHitE.Content = ""
        '   F row
        PF1.Content = ""
        PF2.Content = ""
        PF3.Content = ""
        PF4.Content = ""
        PF5.Content = ""
        PF6.Content = ""
        PF7.Content = ""
        PF8.Content = ""
        PF9.Content = ""
        lblpreF.Content = ""
        F1.Content = ""
        F2.Content = ""
        F3.Content = ""
        F4.Content = ""
        F5.Content = ""
        F6.Content = ""
        F7.Content = ""
        F8.Content = ""
        F9.Content = ""
        lblHitF.Content = ""
        '   G row
        G1.Content = ""
        G2.Content = ""
        G3.Content = ""
        G4.Content = ""
        G5.Content = ""
        G6.Content = ""
        G7.Content = ""
        G8.Content = ""
        G9.Content = ""
        lblHitG.Content = ""
        '   H row
        FPH1.Content = ""
        FPH2.Content = ""
        FPH3.Content = ""
        FPH4.Content = ""
        FPH5.Content = ""
        FPH6.Content = ""
        FPH7.Content = ""
        FPH8.Content = ""
        FPH9.Content = ""
        H1.Content = ""
        H2.Content = ""
        H3.Content = ""
        H4.Content = ""
        H5.Content = ""
        H6.Content = ""
        H7.Content = ""
        H8.Content = ""
        H9.Content = ""
        lblHitH.Content = ""
        '   I row
        I1.Content = ""
        I2.Content = ""
        I3.Content = ""
        I4.Content = ""
        I5.Content = ""
        I6.Content = ""
        I7.Content = ""
        I8.Content = ""
        I9.Content = ""
        lblHitI.Content = ""

        lblblock.Content = ""
        remainders = ""
        remaindersF = ""
        remaindersG = ""
        AAA1.Content = ""
        AAA2.Content = ""
        AAA3.Content = ""
        AAA4.Content = ""
        AAA5.Content = ""
        AAA6.Content = ""
        AAA7.Content = ""
        AAA8.Content = ""
        AAA9.Content = ""

        BBB1.Content = ""
        BBB2.Content = ""
        BBB3.Content = ""
        BBB4.Content = ""
        BBB5.Content = ""
        BBB6.Content = ""
        BBB7.Content = ""
        BBB8.Content = ""
        BBB9.Content = ""
        BBBB1.Background = System.Windows.Media.Brushes.Transparent
        BBBB2.Background = System.Windows.Media.Brushes.Transparent
        BBBB3.Background = System.Windows.Media.Brushes.Transparent
        BBBB4.Background = System.Windows.Media.Brushes.Transparent
        BBBB5.Background = System.Windows.Media.Brushes.Transparent
        BBBB6.Background = System.Windows.Media.Brushes.Transparent
        BBBB7.Background = System.Windows.Media.Brushes.Transparent
        BBBB8.Background = System.Windows.Media.Brushes.Transparent
        BBBB9.Background = System.Windows.Media.Brushes.Transparent

        CCC1.Content = ""
        CCC2.Content = ""
        CCC3.Content = ""
        CCC4.Content = ""
        CCC5.Content = ""
        CCC6.Content = ""
        CCC7.Content = ""
        CCC8.Content = ""
        CCC9.Content = ""

        DDD1.Content = ""
        DDD2.Content = ""
        DDD3.Content = ""
        DDD4.Content = ""
        DDD5.Content = ""
        DDD6.Content = ""
        DDD7.Content = ""
        DDD8.Content = ""
        DDD9.Content = ""
        DDDD1.Background = System.Windows.Media.Brushes.Transparent
        DDDD2.Background = System.Windows.Media.Brushes.Transparent
        DDDD3.Background = System.Windows.Media.Brushes.Transparent
        DDDD4.Background = System.Windows.Media.Brushes.Transparent
        DDDD5.Background = System.Windows.Media.Brushes.Transparent
        DDDD6.Background = System.Windows.Media.Brushes.Transparent
        DDDD7.Background = System.Windows.Media.Brushes.Transparent
        DDDD8.Background = System.Windows.Media.Brushes.Transparent
        DDDD9.Background = System.Windows.Media.Brushes.Transparent

        EEE1.Content = ""
        EEE2.Content = ""
        EEE3.Content = ""
        EEE4.Content = ""
        EEE5.Content = ""
        EEE6.Content = ""
        EEE7.Content = ""
        EEE8.Content = ""
        EEE9.Content = ""
        FFF1.Content = ""
        FFF2.Content = ""
        FFF3.Content = ""
        FFF4.Content = ""
        FFF5.Content = ""
        FFF6.Content = ""
        FFF7.Content = ""
        FFF8.Content = ""
        FFF9.Content = ""
        FFFF1.Background = System.Windows.Media.Brushes.Transparent
        FFFF2.Background = System.Windows.Media.Brushes.Transparent
        FFFF3.Background = System.Windows.Media.Brushes.Transparent
        FFFF4.Background = System.Windows.Media.Brushes.Transparent
        FFFF5.Background = System.Windows.Media.Brushes.Transparent
        FFFF6.Background = System.Windows.Media.Brushes.Transparent
        FFFF7.Background = System.Windows.Media.Brushes.Transparent
        FFFF8.Background = System.Windows.Media.Brushes.Transparent
        FFFF9.Background = System.Windows.Media.Brushes.Transparent


        GGG1.Content = ""
        GGG2.Content = ""
        GGG3.Content = ""
        GGG4.Content = ""
        GGG5.Content = ""
        GGG6.Content = ""
        GGG7.Content = ""
        GGG8.Content = ""
        GGG9.Content = ""
        HHH1.Content = ""
        HHH2.Content = ""
        HHH3.Content = ""
        HHH4.Content = ""
        HHH5.Content = ""
        HHH6.Content = ""
        HHH7.Content = ""
        HHH8.Content = ""
        HHH9.Content = ""
        HHHH1.Background = System.Windows.Media.Brushes.Transparent
        HHHH2.Background = System.Windows.Media.Brushes.Transparent
        HHHH3.Background = System.Windows.Media.Brushes.Transparent
        HHHH4.Background = System.Windows.Media.Brushes.Transparent
        HHHH5.Background = System.Windows.Media.Brushes.Transparent
        HHHH6.Background = System.Windows.Media.Brushes.Transparent
        HHHH7.Background = System.Windows.Media.Brushes.Transparent
        HHHH8.Background = System.Windows.Media.Brushes.Transparent
        HHHH9.Background = System.Windows.Media.Brushes.Transparent

        III1.Content = ""
        III2.Content = ""
        III3.Content = ""
        III4.Content = ""
        III5.Content = ""
        III6.Content = ""
        III7.Content = ""
        III8.Content = ""
        III9.Content = ""
        ' These six labels are the inputs and the stored draw used by the F and H contingency
        ' routines. Once emptied, Mid on them yields an empty hit until new content is written.
        lblblockpreF.Content = ""
        lblblockerspreF.Content = ""
        lblpossiblesF.Content = ""
        lblblockpreH.Content = ""
        lblblockerspreH.Content = ""
        lblpossiblesH.Content = ""
        ' Resetting rtn and rtn2 here is what lets Shuffle and Shuffle2 build fresh strings.
        ' Without it, LblHitB and LblPreD would carry text over from earlier rounds.
        rtn = ""
        count = 0
        rtn2 = ""
        count2 = 0
        rtn3 = ""
        count3 = 0
        ' turn returns to 0 so that the next round starts its turn count from the beginning.
        turn = 0


    End Sub

    ''' <summary>
    ''' Stops only maintimer, and gohome calls it before navigating away.
    ''' </summary>
    Private Sub killtimers()
        maintimer.Stop()
    End Sub

    Private Sub Button_Click_6(sender As Object, e As RoutedEventArgs)

    End Sub

    ''' <summary>
    ''' While the page is running (blackout even), removes elements 1 to 15 of y from grid2 with the
    ''' same loop the pause path uses. While paused, it changes nothing.
    ''' </summary>
    Private Sub ForceTouch(sender As Object, e As RoutedEventArgs)
        If blackout Mod 2 = 0 Then
            Dim i As Integer
            For i = 1 To 15
                grid2.Children.Remove(y(i))
            Next
        End If
    End Sub
End Class
