''' <summary>
''' The tic-tac-toe board the three TicTacToe pages share. Cells 1-9 are the x() rectangles of a
''' page: a free cell is named "x" and its number, the subject's "zy", the computer's "zx"; its
''' y() twin shows the owner's colour.
''' </summary>
Module TTTBoard
    ''' <summary>The rows, columns and diagonals of the board.</summary>
    Public ReadOnly BoardLines() As String = {"123", "456", "789", "147", "258", "369", "159", "357"}

    Public Sub MarkCell(x() As Shapes.Rectangle, y() As Shapes.Rectangle, cell As Integer, owner As String)
        x(cell).Name = owner
        y(cell).Fill = If(owner = "zy", Brushes.Orange, Brushes.Blue)
    End Sub

    ''' <summary>
    ''' The free cells as "1,4,9".
    ''' </summary>
    Public Function FreeCells(x() As Shapes.Rectangle) As String
        Dim free As String = ""
        For j As Integer = 1 To 9
            If x(j).Name = "x" & j Then free = free & j & ","
        Next
        Return free.TrimEnd(","c)
    End Function

    ''' <summary>
    ''' True for a free cell that completes a line whose other two cells are the subject's.
    ''' </summary>
    Public Function Blocker(x() As Shapes.Rectangle, cell As Integer) As Boolean
        If x(cell).Name <> "x" & cell Then Return False
        For Each line As String In BoardLines
            Dim others As String = line.Replace(CStr(cell), "")
            If others.Length = 2 AndAlso x(CInt(Mid(others, 1, 1))).Name = "zy" AndAlso x(CInt(Mid(others, 2, 1))).Name = "zy" Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' The owner ("zy" or "zx") of all three cells of a line, or "" when they are not one owner's.
    ''' </summary>
    Public Function LineOwner(x() As Shapes.Rectangle, line As String) As String
        Dim owner As String = x(CInt(Mid(line, 1, 1))).Name
        If (owner = "zy" OrElse owner = "zx") AndAlso x(CInt(Mid(line, 2, 1))).Name = owner AndAlso x(CInt(Mid(line, 3, 1))).Name = owner Then Return owner
        Return ""
    End Function

    ''' <summary>
    ''' Writes the board into the page's scratch labels prefix1-9: O for the subject, X for the
    ''' computer, freemark for a free cell.
    ''' </summary>
    Public Sub FillBoard(page As FrameworkElement, x() As Shapes.Rectangle, prefix As String, freemark As String)
        For j As Integer = 1 To 9
            Dim mark As String = freemark
            If x(j).Name = "zy" Then mark = "O"
            If x(j).Name = "zx" Then mark = "X"
            CType(page.FindName(prefix & j), Label).Content = mark
        Next
    End Sub
End Module
