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

End Class
