' Runs the pause/play toggle, home navigation, two shuffle routines and a full board reset for the
' TTT1 page. Each call to pauseplaysub raises a shared blackout count, and its parity picks the
' branch. An even count clears the board through resetlabelboard, restarts play and sets up
' brushes, while an odd count shows the overlay and strips the board's visuals. Shuffle and
' Shuffle2 append their results to rtn and rtn2, which only resetlabelboard empties, so the
' characters they show change only after a reset. gohome stops maintimer before leaving the page.
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Shapes

Partial Public Class TTT1
    Inherits Page

    Private PHSetarrayshuffle() As String
    Dim remainders As String
    Dim remainders1() As String
    Dim count As Integer
    ''' <summary>
    ''' Holds every shuffled entry since the last resetlabelboard, joined end to end; only its first
    ''' character is ever shown.
    ''' </summary>
    Dim rtn As String
    Dim count2 As Integer
    Dim rtn2 As String
    Dim counter As Integer


    Private Sub pauseplay_Click(sender As Object, e As RoutedEventArgs) Handles pauseplay.Click
        pauseplaysub()
    End Sub

    ''' <summary>
    ''' The parity of blackout records the state, so each call flips between the two branches; going
    ''' from 3 to 4 runs the even branch, and the next call, to 5, runs the odd one. Only one branch
    ''' runs per call because the two tests are exact opposites.
    ''' </summary>
    Private Sub pauseplaysub()
        blackout = blackout + 1
        'Check for BLackout - even blackout
        If blackout Mod 2 = 0 Then
            blackrect2.Visibility = Visibility.Hidden
            goback.Visibility = Visibility.Hidden
            go.OpacityMask = CType(Me.FindResource("pausebrush1"), Brush)
            go.Margin = New Thickness(0, 0, 0, 0)
            'Display pause bars
            pausebrush2.Visibility = Visibility.Visible
            pausebrush3.Visibility = Visibility.Visible
            pausebrush4.Visibility = Visibility.Visible
            pausebrush5.Visibility = Visibility.Visible
            ' Labels, rtn, rtn2 and turn are cleared before setstim and setbrushes run, so those
            ' start from an empty board and empty shuffle strings.
            resetlabelboard()
            setstim()
            'set counter to zero(different counter used for pausing)
            counter = 0
            ' Background mode returns at once, so the beep plays while setbrushes runs.
            My.Computer.Audio.Play("Stimuli/TransitionBeep.Wav", AudioPlayMode.Background)
            setbrushes()
        End If
        If blackout Mod 2 <> 0 Then
            blackrect2.Visibility = Visibility.Visible
            go.Margin = New Thickness(10, 0, 0, 0)
            'Display Run glyph
            go.OpacityMask = playbrush
            goback.Visibility = Visibility.Visible
            pausebrush2.Visibility = Visibility.Hidden
            pausebrush3.Visibility = Visibility.Hidden
            pausebrush4.Visibility = Visibility.Hidden
            pausebrush5.Visibility = Visibility.Hidden
            ' Removes y(1) through y(15) from g2; index 0 is never visited by this loop.
            For g As Integer = 1 To 15
                g2.Children.Remove(y(g))
            Next
            dissapearbrushes()
            removebrushes()
            BackRect1.Fill = Brushes.Transparent
            varwin = ""
        End If
    End Sub

    ''' <summary>
    ''' Bound to the page's KeyUp event; with an empty body, key releases change nothing on this
    ''' page.
    ''' </summary>
    Private Sub Form12_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyUp

    End Sub

    Private Sub gohome()
        ' maintimer is stopped before navigating so its ticks do not keep running once the menu
        ' page replaces this one.
        maintimer.Stop()
        NavigationService.Navigate(New Uri("MenuScreen.xaml", UriKind.Relative))
    End Sub

    Private Sub HomeKey1_Click(sender As Object, e As RoutedEventArgs) Handles HomeKey1.Click
        gohome()
    End Sub

    'SHUFFLE
    Private Sub Shuffle(ByRef shuffleArray As Object())
        ' The outer loop runs exactly once. Each position t is swapped in place with the index
        ' GetRandom returns for t and the array length, so the caller's array ends up reordered.
        For c As Integer = 1 To 1 Step 1
            count = 0
            Dim t As Integer
            Dim swapVariable As Object
            For t = 0 To shuffleArray.Length - 1
                Dim r = GetRandom(t, shuffleArray.Length)
                swapVariable = shuffleArray(t)
                shuffleArray(t) = shuffleArray(r)
                shuffleArray(r) = swapVariable
            Next

            ' Entries are read as String, so each element must convert to a string. rtn is not
            ' cleared here: after a reset, a first call yielding 3, 7, 1 makes rtn "371" and PHSet
            ' "3"; a second call yielding 9, 2, 5 makes rtn "371925" and PHSet stays "3".
            For Each number As String In shuffleArray
                Console.WriteLine(number)
                rtn = rtn + number
            Next
            PHSet.Content = Mid(rtn, 1, 1)
        Next
    End Sub

    'SHUFFLE
    Private Sub Shuffle2(ByRef shuffleArray As Object())
        ' Runs the same single swap pass as Shuffle on the array it is given, reordering the
        ' caller's array in place.
        For c As Integer = 1 To 1 Step 1
            count2 = 0
            Dim t As Integer
            Dim swapVariable As Object
            For t = 0 To shuffleArray.Length - 1
                Dim r = GetRandom(t, shuffleArray.Length)
                swapVariable = shuffleArray(t)
                shuffleArray(t) = shuffleArray(r)
                shuffleArray(r) = swapVariable
            Next

            ' The join reads the remainders1 field, not the parameter, so AlgoResp2 follows
            ' remainders1's current order; the two match only when the caller passes remainders1
            ' itself.
            For Each number As String In remainders1
                Console.WriteLine(number)
                ' rtn2 keeps growing across calls until resetlabelboard clears it; only its first
                ' character reaches AlgoResp2, the computer's answer GameLoop draws.
                rtn2 = rtn2 + number
            Next
            AlgoResp2.Content = Mid(rtn2, 1, 1)
        Next
    End Sub

    'resets all the labels
    Private Sub resetlabelboard()
        ' Clears every board label group (FH, PH, AH, SH, TH, FRH, SVH, SPH, F2PH, S2PH and AA
        ' through JJJ), along with the hit, algorithm and block labels, which returns the page to
        ' an empty board.
        FH1.Content = ""
        FH2.Content = ""
        FH3.Content = ""
        FH4.Content = ""
        FH5.Content = ""
        FH6.Content = ""
        FH7.Content = ""
        FH8.Content = ""
        FH9.Content = ""
        lblFirstHit.Content = ""
        PH1.Content = ""
        PH2.Content = ""
        PH3.Content = ""
        PH4.Content = ""
        PH5.Content = ""
        PH6.Content = ""
        PH7.Content = ""
        PH8.Content = ""
        PH9.Content = ""
        AH1.Content = ""
        AH2.Content = ""
        AH3.Content = ""
        AH4.Content = ""
        AH5.Content = ""
        AH6.Content = ""
        AH7.Content = ""
        AH8.Content = ""
        AH9.Content = ""
        PHSet.Content = ""
        SH1.Content = ""
        SH2.Content = ""
        SH3.Content = ""
        SH4.Content = ""
        SH5.Content = ""
        SH6.Content = ""
        SH7.Content = ""
        SH8.Content = ""
        SH9.Content = ""
        lblSecondHit.Content = ""
        TH1.Content = ""
        TH2.Content = ""
        TH3.Content = ""
        TH4.Content = ""
        TH5.Content = ""
        TH6.Content = ""
        TH7.Content = ""
        TH8.Content = ""
        TH9.Content = ""
        lblThirdHit.Content = ""
        FRH1.Content = ""
        FRH2.Content = ""
        FRH3.Content = ""
        FRH4.Content = ""
        FRH5.Content = ""
        FRH6.Content = ""
        FRH7.Content = ""
        FRH8.Content = ""
        FRH9.Content = ""
        AlgoResp2.Content = ""
        lblFourthHit.Content = ""
        SVH1.Content = ""
        SVH2.Content = ""
        SVH3.Content = ""
        SVH4.Content = ""
        SVH5.Content = ""
        SVH6.Content = ""
        SVH7.Content = ""
        SVH8.Content = ""
        SVH9.Content = ""
        SPH1.Content = ""
        SPH2.Content = ""
        SPH3.Content = ""
        SPH4.Content = ""
        SPH5.Content = ""
        SPH6.Content = ""
        SPH7.Content = ""
        SPH8.Content = ""
        SPH9.Content = ""
        lblSeventhHit.Content = ""
        F2PH1.Content = ""
        F2PH2.Content = ""
        F2PH3.Content = ""
        F2PH4.Content = ""
        F2PH5.Content = ""
        F2PH6.Content = ""
        F2PH7.Content = ""
        F2PH8.Content = ""
        F2PH9.Content = ""
        S2PH1.Content = ""
        S2PH2.Content = ""
        S2PH3.Content = ""
        S2PH4.Content = ""
        S2PH5.Content = ""
        S2PH6.Content = ""
        S2PH7.Content = ""
        S2PH8.Content = ""
        S2PH9.Content = ""
        lblEighthHit.Content = ""
        lblNInthHit.Content = ""
        LblAlgo2.Content = ""
        lblblock.Content = ""
        ' Only the remainders string is emptied here; the remainders1 array is left as it is, so
        ' Shuffle2 still reads its last contents after a reset.
        remainders = ""
        AA1.Content = ""
        AA2.Content = ""
        AA3.Content = ""
        AA4.Content = ""
        AA5.Content = ""
        AA6.Content = ""
        AA7.Content = ""
        AA8.Content = ""
        AA9.Content = ""
        BB1.Content = ""
        BB2.Content = ""
        BB3.Content = ""
        BB4.Content = ""
        BB5.Content = ""
        BB6.Content = ""
        BB7.Content = ""
        BB8.Content = ""
        BB9.Content = ""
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
        EEE1.Content = ""
        EEE2.Content = ""
        EEE3.Content = ""
        EEE4.Content = ""
        EEE5.Content = ""
        EEE6.Content = ""
        EEE7.Content = ""
        EEE8.Content = ""
        EEE9.Content = ""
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
        JJJ1.Content = ""
        JJJ2.Content = ""
        JJJ3.Content = ""
        JJJ4.Content = ""
        JJJ5.Content = ""
        JJJ6.Content = ""
        JJJ7.Content = ""
        JJJ8.Content = ""
        JJJ9.Content = ""
        ' Emptying rtn and rtn2 lets the next Shuffle or Shuffle2 call put a new first character
        ' into PHSet or AlgoResp2. Without this, those labels would keep the first character from
        ' before the reset.
        rtn = ""
        count = 0
        rtn2 = ""
        count2 = 0
        ' turn and lblWinSet are cleared last, so the next round starts with a zero turn count and
        ' no win text.
        turn = 0
        lblWinSet.Content = ""
    End Sub
End Class
