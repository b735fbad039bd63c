' Runs the touch version of a tic-tac-toe trial on a WPF page and shows which lines are complete.
' setstim builds two parallel nine-cell arrays: y holds the visible cells in g2, and x holds marks
' kept in each Name ("x" & cell when free, "zy" for the subject, "zx" for the computer).
' ellipse_hit handles each touch on a cell, answers with a computer move and calls gameover to end
' the trial. setbrushes lays out eight line images plus their OrangScreen copies, appearbrushes
' reveals those that match the subject's complete lines, dissapearbrushes hides them all again,
' and removebrushes takes the copies and the y cells off their panels.
#Region "Imports"
Imports System.Data.OleDb
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Windows.Shapes
Imports System.Windows.Media.Animation
Imports System.Windows.Threading
Imports MahApps.Metro.Controls
Imports ApeTouch.ApeLinker

#End Region 'Imports

Partial Public Class TTT1
    Inherits Page

#Region "Fields"

    ''' <summary>
    ''' Empty after setstim; gameover sets it to "Ywon" or "compwon" when a line is complete, and
    ''' leaves it unchanged on a draw.
    ''' </summary>
    Private varwin As String

#End Region 'Fields

#Region "Methods"
    Private Sub addfirstx()

    End Sub
    ''' <summary>
    ''' Moves GridCH to follow the pointer only when the pointer's X is past 1920; below 1920 it
    ''' parks GridCH at (-208, -8), and at exactly 1920 it leaves it where it was. Example: pointer
    ''' at (2060, 150) gives left CInt(0.46 * 100) = 46 and top CInt(0.46 * 100) = 46.
    ''' </summary>
    Private Sub pongMain_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove

        Dim MousePos As Point
        MousePos = Mouse.GetPosition(WholeGrid)

        If MousePos.X > 1920 Then
            Dim newxgame As Integer = CInt(0.46 * (MousePos.X - 1960))
            Canvas.SetLeft(GridCH, newxgame)
            Dim newygame As Integer = CInt(0.46 * (MousePos.Y - 50))
            Canvas.SetTop(GridCH, newygame)
        End If
        If MousePos.X < 1920 Then
            Canvas.SetLeft(GridCH, -208)
            Canvas.SetTop(GridCH, -8)
        End If

        ' With CursorViz on, the cursor is an arrow everywhere; with it off, the cursor is hidden
        ' from X 1920 onward and is an arrow to the left of that.
        If My.Settings.CursorViz = True Then
            If MousePos.X < 1920 Then 'if on game_screen
                Mouse.OverrideCursor = Cursors.Arrow
            ElseIf MousePos.X >= 1920 Then
                Mouse.OverrideCursor = Cursors.Arrow
            End If
        End If
        If My.Settings.CursorViz = False Then
            If MousePos.X < 1920 Then 'if on game_screen
                Mouse.OverrideCursor = Cursors.Arrow
            ElseIf MousePos.X >= 1920 Then
                Mouse.OverrideCursor = Cursors.None
            End If
        End If
    End Sub
    ''' <summary>
    ''' Undoes only what setbrushes and setstim added: the eight O-copies on OrangScreen and the
    ''' nine y cells on g2. RR1 to DD2 and the x array stay in place.
    ''' </summary>
    Private Sub removebrushes()

        OrangScreen.Children.Remove(ORR1)
        OrangScreen.Children.Remove(ORR2)
        OrangScreen.Children.Remove(ORR3)
        OrangScreen.Children.Remove(OCC1)
        OrangScreen.Children.Remove(OCC2)
        OrangScreen.Children.Remove(OCC3)
        OrangScreen.Children.Remove(ODD1)
        OrangScreen.Children.Remove(ODD2)

        g2.Children.Remove(y(1))
        g2.Children.Remove(y(2))
        g2.Children.Remove(y(3))
        g2.Children.Remove(y(4))
        g2.Children.Remove(y(5))
        g2.Children.Remove(y(6))
        g2.Children.Remove(y(7))
        g2.Children.Remove(y(8))
        g2.Children.Remove(y(9))
    End Sub
    ''' <summary>
    ''' Each of the eight images gets one ImageBrush shared by a main shape and its OrangScreen
    ''' copy, both hidden, 600 by 600 at (340, 60). Because the copies are added to OrangScreen on
    ''' every call, removebrushes must run before this is called again, since WPF rejects an element
    ''' that already has a parent.
    ''' </summary>
    Private Sub setbrushes()

        Dim imgBrush1 As New ImageBrush
        imgBrush1.ImageSource = New BitmapImage(New Uri("Stimuli/Bot1.png", UriKind.Relative))

        Canvas.SetLeft(RR1, 340)
        Canvas.SetTop(RR1, 60)
        With RR1
            .Height = 600
            .Width = 600
            .Fill = imgBrush1
            .Visibility = System.Windows.Visibility.Hidden
        End With
        OrangScreen.Children.Add(ORR1)
        Canvas.SetLeft(ORR1, 340)
        Canvas.SetTop(ORR1, 60)
        With ORR1
            .Height = 600
            .Width = 600
            .Fill = imgBrush1
            .Visibility = System.Windows.Visibility.Hidden
        End With

        Dim imgBrush2 As New ImageBrush
        imgBrush2.ImageSource = New BitmapImage(New Uri("Stimuli/Bot2.png", UriKind.Relative))
        Canvas.SetLeft(RR2, 340)
        Canvas.SetTop(RR2, 60)
        With RR2
            .Height = 600
            .Width = 600
            .Fill = imgBrush2
            .Visibility = System.Windows.Visibility.Hidden
        End With
        OrangScreen.Children.Add(ORR2)
        Canvas.SetLeft(ORR2, 340)
        Canvas.SetTop(ORR2, 60)
        With ORR2
            .Height = 600
            .Width = 600
            .Fill = imgBrush2
            .Visibility = System.Windows.Visibility.Hidden
        End With

        Dim imgBrush3 As New ImageBrush
        imgBrush3.ImageSource = New BitmapImage(New Uri("Stimuli/Bot3.png", UriKind.Relative))
        Canvas.SetLeft(RR3, 340)
        Canvas.SetTop(RR3, 60)
        With RR3
            .Height = 600
            .Width = 600
            .Fill = imgBrush3
            .Visibility = System.Windows.Visibility.Hidden
        End With
        OrangScreen.Children.Add(ORR3)
        Canvas.SetLeft(ORR3, 340)
        Canvas.SetTop(ORR3, 60)
        With ORR3
            .Height = 600
            .Width = 600
            .Fill = imgBrush3
            .Visibility = System.Windows.Visibility.Hidden
        End With
        Dim imgBrush4 As New ImageBrush

        imgBrush4.ImageSource = New BitmapImage(New Uri("Stimuli/Col1.png", UriKind.Relative))

        Canvas.SetLeft(CC1, 340)
        Canvas.SetTop(CC1, 60)
        With CC1
            .Height = 600
            .Width = 600
            .Fill = imgBrush4
            .Visibility = System.Windows.Visibility.Hidden
        End With
        OrangScreen.Children.Add(OCC1)
        Canvas.SetLeft(OCC1, 340)
        Canvas.SetTop(OCC1, 60)
        With OCC1
            .Height = 600
            .Width = 600
            .Fill = imgBrush4
            .Visibility = System.Windows.Visibility.Hidden
        End With
        Dim imgBrush5 As New ImageBrush
        imgBrush5.ImageSource = New BitmapImage(New Uri("Stimuli/Col2.png", UriKind.Relative))
        Canvas.SetLeft(CC2, 340)
        Canvas.SetTop(CC2, 60)
        With CC2
            .Height = 600
            .Width = 600
            .Fill = imgBrush5
            .Visibility = System.Windows.Visibility.Hidden
        End With
        OrangScreen.Children.Add(OCC2)
        Canvas.SetLeft(OCC2, 340)
        Canvas.SetTop(OCC2, 60)
        With OCC2
            .Height = 600
            .Width = 600
            .Fill = imgBrush5
            .Visibility = System.Windows.Visibility.Hidden
        End With
        Dim imgBrush6 As New ImageBrush
        imgBrush6.ImageSource = New BitmapImage(New Uri("Stimuli/Col3.png", UriKind.Relative))
        Canvas.SetLeft(CC3, 340)
        Canvas.SetTop(CC3, 60)
        With CC3
            .Height = 600
            .Width = 600
            .Fill = imgBrush6
            .Visibility = System.Windows.Visibility.Hidden
        End With
        OrangScreen.Children.Add(OCC3)
        Canvas.SetLeft(OCC3, 340)
        Canvas.SetTop(OCC3, 60)
        With OCC3
            .Height = 600
            .Width = 600
            .Fill = imgBrush6
            .Visibility = System.Windows.Visibility.Hidden
        End With
        Dim imgBrush7 As New ImageBrush
        imgBrush7.ImageSource = New BitmapImage(New Uri("Stimuli/Dia1.png", UriKind.Relative))
        Canvas.SetLeft(DD1, 340)
        Canvas.SetTop(DD1, 60)
        With DD1
            .Height = 600
            .Width = 600
            .Fill = imgBrush7
            .Visibility = System.Windows.Visibility.Hidden
        End With
        OrangScreen.Children.Add(ODD1)
        Canvas.SetLeft(ODD1, 340)
        Canvas.SetTop(ODD1, 60)
        With ODD1
            .Height = 600
            .Width = 600
            .Fill = imgBrush7
            .Visibility = System.Windows.Visibility.Hidden
        End With
        Dim imgBrush8 As New ImageBrush
        imgBrush8.ImageSource = New BitmapImage(New Uri("Stimuli/Dia2.png", UriKind.Relative))
        Canvas.SetLeft(DD2, 340)
        Canvas.SetTop(DD2, 60)
        With DD2
            .Height = 600
            .Width = 600
            .Fill = imgBrush8
            .Visibility = System.Windows.Visibility.Hidden
        End With
        OrangScreen.Children.Add(ODD2)
        Canvas.SetLeft(ODD2, 340)
        Canvas.SetTop(ODD2, 60)
        With ODD2
            .Height = 600
            .Width = 600
            .Fill = imgBrush8
            .Visibility = System.Windows.Visibility.Hidden
        End With
        ' A z-index of -2 places every line image behind panel children left at the default of 0.
        Panel.SetZIndex((RR1), -2)
        Panel.SetZIndex((RR2), -2)
        Panel.SetZIndex((RR3), -2)
        Panel.SetZIndex((CC1), -2)
        Panel.SetZIndex((CC2), -2)
        Panel.SetZIndex((CC3), -2)
        Panel.SetZIndex((DD1), -2)
        Panel.SetZIndex((DD2), -2)

        Panel.SetZIndex((ORR1), -2)
        Panel.SetZIndex((ORR2), -2)
        Panel.SetZIndex((ORR3), -2)
        Panel.SetZIndex((OCC1), -2)
        Panel.SetZIndex((OCC2), -2)
        Panel.SetZIndex((OCC3), -2)
        Panel.SetZIndex((ODD1), -2)
        Panel.SetZIndex((ODD2), -2)
    End Sub
    ''' <summary>
    ''' appearbrushes only ever shows shapes, so this is the sole way to clear them between trials.
    ''' </summary>
    Private Sub dissapearbrushes()
        RR1.Visibility = Windows.Visibility.Hidden
        ORR1.Visibility = Windows.Visibility.Hidden
        RR2.Visibility = Windows.Visibility.Hidden
        ORR2.Visibility = Windows.Visibility.Hidden
        RR3.Visibility = Windows.Visibility.Hidden
        ORR3.Visibility = Windows.Visibility.Hidden
        CC1.Visibility = Windows.Visibility.Hidden
        OCC1.Visibility = Windows.Visibility.Hidden
        CC2.Visibility = Windows.Visibility.Hidden
        OCC2.Visibility = Windows.Visibility.Hidden
        CC3.Visibility = Windows.Visibility.Hidden
        OCC3.Visibility = Windows.Visibility.Hidden
        DD1.Visibility = Windows.Visibility.Hidden
        ODD1.Visibility = Windows.Visibility.Hidden
        DD2.Visibility = Windows.Visibility.Hidden
        ODD2.Visibility = Windows.Visibility.Hidden

    End Sub
    ''' <summary>
    ''' Checks all eight lines against the subject's "zy" marks only, and does not stop at the first
    ''' match, so several line images can show at once. Rows 1-2-3, 4-5-6 and 7-8-9 map to RR1 to
    ''' RR3, columns 1-4-7, 2-5-8 and 3-6-9 map to CC1 to CC3, 1-5-9 maps to DD2 and 3-5-7 maps to
    ''' DD1. Example: marks on 3, 5 and 7 show DD1 and ODD1.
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
        If x(1).Name = "zy" AndAlso x(5).Name = "zy" AndAlso x(9).Name = "zy" Then
            DD2.Visibility = Windows.Visibility.Visible
            ODD2.Visibility = Windows.Visibility.Visible
        End If
        If x(3).Name = "zy" AndAlso x(5).Name = "zy" AndAlso x(7).Name = "zy" Then
            DD1.Visibility = Windows.Visibility.Visible
            ODD1.Visibility = Windows.Visibility.Visible
        End If

    End Sub
    ''' <summary>
    ''' Cell i goes to row (i - 1) \ 3 and column ((i - 1) Mod 3) + 1. Example: i = 6 gives row 1,
    ''' column 3. Grid column 0 never holds a cell.
    ''' </summary>
    Private Sub setstim()
        triallength.Restart()

        Dim column As Integer = 0
        Dim row As Integer
        For i As Integer = 1 To 9
            Select Case i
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

            ' The visible y cell is added to g2 and carries the touch handler. Tag holds the cell
            ' number, which ellipse_hit reads back.
            y(i) = New Rectangle()
            y(i).Fill = (System.Windows.Media.Brushes.White)

            y(i).Stroke = (System.Windows.Media.Brushes.Black)

            y(i).StrokeThickness = 10

            y(i).SetValue(Grid.RowProperty, (row))

            y(i).SetValue(Grid.ColumnProperty, (column))

            y(i).Height = 180

            y(i).Width = 180

            y(i).Name = "y" & i

            y(i).Tag = i

            AddHandler y(i).MouseEnter, AddressOf Me.ellipse_hit

            g2.Children.Add(y(i))

            ' x(i) mirrors y(i) but is not added to any panel here. Its Name "x" & i marks the
            ' cell as free, which is the test that ellipse_hit, nextcell and LineOwner rely on.
            x(i) = New Rectangle()
            x(i).Fill = (System.Windows.Media.Brushes.White)

            x(i).Stroke = (System.Windows.Media.Brushes.Black)

            x(i).StrokeThickness = 10

            x(i).SetValue(Grid.RowProperty, (row))

            x(i).SetValue(Grid.ColumnProperty, (column))

            x(i).Height = 180

            x(i).Width = 180

            x(i).Name = "x" & i

            x(i).Tag = i

            AddHandler x(i).MouseEnter, AddressOf Me.ellipse_hit

        Next
        ' Cleared so that a result from the previous trial does not carry over.
        varwin = ""

    End Sub
    ''' <summary>
    ''' The move engine that setstim attaches to every cell. A touch on a free cell is the
    ''' subject's move: the cell turns orange and its x is named "zy", the mark appearbrushes reads.
    ''' The computer answers in a blue cell named "zx": first the PHSet cell of its first shuffle,
    ''' then the AlgoResp2 cell of the second, later the next free cell of that second shuffle.
    ''' Each move goes into its hit label (GameLoop replays them) and its row of scratch labels; a
    ''' full line or a full board ends the trial.
    ''' </summary>
    Private Async Sub ellipse_hit(sender As Object, e As MouseEventArgs)
        Dim cell As Integer = CInt(CType(sender, Rectangle).Tag)
        ' A marked cell, or a touch while the trial ends, counts for nothing.
        If sonictime OrElse x(cell).Name <> "x" & cell Then Exit Sub
        ' Counts the marks already on the board before this touch, since the cell is marked on the
        ' next line. Subject and computer alternate, so a touch sees 0, 2, 4, 6 or 8. Example: the
        ' subject's third touch finds 5 free cells, giving 4.
        Dim moves As Integer = 9 - FreeCells(x).Split(","c).Length
        ' Marking first keeps the touched cell out of the FreeCells lists taken below.
        MarkCell(x, y, cell, "zy")
        Select Case moves
            Case 0
                lblFirstHit.Content = cell
                FillBoard(Me, x, "FH", "")
                ' The eight cells still free after the subject's first move become the candidates
                ' for the computer's reply.
                PHSetarrayshuffle = FreeCells(x).Split(","c)
                FillBoard(Me, x, "PH", "+")
                Shuffle(PHSetarrayshuffle)
                ' The computer's reply is the cell number that PHSet holds after Shuffle, so PHSet
                ' must contain a free cell by then.
                MarkCell(x, y, CInt(PHSet.Content), "zx")
                FillBoard(Me, x, "AH", "")
                turn = 1
            Case 2
                lblSecondHit.Content = cell
                FillBoard(Me, x, "SH", "")
                ' Taken after the subject's second move, so the list holds the six free cells.
                ' Every cell that is free later is among them, which lets nextcell always find one
                ' while gameover reports free cells.
                remainders = FreeCells(x)
                remainders1 = remainders.Split(","c)
                FillBoard(Me, x, "SPH", "+")
                Shuffle2(remainders1)
                MarkCell(x, y, CInt(AlgoResp2.Content), "zx")
                FillBoard(Me, x, "S2PH", "")
                turn = 2
            ' The turn counter is set for the subject's move here and then increased by one after
            ' the computer's reply.
            Case 4, 6
                ' The subject's 5th and 7th moves; the computer's 6th and 8th follow one step
                ' later, so GameLoop shows each on its own board.
                Dim hit As Label = If(moves = 4, lblThirdHit, lblSeventhHit)
                hit.Content = cell
                FillBoard(Me, x, If(moves = 4, "TH", "SVH"), "")
                turn = If(moves = 4, 3, 5)
                ' The computer answers only if the subject's move has not ended the trial.
                If Not gameover() Then
                    NoTouchRect.Visibility = Visibility.Visible
                    ' While the await runs, NoTouchRect stays visible and the handler returns to
                    ' the dispatcher. The computer's reply is made only when Delay finishes.
                    Await Delay()
                    Dim answer As Label = If(moves = 4, lblFourthHit, lblEighthHit)
                    answer.Content = nextcell()
                    MarkCell(x, y, CInt(answer.Content), "zx")
                    FillBoard(Me, x, If(moves = 4, "FRH", "F2PH"), "")
                    turn = turn + 1
                    ' Once the trial is over, gameover has already shown NoTouchRect, so it stays
                    ' visible.
                    If Not gameover() Then NoTouchRect.Visibility = Visibility.Hidden
                End If
            ' The subject's ninth mark fills the board, so gameover ends the trial with either a
            ' win or a draw.
            Case 8
                lblNInthHit.Content = cell
                turn = 7
                gameover()
        End Select
    End Sub

    ''' <summary>
    ''' The first cell of the second shuffle that is still free.
    ''' </summary>
    Private Function nextcell() As String
        ' Walks the order produced by Shuffle2, so the result is the earliest candidate that has
        ' not been taken since.
        For Each number As String In remainders1
            If x(CInt(number)).Name = "x" & number Then Return number
        Next
        ' Reached only when none of the second shuffle's cells is free.
        Return ""
    End Function

    ''' <summary>
    ''' Ends the trial when a line is full (lblWinSet takes its cells, lblOutcome and varwin the
    ''' winner) or no cell is free (a draw).
    ''' </summary>
    Private Function gameover() As Boolean
        ' All lines are checked, so if several are complete, lblWinSet and the outcome reflect the
        ' last one in BoardLines.
        For Each line As String In BoardLines
            Dim owner As String = LineOwner(x, line)
            If owner <> "" Then
                lblWinSet.Content = line
                varwin = If(owner = "zy", "Ywon", "compwon")
                lblOutcome.Content = If(owner = "zy", "Win", "Loss")
            End If
        Next
        ' Relies on lblWinSet being empty when the trial starts. With no complete line and at
        ' least one free cell, the trial continues and nothing else changes.
        If CStr(lblWinSet.Content) = "" AndAlso FreeCells(x) <> "" Then Return False
        If CStr(lblWinSet.Content) = "" Then lblOutcome.Content = "Draw"
        ' Reached on a win, a loss or a full board. NoTouchRect stays visible so that no further
        ' touches count, and TrialFinish is called once per ending.
        NoTouchRect.Visibility = Visibility.Visible
        TrialFinish()
        Return True
    End Function
#End Region 'Methods

End Class 'c
