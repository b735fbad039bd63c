Imports System.Diagnostics.Stopwatch
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Shapes
Partial Public Class TTT3
    Inherits System.Windows.Controls.Page

#Region "Initialize"
#End Region

#Region "appear"
    ''' <summary>
    ''' A cell counts as completed only while its x rectangle's Name is "zy". Each line is checked
    ''' on its own, so several markers can appear in one call. This method only ever shows markers
    ''' and never hides them.
    ''' </summary>
    Private Sub appearbrushes()
        If x(1).Name = "zy" AndAlso x(2).Name = "zy" AndAlso x(3).Name = "zy" Then
            RR1.Visibility = Windows.Visibility.Visible
            ORR1.Visibility = Windows.Visibility.Visible
        End If

        If x(4).Name = "zy" AndAlso x(5).Name = "zy" AndAlso x(6).Name = "zy" Then
            RR2.Visibility = Windows.Visibility.Visible
            ORR2.Visibility = Windows.Visibility.Visible
        End If

        If x(7).Name = "zy" AndAlso x(8).Name = "zy" AndAlso x(9).Name = "zy" Then
            RR3.Visibility = Windows.Visibility.Visible
            ORR3.Visibility = Windows.Visibility.Visible
        End If
        If x(1).Name = "zy" AndAlso x(4).Name = "zy" AndAlso x(7).Name = "zy" Then
            CC1.Visibility = Windows.Visibility.Visible
            OCC1.Visibility = Windows.Visibility.Visible
        End If
        If x(2).Name = "zy" AndAlso x(5).Name = "zy" AndAlso x(8).Name = "zy" Then
            CC2.Visibility = Windows.Visibility.Visible
            OCC2.Visibility = Windows.Visibility.Visible
        End If
        If x(3).Name = "zy" AndAlso x(6).Name = "zy" AndAlso x(9).Name = "zy" Then
            CC3.Visibility = Windows.Visibility.Visible
            OCC3.Visibility = Windows.Visibility.Visible
        End If
        ' The main diagonal (cells 1, 5, 9) shows DD2, and the other diagonal (3, 5, 7) shows DD1.
        If x(1).Name = "zy" AndAlso x(5).Name = "zy" AndAlso x(9).Name = "zy" Then
            DD2.Visibility = Windows.Visibility.Visible
            ODD2.Visibility = Windows.Visibility.Visible
        End If
        If x(3).Name = "zy" AndAlso x(5).Name = "zy" AndAlso x(7).Name = "zy" Then
            DD1.Visibility = Windows.Visibility.Visible
            ODD1.Visibility = Windows.Visibility.Visible
        End If

    End Sub
#End Region

#Region "stimulus setting"
    ''' <summary>
    ''' x and y must already be allocated with upper bound of at least 9, because index 0 is never
    ''' used. The new names "x1" to "x9" are not "zy", so no marker counts right after this runs.
    ''' </summary>
    Private Sub setstim()
        ' The trial time is measured from the moment the new stimulus starts being built.
        triallength.Restart()
        Dim column As Integer = Nothing
        Dim row As Integer = Nothing
        ' Cell n goes to row (n-1)\3 and column ((n-1) Mod 3)+1, so cell 6 lands at row 1, column
        ' 3. Grid column 0 stays empty.
        For counthit = 1 To 9
            Select Case counthit
                Case 1
                    column = 1
                    row = 0
                Case 2
                    column = 2
                    row = 0
                Case 3
                    column = 3
                    row = 0
                Case 4
                    column = 1
                    row = 1
                Case 5
                    column = 2
                    row = 1
                Case 6
                    column = 3
                    row = 1
                Case 7
                    column = 1
                    row = 2
                Case 8
                    column = 2
                    row = 2
                Case 9
                    column = 3
                    row = 2
            End Select
            y(counthit) = New Rectangle
            y(counthit).Fill = Brushes.White
            y(counthit).Stroke = Brushes.Black
            y(counthit).StrokeThickness = 10
            y(counthit).SetValue(Grid.RowProperty, row)
            y(counthit).SetValue(Grid.ColumnProperty, column)
            y(counthit).Height = 180
            y(counthit).Width = 180
            y(counthit).Name = ("y" & counthit)
            ' Tag carries the cell number so the shared ellipse_hit handler can tell which cell
            ' raised the event.
            y(counthit).Tag = counthit
            AddHandler y(counthit).MouseEnter, AddressOf ellipse_hit
            grid2.Children.Add(y(counthit))
            x(counthit) = New Rectangle
            x(counthit).Fill = Brushes.White
            x(counthit).Stroke = Brushes.Black
            x(counthit).StrokeThickness = 10
            x(counthit).SetValue(Grid.RowProperty, row)
            x(counthit).SetValue(Grid.ColumnProperty, column)
            x(counthit).Height = 180
            x(counthit).Width = 180
            x(counthit).Name = ("x" & counthit)
            x(counthit).Tag = counthit
            AddHandler x(counthit).MouseEnter, AddressOf ellipse_hit

        Next
        varwin = ""
    End Sub
#End Region

    ''' <summary>
    ''' The move engine that setstim attaches to every cell, as in TicTacToe 2. A touch on a free
    ''' cell is the subject's move (orange, x named "zy"); the computer answers in a blue cell named
    ''' "zx": B by Shuffle, D by the first cell of Shuffle2's order (LblPreD), F and H by the preF
    ''' and preH rules (a cell that blocks the subject's line, else any free one). Each move goes
    ''' into its hit label (GameLoop replays them) and its row of scratch labels; a full line or a
    ''' full board ends the trial.
    ''' </summary>
    Private Async Sub ellipse_hit(sender As Object, e As MouseEventArgs)
        Dim cell As Integer = CInt(CType(sender, Rectangle).Tag)
        ' A marked cell, or a touch while the trial ends, counts for nothing.
        Dim moves As Integer = 9 - FreeCells(x).Split(","c).Length
        ' NoTouchRect here covers the cells only as an arrow, so a touch while the computer is
        ' still to answer (an odd count) is ignored as well.
        If sonictime OrElse x(cell).Name <> "x" & cell OrElse moves Mod 2 = 1 Then Exit Sub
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
                lblHitD.Content = Mid(LblPreD.Content, 1, 1)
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
                    ' PF / FPH mark the cells that block the subject; preF / preH pick one of them
                    ' (lblblockers...) or else any free cell (lblpossibles...).
                    Dim blockers As String = ""
                    For j As Integer = 1 To 9
                        Dim blocks As Boolean = Blocker(x, j)
                        CType(FindName(If(moves = 4, "PF", "FPH") & j), Label).Content = If(blocks, "+", "")
                        If blocks Then blockers = blockers & j
                    Next
                    If moves = 4 Then
                        lblblockerspreF.Content = blockers
                        lblpossiblesF.Content = FreeCells(x).Replace(",", "")
                        preFcontingencies()
                    Else
                        lblblockerspreH.Content = blockers
                        lblpossiblesH.Content = FreeCells(x).Replace(",", "")
                        preHcontingencies()
                    End If
                    CType(FindName(If(moves = 4, "FFFF", "HHHH") & If(moves = 4, lblHitF, lblHitH).Content), Label).Background = Brushes.DarkRed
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
