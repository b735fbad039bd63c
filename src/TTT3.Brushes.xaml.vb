' Mirrors the pointer onto a small element and manages a fixed set of picture rectangles for a
' page. On each mouse move, the pointer position relative to WholeGrid decides two things: whether
' GridCH follows the pointer at a reduced scale or parks at a fixed spot, and whether the cursor
' is hidden. setbrushes loads sixteen images, fills two rectangles with each, hides them all and
' layers the red set above the rest. dissapearbrushes hides those same thirty-two rectangles again
' without detaching anything. removebrushes detaches the sixteen copies that setbrushes adds to
' OrangScreen, so it must run before setbrushes is called a second time.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Windows.Shapes
Imports MahApps.Metro
Imports System.Windows.Input

Partial Public Class TTT3
    Inherits System.Windows.Controls.Page


    'World's dumbest code
    Private Sub pongMain_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        ' Coordinates are in WholeGrid's device-independent units, so the 1920 boundary below is
        ' measured from WholeGrid's left edge rather than from any screen edge.
        Dim p As Point = Mouse.GetPosition(WholeGrid)
        ' Right of the boundary, GridCH tracks the pointer at 0.46 scale, offset so that pointer x
        ' 1960 and y 50 map to the canvas origin. For example, p = (2060, 150) gives 0.46 * 100 =
        ' 46 for both left and top. p.X = 1940 gives 0.46 * -20 = -9.2, which CInt turns into -9,
        ' so the band from 1920 to 1960 yields small negative offsets.
        If (p.X > 1920) Then
            Dim newcoordinatex As Integer = CInt((0.46) * (p.X - 1960))
            ' Canvas.SetLeft and SetTop only take effect while GridCH's parent is a Canvas. The
            ' values are whole units because CInt rounds, sending exact halves to the nearest even
            ' number.
            Canvas.SetLeft(GridCH, newcoordinatex)
            Dim newcoordinatey As Integer = CInt((0.46) * (p.Y - 50))
            Canvas.SetTop(GridCH, newcoordinatey)
        End If
        ' Left of the boundary, GridCH is parked at (-208, -8). At exactly p.X = 1920 neither
        ' branch runs, so GridCH keeps whatever position it last had.
        If (p.X < 1920) Then
            Canvas.SetLeft(GridCH, -208)
            Canvas.SetTop(GridCH, -8)
        End If
        ' When CursorViz is True, both branches force the arrow cursor, so the pointer stays
        ' visible everywhere on the page.
        If My.Settings.CursorViz = True Then
            If (p.X < 1920) Then
                Mouse.OverrideCursor = Cursors.Arrow
            ElseIf (p.X >= 1920) Then

                Mouse.OverrideCursor = Cursors.Arrow
            End If

        End If

        ' When CursorViz is False, the cursor is hidden from x = 1920 rightward, where GridCH
        ' moves with the pointer, and shown as an arrow to the left. Mouse.OverrideCursor applies
        ' application-wide, so the last value set here stays in force until something else changes
        ' it.
        If My.Settings.CursorViz = False Then
            If (p.X < 1920) Then
                Mouse.OverrideCursor = Cursors.Arrow
            ElseIf (p.X >= 1920) Then

                Mouse.OverrideCursor = Cursors.None
            End If

        End If

    End Sub


    ''' <summary>
    ''' Detaches from OrangScreen every rectangle that setbrushes adds to it, plain and red, and
    ''' leaves the un-prefixed rectangles such as RR1 where they are. WPF throws when an element
    ''' that already has a parent is added again, so this has to run between two calls to
    ''' setbrushes.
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

        OrangScreen.Children.Remove(RedORR1)
        OrangScreen.Children.Remove(RedORR2)
        OrangScreen.Children.Remove(RedORR3)


        OrangScreen.Children.Remove(RedOCC1)
        OrangScreen.Children.Remove(RedOCC2)
        OrangScreen.Children.Remove(RedOCC3)


        OrangScreen.Children.Remove(RedODD1)
        OrangScreen.Children.Remove(RedODD2)

        ' grid2 loses the entries of y at indices 1 through 9; index 0 is not touched here.
        grid2.Children.Remove(y(1))
        grid2.Children.Remove(y(2))
        grid2.Children.Remove(y(3))
        grid2.Children.Remove(y(4))
        grid2.Children.Remove(y(5))
        grid2.Children.Remove(y(6))
        grid2.Children.Remove(y(7))
        grid2.Children.Remove(y(8))
        grid2.Children.Remove(y(9))

    End Sub

    ''' <summary>
    ''' Each image gets one ImageBrush that fills two rectangles: the one named without a prefix and
    ''' its O-prefixed counterpart, and only the O-prefixed one is added to OrangScreen. Every
    ''' rectangle is sized 600 by 600 and placed at (340, 60), covering x 340 to 940 and y 60 to 660
    ''' on its canvas. All start Hidden, so nothing appears until a caller sets Visibility. A fresh
    ''' brush and BitmapImage are created per call, so calling again reloads every image.
    ''' </summary>
    Private Sub setbrushes()

        ' Brushes are Freezable and may be shared, so RR1 and ORR1 drawing from the same Blu1 show
        ' the same picture in two places from one loaded image.
        Dim Blu1 As New ImageBrush

        Blu1.ImageSource = New BitmapImage(New Uri("Stimuli/Bot1.png", UriKind.Relative))

        Canvas.SetLeft(RR1, 340)
        Canvas.SetTop(RR1, 60)
        With (RR1)
            .Height = 600
            .Width = 600
            .Fill = Blu1
            .Visibility = Windows.Visibility.Hidden
        End With
        ' This Add is what makes a repeat call fail unless removebrushes has detached ORR1 first;
        ' RR1 above is only configured, never added.
        OrangScreen.Children.Add(ORR1)
        Canvas.SetLeft(ORR1, 340)
        Canvas.SetTop(ORR1, 60)
        With (ORR1)
            .Height = 600
            .Width = 600
            .Fill = Blu1
            .Visibility = Windows.Visibility.Hidden
        End With



        Dim Blu2 As New ImageBrush

        Blu2.ImageSource = New BitmapImage(New Uri("Stimuli/Bot2.png", UriKind.Relative))

        Canvas.SetLeft(RR2, 340)
        Canvas.SetTop(RR2, 60)
        With (RR2)
            .Height = 600
            .Width = 600
            .Fill = Blu2
            .Visibility = Windows.Visibility.Hidden
        End With
        OrangScreen.Children.Add(ORR2)
        Canvas.SetLeft(ORR2, 340)
        Canvas.SetTop(ORR2, 60)
        With (ORR2)
            .Height = 600
            .Width = 600
            .Fill = Blu2
            .Visibility = Windows.Visibility.Hidden
        End With

        Dim Blu3 As New ImageBrush

        Blu3.ImageSource = New BitmapImage(New Uri("Stimuli/Bot3.png", UriKind.Relative))


        Canvas.SetLeft(RR3, 340)
        Canvas.SetTop(RR3, 60)
        With (RR3)
            .Height = 600
            .Width = 600
            .Fill = Blu3
            .Visibility = Windows.Visibility.Hidden
        End With
        OrangScreen.Children.Add(ORR3)
        Canvas.SetLeft(ORR3, 340)
        Canvas.SetTop(ORR3, 60)
        With (ORR3)
            .Height = 600
            .Width = 600
            .Fill = Blu3
            .Visibility = Windows.Visibility.Hidden
        End With

        Dim circ1 As New ImageBrush

        circ1.ImageSource = New BitmapImage(New Uri("Stimuli/Col1.png", UriKind.Relative))

        Canvas.SetLeft(CC1, 340)
        Canvas.SetTop(CC1, 60)
        With (CC1)
            .Height = 600
            .Width = 600
            .Fill = circ1
            .Visibility = Windows.Visibility.Hidden
        End With
        OrangScreen.Children.Add(OCC1)
        Canvas.SetLeft(OCC1, 340)
        Canvas.SetTop(OCC1, 60)
        With (OCC1)
            .Height = 600
            .Width = 600
            .Fill = circ1
            .Visibility = Windows.Visibility.Hidden
        End With

        Dim circ2 As New ImageBrush

        circ2.ImageSource = New BitmapImage(New Uri("Stimuli/Col2.png", UriKind.Relative))

        Canvas.SetLeft(CC2, 340)
        Canvas.SetTop(CC2, 60)
        With (CC2)
            .Height = 600
            .Width = 600
            .Fill = circ2
            .Visibility = Windows.Visibility.Hidden
        End With
        OrangScreen.Children.Add(OCC2)
        Canvas.SetLeft(OCC2, 340)
        Canvas.SetTop(OCC2, 60)
        With (OCC2)
            .Height = 600
            .Width = 600
            .Fill = circ2
            .Visibility = Windows.Visibility.Hidden
        End With

        Dim circ3 As New ImageBrush

        circ3.ImageSource = New BitmapImage(New Uri("Stimuli/Col3.png", UriKind.Relative))

        Canvas.SetLeft(CC3, 340)
        Canvas.SetTop(CC3, 60)
        With (CC3)
            .Height = 600
            .Width = 600
            .Fill = circ3
            .Visibility = Windows.Visibility.Hidden
        End With
        OrangScreen.Children.Add(OCC3)
        Canvas.SetLeft(OCC3, 340)
        Canvas.SetTop(OCC3, 60)
        With (OCC3)
            .Height = 600
            .Width = 600
            .Fill = circ3
            .Visibility = Windows.Visibility.Hidden
        End With

        Dim dia1 As New ImageBrush

        dia1.ImageSource = New BitmapImage(New Uri("Stimuli/Dia1.png", UriKind.Relative))
        Canvas.SetLeft(DD1, 340)
        Canvas.SetTop(DD1, 60)
        With (DD1)
            .Height = 600
            .Width = 600
            .Fill = dia1
            .Visibility = Windows.Visibility.Hidden
        End With
        OrangScreen.Children.Add(ODD1)
        Canvas.SetLeft(ODD1, 340)
        Canvas.SetTop(ODD1, 60)
        With (ODD1)
            .Height = 600
            .Width = 600
            .Fill = dia1
            .Visibility = Windows.Visibility.Hidden
        End With

        Dim dia2 As New ImageBrush

        dia2.ImageSource = New BitmapImage(New Uri("Stimuli/Dia2.png", UriKind.Relative))

        Canvas.SetLeft(DD2, 340)
        Canvas.SetTop(DD2, 60)
        With (DD2)
            .Height = 600
            .Width = 600
            .Fill = dia2
            .Visibility = Windows.Visibility.Hidden
        End With
        OrangScreen.Children.Add(ODD2)
        Canvas.SetLeft(ODD2, 340)
        Canvas.SetTop(ODD2, 60)
        With (ODD2)
            .Height = 600
            .Width = 600
            .Fill = dia2
            .Visibility = Windows.Visibility.Hidden
        End With

        ' Z-index only orders siblings within the same panel. The eight plain pairs go to -2 so
        ' that, where they share a panel with the red set at 1 and other children at the default
        ' 0, they draw beneath both.
        Panel.SetZIndex(RR1, -2)
        Panel.SetZIndex(RR2, -2)
        Panel.SetZIndex(RR3, -2)

        Panel.SetZIndex(CC1, -2)
        Panel.SetZIndex(CC2, -2)
        Panel.SetZIndex(CC3, -2)

        Panel.SetZIndex(DD1, -2)
        Panel.SetZIndex(DD2, -2)

        Panel.SetZIndex(ORR1, -2)
        Panel.SetZIndex(ORR2, -2)
        Panel.SetZIndex(ORR3, -2)

        Panel.SetZIndex(OCC1, -2)
        Panel.SetZIndex(OCC2, -2)
        Panel.SetZIndex(OCC3, -2)

        Panel.SetZIndex(ODD1, -2)
        Panel.SetZIndex(ODD2, -2)

        ' The red set repeats the plain set image for image, using the Red-prefixed files and
        ' rectangles, with the same size, hidden start and OrangScreen copies.
        Dim RBlu1 As New ImageBrush

        RBlu1.ImageSource = New BitmapImage(New Uri("Stimuli/RedBot1.png", UriKind.Relative))

        Canvas.SetLeft(RedRR1, 340)
        Canvas.SetTop(RedRR1, 60)
        With (RedRR1)
            .Height = 600
            .Width = 600
            .Fill = RBlu1
            .Visibility = Windows.Visibility.Hidden
        End With
        OrangScreen.Children.Add(RedORR1)
        Canvas.SetLeft(RedORR1, 340)
        Canvas.SetTop(RedORR1, 60)
        With (RedORR1)
            .Height = 600
            .Width = 600
            .Fill = RBlu1
            .Visibility = Windows.Visibility.Hidden
        End With


        Dim RBlu2 As New ImageBrush

        RBlu2.ImageSource = New BitmapImage(New Uri("Stimuli/RedBot2.png", UriKind.Relative))

        Canvas.SetLeft(RedRR2, 340)
        Canvas.SetTop(RedRR2, 60)
        With (RedRR2)
            .Height = 600
            .Width = 600
            .Fill = RBlu2
            .Visibility = Windows.Visibility.Hidden
        End With
        OrangScreen.Children.Add(RedORR2)
        Canvas.SetLeft(RedORR2, 340)
        Canvas.SetTop(RedORR2, 60)
        With (RedORR2)
            .Height = 600
            .Width = 600
            .Fill = RBlu2
            .Visibility = Windows.Visibility.Hidden
        End With

        Dim RBlu3 As New ImageBrush

        RBlu3.ImageSource = New BitmapImage(New Uri("Stimuli/RedBot3.png", UriKind.Relative))


        Canvas.SetLeft(RedRR3, 340)
        Canvas.SetTop(RedRR3, 60)
        With (RedRR3)
            .Height = 600
            .Width = 600
            .Fill = RBlu3
            .Visibility = Windows.Visibility.Hidden
        End With
        OrangScreen.Children.Add(RedORR3)
        Canvas.SetLeft(RedORR3, 340)
        Canvas.SetTop(RedORR3, 60)
        With (RedORR3)
            .Height = 600
            .Width = 600
            .Fill = RBlu3
            .Visibility = Windows.Visibility.Hidden
        End With

        Dim Rcirc1 As New ImageBrush

        Rcirc1.ImageSource = New BitmapImage(New Uri("Stimuli/RedCol1.png", UriKind.Relative))

        ' The three red circle pairs sit at left 330, ten units left of every other rectangle, so
        ' they do not line up exactly with the plain CC rectangles at 340.
        Canvas.SetLeft(RedCC1, 330)
        Canvas.SetTop(RedCC1, 60)
        With (RedCC1)
            .Height = 600
            .Width = 600
            .Fill = Rcirc1
            .Visibility = Windows.Visibility.Hidden
        End With
        OrangScreen.Children.Add(RedOCC1)
        Canvas.SetLeft(RedOCC1, 330)
        Canvas.SetTop(RedOCC1, 60)
        With (RedOCC1)
            .Height = 600
            .Width = 600
            .Fill = Rcirc1
            .Visibility = Windows.Visibility.Hidden
        End With

        Dim Rcirc2 As New ImageBrush

        Rcirc2.ImageSource = New BitmapImage(New Uri("Stimuli/RedCol2.png", UriKind.Relative))

        Canvas.SetLeft(RedCC2, 330)
        Canvas.SetTop(RedCC2, 60)
        With (RedCC2)
            .Height = 600
            .Width = 600
            .Fill = Rcirc2
            .Visibility = Windows.Visibility.Hidden
        End With
        OrangScreen.Children.Add(RedOCC2)
        Canvas.SetLeft(RedOCC2, 330)
        Canvas.SetTop(RedOCC2, 60)
        With (RedOCC2)
            .Height = 600
            .Width = 600
            .Fill = Rcirc2
            .Visibility = Windows.Visibility.Hidden
        End With

        Dim Rcirc3 As New ImageBrush

        Rcirc3.ImageSource = New BitmapImage(New Uri("Stimuli/RedCol3.png", UriKind.Relative))

        Canvas.SetLeft(RedCC3, 330)
        Canvas.SetTop(RedCC3, 60)
        With (RedCC3)
            .Height = 600
            .Width = 600
            .Fill = Rcirc3
            .Visibility = Windows.Visibility.Hidden
        End With
        OrangScreen.Children.Add(RedOCC3)
        Canvas.SetLeft(RedOCC3, 330)
        Canvas.SetTop(RedOCC3, 60)
        With (RedOCC3)
            .Height = 600
            .Width = 600
            .Fill = Rcirc3
            .Visibility = Windows.Visibility.Hidden
        End With

        Dim RDIa1 As New ImageBrush

        RDIa1.ImageSource = New BitmapImage(New Uri("Stimuli/RedDia1.png", UriKind.Relative))
        Canvas.SetLeft(RedDD1, 340)
        Canvas.SetTop(RedDD1, 60)
        With (RedDD1)
            .Height = 600
            .Width = 600
            .Fill = RDIa1
            .Visibility = Windows.Visibility.Hidden
        End With
        OrangScreen.Children.Add(RedODD1)
        Canvas.SetLeft(RedODD1, 340)
        Canvas.SetTop(RedODD1, 60)
        With (RedODD1)
            .Height = 600
            .Width = 600
            .Fill = RDIa1
            .Visibility = Windows.Visibility.Hidden
        End With

        Dim RDIa2 As New ImageBrush

        RDIa2.ImageSource = New BitmapImage(New Uri("Stimuli/RedDia2.png", UriKind.Relative))

        Canvas.SetLeft(RedDD2, 340)
        Canvas.SetTop(RedDD2, 60)
        With (RedDD2)
            .Height = 600
            .Width = 600
            .Fill = RDIa2
            .Visibility = Windows.Visibility.Hidden
        End With
        OrangScreen.Children.Add(RedODD2)
        Canvas.SetLeft(RedODD2, 340)
        Canvas.SetTop(RedODD2, 60)
        With (RedODD2)
            .Height = 600
            .Width = 600
            .Fill = RDIa2
            .Visibility = Windows.Visibility.Hidden
        End With

        ' Z-index 1 places the red rectangles above default children and above the plain set at
        ' -2. If a red and a plain image are shown together in the same panel, the red one covers
        ' the plain one.
        Panel.SetZIndex(RedRR1, 1)
        Panel.SetZIndex(RedRR2, 1)
        Panel.SetZIndex(RedRR3, 1)

        Panel.SetZIndex(RedCC1, 1)
        Panel.SetZIndex(RedCC2, 1)
        Panel.SetZIndex(RedCC3, 1)

        Panel.SetZIndex(RedDD1, 1)
        Panel.SetZIndex(RedDD2, 1)

        Panel.SetZIndex(RedORR1, 1)
        Panel.SetZIndex(RedORR2, 1)
        Panel.SetZIndex(RedORR3, 1)

        Panel.SetZIndex(RedOCC1, 1)
        Panel.SetZIndex(RedOCC2, 1)
        Panel.SetZIndex(RedOCC3, 1)

        Panel.SetZIndex(RedODD1, 1)
        Panel.SetZIndex(RedODD2, 1)

    End Sub

    ''' <summary>
    ''' Hides all thirty-two rectangles that setbrushes configures and leaves their brushes,
    ''' positions and OrangScreen membership intact, so they can be shown again just by setting
    ''' Visibility. Hidden still reserves layout space, though on a Canvas that does not move other
    ''' children.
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

        ' The red set is hidden in the same pairs as the plain set above. A rectangle added to
        ' either list in setbrushes needs a matching line here to be cleared.
        RedRR1.Visibility = Windows.Visibility.Hidden
        RedORR1.Visibility = Windows.Visibility.Hidden

        RedRR2.Visibility = Windows.Visibility.Hidden
        RedORR2.Visibility = Windows.Visibility.Hidden

        RedRR3.Visibility = Windows.Visibility.Hidden
        RedORR3.Visibility = Windows.Visibility.Hidden


        RedCC1.Visibility = Windows.Visibility.Hidden
        RedOCC1.Visibility = Windows.Visibility.Hidden

        RedCC2.Visibility = Windows.Visibility.Hidden
        RedOCC2.Visibility = Windows.Visibility.Hidden

        RedCC3.Visibility = Windows.Visibility.Hidden
        RedOCC3.Visibility = Windows.Visibility.Hidden


        RedDD1.Visibility = Windows.Visibility.Hidden
        RedODD1.Visibility = Windows.Visibility.Hidden
        RedDD2.Visibility = Windows.Visibility.Hidden
        RedODD2.Visibility = Windows.Visibility.Hidden

    End Sub

End Class
