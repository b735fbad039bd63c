' Runs the TTT2 board: it picks the F grid's hit from the marked PF boxes, switches between paused
' and running, clears every board label and stored string, shuffles arrays whose first item
' becomes a hit label, and leaves the page. The shared blackout counter sets the mode. Each
' pause/play click adds one, an even count resumes play and an odd count shows the paused screen.
' Resuming calls resetlabelboard before setstim and setbrushes, so new stimuli are drawn onto an
' empty board with rtn, rtn2, count, count2 and turn back at their start values.
Imports System
Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Navigation
Imports System.Timers
Imports Phidget22

Partial Public Class TTT2
    Inherits Page

    ''' <summary>
    ''' Builds preFstr from the digits 1 to 9 of every PF box whose content is "+", in box order,
    ''' then picks one character of it as lblHitF and keeps the drawn position in lblblockpreF. For
    ''' example, with PF2, PF5 and PF7 marked, preFstr is "257", and a drawn position of 2 gives
    ''' lblHitF = "5".
    ''' </summary>
    Private Sub preFcontingencies()
        Dim preFstr As String = ""
        ' The integer 1 becomes the string "1" on assignment, and the later lines append with &,
        ' so preFstr only ever holds digits.
        If PF1.Content = "+" Then preFstr = 1
        If PF2.Content = "+" Then preFstr = preFstr & 2
        If PF3.Content = "+" Then preFstr = preFstr & 3
        If PF4.Content = "+" Then preFstr = preFstr & 4
        If PF5.Content = "+" Then preFstr = preFstr & 5
        If PF6.Content = "+" Then preFstr = preFstr & 6
        If PF7.Content = "+" Then preFstr = preFstr & 7
        If PF8.Content = "+" Then preFstr = preFstr & 8
        If PF9.Content = "+" Then preFstr = preFstr & 9
        Dim prestr1 As String

        If preFstr.Length <> 0 Then
            Dim intpreF As Integer = GetRandom(1, (preFstr.Length + 1))
            lblblockpreF.Content = intpreF
        End If

        If preFstr.Length > 0 Then

            ' The drawn position indexes preFstr, so the hit is one of the marked PF boxes.
            prestr1 = Mid(preFstr, lblblockpreF.Content, 1)
            lblHitF.Content = prestr1
        End If
        ' With no PF box marked, the hit is drawn the same way from lblpossiblesF instead, so that
        ' label must already hold the candidate digits by now; resetlabelboard empties it.
        If preFstr.Length = 0 Then
            Dim intpreF As Integer = GetRandom(1, lblpossiblesF.Content.Length + 1)
            lblblockpreF.Content = intpreF
            prestr1 = Mid(lblpossiblesF.Content, lblblockpreF.Content, 1)
            lblHitF.Content = prestr1
        End If
    End Sub

    Private Sub pauseplay_Click(sender As Object, e As RoutedEventArgs) Handles pauseplay.Click
        pauseplaysub()
    End Sub
    ''' <summary>
    ''' Each call adds one to blackout, and its parity, not its value, picks the branch, so exactly
    ''' one of the two If blocks runs per call.
    ''' </summary>
    Private Sub pauseplaysub()
        blackout = blackout + 1
        If (blackout Mod 2) = 0 Then
            blackrect2.Visibility = Visibility.Hidden
            Rectangle1.Visibility = Visibility.Hidden
            goback.Visibility = Visibility.Hidden
            ' While running, go wears the pausebrush1 mask with the four extra pause shapes shown;
            ' the odd branch swaps in playbrush, shifts go 10 units right and hides those shapes
            ' again.
            go.OpacityMask = FindResource("pausebrush1")
            go.Margin = New Thickness(0, 0, 0, 0)
            pausebrush2.Visibility = Visibility.Visible
            pausebrush3.Visibility = Visibility.Visible
            pausebrush4.Visibility = Visibility.Visible
            pausebrush5.Visibility = Visibility.Visible
            ' Stimuli are set again on every resume and counter restarts; trial keeps its count, so
            ' a resumed session goes on recording after the earlier rows.
            resetlabelboard()
            setstim()
            counter = 0
            setbrushes()

        End If
        If (blackout Mod 2) <> 0 Then
            Rectangle1.Visibility = Visibility.Visible
            blackrect2.Visibility = Visibility.Visible
            go.Margin = New Thickness(10, 0, 0, 0)
            go.OpacityMask = playbrush
            goback.Visibility = Visibility.Visible
            pausebrush2.Visibility = Visibility.Hidden
            pausebrush3.Visibility = Visibility.Hidden
            pausebrush4.Visibility = Visibility.Hidden
            pausebrush5.Visibility = Visibility.Hidden
            ' Removes y(1) through y(15) from grid2 when pausing, so y must be indexable up to 15;
            ' this loop never touches index 0.
            Dim i As Integer = 1
            Do
                grid2.Children.Remove(y(i))
                i = i + 1
            Loop While i <= 15
            dissapearbrushes()
            removebrushes()
            ' BackRect1's fill and varwin are cleared on pause, and the resume branch here does
            ' not set them back.
            BackRect1.Fill = Brushes.Transparent
            varwin = ""
        End If
    End Sub
    Private Sub Form12_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.KeyUp
        Dim ss As Boolean = False
        Dim KeyId As Key = e.Key
    End Sub
    ''' <summary>
    ''' The timers are stopped before navigating to the menu, so their handlers stop running once
    ''' this page is left.
    ''' </summary>
    Private Sub gohome()
        killtimers()
        Me.NavigationService.Navigate(New Uri("MenuScreen.xaml", UriKind.Relative))
    End Sub
    Private Sub HomeKey1_Click(sender As Object, e As RoutedEventArgs) Handles HomeKey1.Click
        gohome()
    End Sub

    Private Sub setprofile()
    End Sub
    ''' <summary>
    ''' Shuffles shuffleArray in place, which the caller sees through ByRef, and then sets LblHitB
    ''' from rtn.
    ''' </summary>
    Private Sub Shuffle(ByRef shuffleArray() As Object)

        ' The outer loop runs exactly once.
        For i = 1 To 1

            ' count restarts at zero on every shuffle; resetlabelboard zeroes it as well.
            count = 0
            Dim j As Integer
            Dim r As Integer
            Dim temp As Object

            ' Each slot j swaps with a slot drawn with j as the lower bound and Length as the
            ' upper argument, so earlier slots are never revisited; this is the Fisher–Yates
            ' pattern as long as GetRandom stays below its upper argument.
            For j = 0 To shuffleArray.Length - 1
                r = GetRandom(j, shuffleArray.Length)
                temp = shuffleArray(j)
                shuffleArray(j) = shuffleArray(r)
                shuffleArray(r) = temp

            Next j

            ' rtn is built from PBSetarrayshuffle and only grows until resetlabelboard clears it,
            ' so LblHitB keeps the first character of the first shuffle after a reset. For
            ' example, a first shuffle of 3,7,1 gives rtn "371" and LblHitB "3"; a second shuffle
            ' of 5,2,… makes rtn "37152…" and LblHitB stays "3". Each item is also written to the
            ' console.
            For Each item In PBSetarrayshuffle
                Console.WriteLine(item.ToString())
                rtn = rtn & item.ToString()
            Next
            LblHitB.Content = Mid(rtn, 1, 1)
        Next i
    End Sub
    ''' <summary>
    ''' Uses the same in-place swap as Shuffle, but resets count2 and feeds remainders1 into rtn2
    ''' and lblHitD.
    ''' </summary>
    Private Sub Shuffle2(ByRef shuffleArray() As Object)
        For i = 1 To 1


            count2 = 0
            Dim j As Integer
            Dim r As Integer
            Dim temp As Object

            For j = 0 To shuffleArray.Length - 1
                r = GetRandom(j, shuffleArray.Length)
                temp = shuffleArray(j)
                shuffleArray(j) = shuffleArray(r)
                shuffleArray(r) = temp


            Next j

            ' rtn2 keeps growing across calls. Only resetlabelboard clears it, and only its first
            ' character reaches lblHitD, the computer's answer GameLoop draws.
            For Each item In remainders1
                Console.WriteLine(item.ToString())
                rtn2 = rtn2 & item.ToString()
            Next
            lblHitD.Content = Mid(rtn2, 1, 1)
        Next i
    End Sub
    ''' <summary>
    ''' Returns every board label to an empty string and every stored draw string and counter to its
    ''' start value, so the next setstim and shuffles begin from nothing. The pause branch of
    ''' pauseplaysub calls it before drawing new stimuli.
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
        ' Besides the labels, the remainders and remaindersF strings are emptied here so that
        ' leftovers from the last trial do not carry over.
        lblblock.Content = ""
        remainders = ""
        remaindersF = ""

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
        ' Only the BBBB, DDDD and FFFF rows have their backgrounds reset to transparent; every
        ' other row is reset by its content alone.
        BBBB1.Background = Brushes.Transparent
        BBBB2.Background = Brushes.Transparent
        BBBB3.Background = Brushes.Transparent
        BBBB4.Background = Brushes.Transparent
        BBBB5.Background = Brushes.Transparent
        BBBB6.Background = Brushes.Transparent
        BBBB7.Background = Brushes.Transparent
        BBBB8.Background = Brushes.Transparent
        BBBB9.Background = Brushes.Transparent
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

        DDDD1.Background = Brushes.Transparent
        DDDD2.Background = Brushes.Transparent
        DDDD3.Background = Brushes.Transparent
        DDDD4.Background = Brushes.Transparent
        DDDD5.Background = Brushes.Transparent
        DDDD6.Background = Brushes.Transparent
        DDDD7.Background = Brushes.Transparent
        DDDD8.Background = Brushes.Transparent
        DDDD9.Background = Brushes.Transparent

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
        FFFF1.Background = Brushes.Transparent
        FFFF2.Background = Brushes.Transparent
        FFFF3.Background = Brushes.Transparent
        FFFF4.Background = Brushes.Transparent
        FFFF5.Background = Brushes.Transparent
        FFFF6.Background = Brushes.Transparent
        FFFF7.Background = Brushes.Transparent
        FFFF8.Background = Brushes.Transparent
        FFFF9.Background = Brushes.Transparent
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
        III1.Content = ""
        III2.Content = ""
        III3.Content = ""
        III4.Content = ""
        III5.Content = ""
        III6.Content = ""
        III7.Content = ""
        III8.Content = ""
        III9.Content = ""
        ' Clearing lblpossiblesF leaves preFcontingencies with no fallback digits until something
        ' refills it.
        lblblockpreF.Content = ""
        lblblockerspreF.Content = ""
        lblpossiblesF.Content = ""
        ' Emptying rtn and rtn2 lets the next Shuffle and Shuffle2 take their hit from a fresh
        ' string; count, count2 and turn also restart at zero.
        rtn = ""
        count = 0
        rtn2 = ""
        count2 = 0
        turn = 0
    End Sub

    ''' <summary>
    ''' Stops both timers that drive the game; gohome calls it before leaving the page.
    ''' </summary>
    Private Sub killtimers()
        maintimer.Stop()
        trialtimer.Stop()

    End Sub

    Private Sub Button_Click_6(sender As Object, e As RoutedEventArgs)

    End Sub

    ''' <summary>
    ''' Only while running, with an even blackout, it clears y(1) through y(15) from grid2, the same
    ''' removal the pause branch does. While paused it does nothing.
    ''' </summary>
    Private Sub ForceTouch(sender As Object, e As RoutedEventArgs)
        If blackout Mod 2 = 0 Then

            Dim i As Integer = 1
            Do
                grid2.Children.Remove(y(i))
                i = i + 1
            Loop While i <= 15

        End If
    End Sub



End Class
