Imports System.Timers
Imports System.Math
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Shapes
Imports System.Windows.Media.Animation
Imports System.Diagnostics
Imports Phidget22

Partial Public Class TTT2
    Inherits Page

    ''' <summary>
    ''' Shows the bar pair for each full row, column or diagonal of marked squares. Bars are only
    ''' ever made visible here, never hidden. All nine x squares must exist, since And evaluates
    ''' every operand.
    ''' </summary>
    Private Sub appearbrushes()
        If x(1).Name = "zy" And x(2).Name = "zy" And x(3).Name = "zy" Then
            RR1.Visibility = Visibility.Visible
            ORR1.Visibility = Visibility.Visible
        End If
        If x(4).Name = "zy" And x(5).Name = "zy" And x(6).Name = "zy" Then
            RR2.Visibility = Visibility.Visible
            ORR2.Visibility = Visibility.Visible
        End If
        If x(7).Name = "zy" And x(8).Name = "zy" And x(9).Name = "zy" Then
            RR3.Visibility = Visibility.Visible
            ORR3.Visibility = Visibility.Visible
        End If


        If x(1).Name = "zy" And x(4).Name = "zy" And x(7).Name = "zy" Then
            CC1.Visibility = Visibility.Visible
            OCC1.Visibility = Visibility.Visible
        End If
        If x(2).Name = "zy" And x(5).Name = "zy" And x(8).Name = "zy" Then
            CC2.Visibility = Visibility.Visible
            OCC2.Visibility = Visibility.Visible
        End If
        If x(3).Name = "zy" And x(6).Name = "zy" And x(9).Name = "zy" Then
            CC3.Visibility = Visibility.Visible
            OCC3.Visibility = Visibility.Visible
        End If

        ' The 1-5-9 diagonal uses DD2, and the 3-5-7 diagonal uses DD1.
        If x(1).Name = "zy" And x(5).Name = "zy" And x(9).Name = "zy" Then
            DD2.Visibility = Visibility.Visible
            ODD2.Visibility = Visibility.Visible
        End If
        If x(3).Name = "zy" And x(5).Name = "zy" And x(7).Name = "zy" Then
            DD1.Visibility = Visibility.Visible
            ODD1.Visibility = Visibility.Visible
        End If


    End Sub

    Private Sub setstim()

        ' Elapsed fires on a thread-pool thread, so any UI work it does must go through the
        ' Dispatcher.
        trialtimer.Interval = 10
        trialtimer.Start()
        triallength.Restart()
        Dim coli As Integer = 0
        Dim roww As Integer

        ' The column is (i-1) Mod 3 + 1 and the row is (i-1) \ 3, so grid column 0 stays empty.
        ' For example, i=5 gives column 2, row 1.
        For i As Integer = 1 To 9
            Select Case i
                Case 1
                    coli = 1
                    roww = 0
                Case 2
                    coli = 2
                    roww = 0
                Case 3
                    coli = 3
                    roww = 0
                Case 4
                    coli = 1
                    roww = 1
                Case 5
                    coli = 2
                    roww = 1
                Case 6
                    coli = 3
                    roww = 1
                Case 7
                    coli = 1
                    roww = 2
                Case 8
                    coli = 2
                    roww = 2
                Case 9
                    coli = 3
                    roww = 2
            End Select

            y(i) = New Rectangle
            y(i).Fill = Windows.Media.Brushes.White
            y(i).Stroke = Windows.Media.Brushes.Black
            y(i).StrokeThickness = 10
            y(i).SetValue(Grid.RowProperty, roww)
            y(i).SetValue(Grid.ColumnProperty, coli)
            y(i).Height = 180
            y(i).Width = 180
            y(i).Name = "y" & i
            ' The Tag carries the square index to ellipse_hit.
            y(i).Tag = i
            AddHandler y(i).MouseEnter, AddressOf ellipse_hit
            grid2.Children.Add(y(i))

            x(i) = New Rectangle
            x(i).Fill = Windows.Media.Brushes.White
            x(i).Stroke = Windows.Media.Brushes.Black
            x(i).StrokeThickness = 10
            x(i).SetValue(Grid.RowProperty, roww)
            x(i).SetValue(Grid.ColumnProperty, coli)
            x(i).Height = 180
            x(i).Width = 180
            ' Names start as "x1" to "x9", so appearbrushes shows no bar until squares are renamed
            ' "zy".
            x(i).Name = "x" & i
            x(i).Tag = i
            AddHandler x(i).MouseEnter, AddressOf ellipse_hit
        Next
        varwin = ""
    End Sub

    ''' <summary>
    ''' The move engine that setstim attaches to every cell, as in TicTacToe 1. A touch on a free
    ''' cell is the subject's move (orange, x named "zy"); the computer answers in a blue cell named
    ''' "zx": B by Shuffle, D by Shuffle2, F by the preF rule (a cell that blocks the subject's
    ''' line, else any free one) and H by GetRandom over the free cells. Each move goes into its hit
    ''' label (GameLoop replays them) and its row of scratch labels; a full line or a full board
    ''' ends the trial.
    ''' </summary>
    Private Async Sub ellipse_hit(sender As Object, e As MouseEventArgs)
        Dim cell As Integer = CInt(CType(sender, Rectangle).Tag)
        ' A marked cell, or a touch while the trial ends, counts for nothing.
        If sonictime OrElse x(cell).Name <> "x" & cell Then Exit Sub
        Dim moves As Integer = 9 - FreeCells(x).Split(","c).Length
        MarkCell(x, y, cell, "zy")
        Select Case moves
            Case 0
                lblHitA.Content = cell
                FillBoard(Me, x, "A", "")
                PBSetarrayshuffle = FreeCells(x).Split(","c)
                FillBoard(Me, x, "PB", "+")
                Shuffle(PBSetarrayshuffle)
                MarkCell(x, y, CInt(LblHitB.Content), "zx")
                CType(FindName("BBBB" & LblHitB.Content), Label).Background = Brushes.DarkRed
                FillBoard(Me, x, "B", "")
                turn = 1
            Case 2
                lblHitC.Content = cell
                FillBoard(Me, x, "C", "")
                remainders = FreeCells(x)
                remainders1 = remainders.Split(","c)
                FillBoard(Me, x, "PD", "+")
                Shuffle2(remainders1)
                MarkCell(x, y, CInt(lblHitD.Content), "zx")
                CType(FindName("DDDD" & lblHitD.Content), Label).Background = Brushes.DarkRed
                FillBoard(Me, x, "D", "")
                turn = 2
            Case 4, 6
                ' The subject's 5th and 7th moves; the computer's 6th and 8th follow one step
                ' later, so GameLoop shows each on its own board.
                Dim hit As Label = If(moves = 4, lblHitE, lblHitG)
                hit.Content = cell
                FillBoard(Me, x, If(moves = 4, "E", "G"), "")
                turn = If(moves = 4, 3, 5)
                If Not gameover() Then
                    NoTouchRect.Visibility = Visibility.Visible
                    Await Delay()
                    If moves = 4 Then
                        For j As Integer = 1 To 9
                            CType(FindName("PF" & j), Label).Content = If(Blocker(x, j), "+", "")
                        Next
                        lblpossiblesF.Content = FreeCells(x).Replace(",", "")
                        preFcontingencies()
                        CType(FindName("FFFF" & lblHitF.Content), Label).Background = Brushes.DarkRed
                    Else
                        Dim free() As String = FreeCells(x).Split(","c)
                        lblHitH.Content = free(GetRandom(0, free.Length))
                    End If
                    Dim answer As Label = If(moves = 4, lblHitF, lblHitH)
                    MarkCell(x, y, CInt(answer.Content), "zx")
                    FillBoard(Me, x, If(moves = 4, "F", "H"), "")
                    turn = turn + 1
                    If Not gameover() Then NoTouchRect.Visibility = Visibility.Hidden
                End If
            Case 8
                lblHitI.Content = cell
                FillBoard(Me, x, "I", "")
                turn = 7
                gameover()
        End Select
    End Sub

    ''' <summary>
    ''' Ends the trial when a line is full (lblWinSet takes its cells, lblOutcome and varwin the
    ''' winner; a computer line shows its red pictures) or no cell is free (a draw).
    ''' </summary>
    Private Function gameover() As Boolean
        lblWinSet.Content = ""
        Dim reds() As Rectangle = {RedRR1, RedRR2, RedRR3, RedCC1, RedCC2, RedCC3, RedDD2, RedDD1}
        Dim redOs() As Rectangle = {RedORR1, RedORR2, RedORR3, RedOCC1, RedOCC2, RedOCC3, RedODD2, RedODD1}
        For l As Integer = 0 To 7
            Dim owner As String = LineOwner(x, BoardLines(l))
            If owner <> "" Then
                lblWinSet.Content = BoardLines(l)
                varwin = If(owner = "zy", "Ywon", "compwon")
                lblOutcome.Content = If(owner = "zy", "Win", "Loss")
                If owner = "zx" Then
                    reds(l).Visibility = Visibility.Visible
                    redOs(l).Visibility = Visibility.Visible
                End If
            End If
        Next
        If CStr(lblWinSet.Content) = "" AndAlso FreeCells(x) <> "" Then Return False
        If CStr(lblWinSet.Content) = "" Then lblOutcome.Content = "Draw"
        NoTouchRect.Visibility = Visibility.Visible
        TrialFinish()
        Return True
    End Function

End Class
