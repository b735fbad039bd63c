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

End Class
