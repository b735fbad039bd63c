' Drives part of a WPF page's trial display. A timer callback pushes the running trial time into a
' label, and mouse movement steers the element GridCH and sets cursor visibility. Three routines
' build, hide and detach a set of image-filled stimulus shapes. setbrushes loads each picture from
' the Stimuli folder into one ImageBrush and gives that brush to two shapes: an unprefixed one
' that it positions, and an O-prefixed twin that it also adds to the OrangScreen canvas, all
' hidden. dissapearbrushes hides every shape of both sets again, while removebrushes takes the
' O-prefixed twins back out of OrangScreen, so it must run before setbrushes is called a second
' time.
Imports System.Diagnostics
Imports System.Drawing.Imaging
Imports Phidget22
Imports Phidget22.Events
Imports MahApps.Metro
Imports MahApps.Metro.Controls
Imports MahApps.Metro.Controls.Dialogs
Imports System.Xaml
Imports System.Windows.Markup
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Windows.Shapes

Partial Public Class TTT2
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' The Elapsed event of trialtimer can be raised off the UI thread, and WPF controls may only
    ''' be touched from their dispatcher thread, so the label update is queued with BeginInvoke
    ''' instead of done here; BeginInvoke returns at once, so the timer thread never waits on the
    ''' UI.
    ''' </summary>
    Private Sub trialtimer_tick(sender As Object, e As EventArgs) Handles trialtimer.Elapsed
        Dispatcher.BeginInvoke(New Action(AddressOf trialtick))
    End Sub

    ''' <summary>
    ''' Runs on the UI thread and shows the milliseconds counted so far by triallength, so the label
    ''' only changes as often as trialtimer fires, not continuously.
    ''' </summary>
    Private Sub trialtick()
        lblRespLat.Content = triallength.ElapsedMilliseconds
    End Sub

    Private Sub pongMain_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        ' The position is taken relative to WholeGrid, so the 1920 thresholds below are in that
        ' grid's coordinate space.
        Dim point As Point = Mouse.GetPosition(WholeGrid)
        ' Past X 1920, GridCH follows the pointer at 0.46 scale after shifting the origin to
        ' (1960, 50); a point at (2460, 550) gives Left 0.46*500 = 230 and Top 230. Points between
        ' 1920 and 1960, or above Y 50, give negative offsets, e.g. X 1940 gives Left -9. CInt
        ' rounds halves to the nearest even number.
        If (point.X > 1920) Then
            Dim [Xor] = CInt(0.46 * (point.X - 1960))
            Canvas.SetLeft(GridCH, CInt([Xor]))
            Dim Yor = CInt(0.46 * (point.Y - 50))
            Canvas.SetTop(GridCH, CInt(Yor))
        End If
        ' Left of 1920 GridCH is parked at (-208, -8); at exactly 1920 neither branch runs, so
        ' GridCH keeps its last position.
        If (point.X < 1920) Then
            Canvas.SetLeft(GridCH, -208)
            Canvas.SetTop(GridCH, -8)
        End If
        ' With CursorViz on, the arrow shows everywhere; both branches set the same cursor.
        If My.Settings.CursorViz = True Then
            If point.X < 1920 Then
                Mouse.OverrideCursor = Cursors.Arrow
            ElseIf point.X >= 1920 Then
                Mouse.OverrideCursor = Cursors.Arrow
            End If
        End If
        ' With CursorViz off, the cursor is hidden from X 1920 onward, including 1920 itself where
        ' GridCH is not moved. OverrideCursor applies to the whole application, so the cursor
        ' stays hidden until a later move left of 1920 sets the arrow back.
        If My.Settings.CursorViz = False Then
            If point.X < 1920 Then
                Mouse.OverrideCursor = Cursors.Arrow
            ElseIf point.X >= 1920 Then
                Mouse.OverrideCursor = Cursors.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' Detaches the O-prefixed twins that setbrushes added to OrangScreen, black and red alike, so
    ''' that setbrushes can add them again; the unprefixed shapes are left where they are.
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

        ' Also removes entries 1 through 9 of y from grid2; entry 0 is not touched here.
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
    ''' Builds both stimulus sets. For each picture one ImageBrush fills two shapes: the unprefixed
    ''' shape is sized and placed but not added to any panel here, and its O-prefixed twin is added
    ''' to OrangScreen. Every shape is 600 by 600 and starts hidden, so nothing shows until other
    ''' code sets its Visibility.
    ''' </summary>
    Private Sub setbrushes()
        'Black
        Dim ImageBrushRR1 As New ImageBrush()
        ' Sharing one brush between a shape and its twin means both show the same bitmap, and each
        ' picture is decoded into a single BitmapImage, not one per shape.
        ImageBrushRR1.ImageSource =
        New BitmapImage(New Uri("Stimuli/Bot1.png", UriKind.Relative))
        ' Canvas.Left and Canvas.Top only take effect when the shape's parent is a Canvas; every
        ' shape here uses 340, 60 except the red Col ones.
        Canvas.SetLeft(RR1, 340)
        Canvas.SetTop(RR1, 60)
        With RR1
            .Height = 600
            .Width = 600
            .Fill = ImageBrushRR1
            .Visibility = Visibility.Hidden
        End With

        ' WPF rejects adding an element that already has a parent, so this Add fails if setbrushes
        ' runs twice without removebrushes in between.
        OrangScreen.Children.Add(ORR1)
        Canvas.SetLeft(ORR1, 340)
        Canvas.SetTop(ORR1, 60)
        With ORR1
            .Height = 600
            .Width = 600
            .Fill = ImageBrushRR1
            .Visibility = Visibility.Hidden
        End With

        Dim ImageBrushRR2 As New ImageBrush()
        ImageBrushRR2.ImageSource =
        New BitmapImage(New Uri("Stimuli/Bot2.png", UriKind.Relative))
        Canvas.SetLeft(RR2, 340)
        Canvas.SetTop(RR2, 60)
        With RR2
            .Height = 600
            .Width = 600
            .Fill = ImageBrushRR2
            .Visibility = Visibility.Hidden
        End With

        OrangScreen.Children.Add(ORR2)
        Canvas.SetLeft(ORR2, 340)
        Canvas.SetTop(ORR2, 60)
        With ORR2
            .Height = 600
            .Width = 600
            .Fill = ImageBrushRR2
            .Visibility = Visibility.Hidden
        End With

        Dim ImageBrushRR3 As New ImageBrush()
        ImageBrushRR3.ImageSource =
        New BitmapImage(New Uri("Stimuli/Bot3.png", UriKind.Relative))
        Canvas.SetLeft(RR3, 340)
        Canvas.SetTop(RR3, 60)
        With RR3
            .Height = 600
            .Width = 600
            .Fill = ImageBrushRR3
            .Visibility = Visibility.Hidden
        End With

        OrangScreen.Children.Add(ORR3)
        Canvas.SetLeft(ORR3, 340)
        Canvas.SetTop(ORR3, 60)
        With ORR3
            .Height = 600
            .Width = 600
            .Fill = ImageBrushRR3
            .Visibility = Visibility.Hidden
        End With

        Dim ImageBrushCC1 As New ImageBrush()
        ImageBrushCC1.ImageSource =
        New BitmapImage(New Uri("Stimuli/Col1.png", UriKind.Relative))
        Canvas.SetLeft(CC1, 340)
        Canvas.SetTop(CC1, 60)
        With CC1
            .Height = 600
            .Width = 600
            .Fill = ImageBrushCC1
            .Visibility = Visibility.Hidden
        End With

        OrangScreen.Children.Add(OCC1)
        Canvas.SetLeft(OCC1, 340)
        Canvas.SetTop(OCC1, 60)
        With OCC1
            .Height = 600
            .Width = 600
            .Fill = ImageBrushCC1
            .Visibility = Visibility.Hidden
        End With

        Dim ImageBrushCC2 As New ImageBrush()
        ImageBrushCC2.ImageSource =
        New BitmapImage(New Uri("Stimuli/Col2.png", UriKind.Relative))
        Canvas.SetLeft(CC2, 340)
        Canvas.SetTop(CC2, 60)
        With CC2
            .Height = 600
            .Width = 600
            .Fill = ImageBrushCC2
            .Visibility = Visibility.Hidden
        End With

        OrangScreen.Children.Add(OCC2)
        Canvas.SetLeft(OCC2, 340)
        Canvas.SetTop(OCC2, 60)
        With OCC2
            .Height = 600
            .Width = 600
            .Fill = ImageBrushCC2
            .Visibility = Visibility.Hidden
        End With

        Dim ImageBrushCC3 As New ImageBrush()
        ImageBrushCC3.ImageSource =
        New BitmapImage(New Uri("Stimuli/Col3.png", UriKind.Relative))
        Canvas.SetLeft(CC3, 340)
        Canvas.SetTop(CC3, 60)
        With CC3
            .Height = 600
            .Width = 600
            .Fill = ImageBrushCC3
            .Visibility = Visibility.Hidden
        End With

        OrangScreen.Children.Add(OCC3)
        Canvas.SetLeft(OCC3, 340)
        Canvas.SetTop(OCC3, 60)
        With OCC3
            .Height = 600
            .Width = 600
            .Fill = ImageBrushCC3
            .Visibility = Visibility.Hidden
        End With

        Dim ImageBrushDD1 As New ImageBrush()
        ImageBrushDD1.ImageSource =
        New BitmapImage(New Uri("Stimuli/Dia1.png", UriKind.Relative))
        Canvas.SetLeft(DD1, 340)
        Canvas.SetTop(DD1, 60)
        With DD1
            .Height = 600
            .Width = 600
            .Fill = ImageBrushDD1
            .Visibility = Visibility.Hidden
        End With

        OrangScreen.Children.Add(ODD1)
        Canvas.SetLeft(ODD1, 340)
        Canvas.SetTop(ODD1, 60)
        With ODD1
            .Height = 600
            .Width = 600
            .Fill = ImageBrushDD1
            .Visibility = Visibility.Hidden
        End With

        Dim ImageBrushDD2 As New ImageBrush()
        ImageBrushDD2.ImageSource =
        New BitmapImage(New Uri("Stimuli/Dia2.png", UriKind.Relative))
        Canvas.SetLeft(DD2, 340)
        Canvas.SetTop(DD2, 60)
        With DD2
            .Height = 600
            .Width = 600
            .Fill = ImageBrushDD2
            .Visibility = Visibility.Hidden
        End With

        OrangScreen.Children.Add(ODD2)
        Canvas.SetLeft(ODD2, 340)
        Canvas.SetTop(ODD2, 60)
        With ODD2
            .Height = 600
            .Width = 600
            .Fill = ImageBrushDD2
            .Visibility = Visibility.Hidden
        End With

        ' The black shapes go to Z -2 so they sort beneath siblings left at the default Z of 0; Z
        ' order only compares children of the same panel.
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

        'Red
        Dim RedImageBrushRR1 As New ImageBrush()
        ' The red set repeats the black layout with its own brushes, each again shared by a shape
        ' and its O-prefixed twin.
        RedImageBrushRR1.ImageSource =
        New BitmapImage(New Uri("Stimuli/RedBot1.png", UriKind.Relative))
        Canvas.SetLeft(RedRR1, 340)
        Canvas.SetTop(RedRR1, 60)
        With RedRR1
            .Height = 600
            .Width = 600
            .Fill = RedImageBrushRR1
            .Visibility = Visibility.Hidden
        End With

        OrangScreen.Children.Add(RedORR1)
        Canvas.SetLeft(RedORR1, 340)
        Canvas.SetTop(RedORR1, 60)
        With RedORR1
            .Height = 600
            .Width = 600
            .Fill = RedImageBrushRR1
            .Visibility = Visibility.Hidden
        End With

        Dim RedImageBrushRR2 As New ImageBrush()
        RedImageBrushRR2.ImageSource =
        New BitmapImage(New Uri("Stimuli/RedBot2.png", UriKind.Relative))
        Canvas.SetLeft(RedRR2, 340)
        Canvas.SetTop(RedRR2, 60)
        With RedRR2
            .Height = 600
            .Width = 600
            .Fill = RedImageBrushRR2
            .Visibility = Visibility.Hidden
        End With

        OrangScreen.Children.Add(RedORR2)
        Canvas.SetLeft(RedORR2, 340)
        Canvas.SetTop(RedORR2, 60)
        With RedORR2
            .Height = 600
            .Width = 600
            .Fill = RedImageBrushRR2
            .Visibility = Visibility.Hidden
        End With

        Dim RedImageBrushRR3 As New ImageBrush()
        RedImageBrushRR3.ImageSource =
        New BitmapImage(New Uri("Stimuli/RedBot3.png", UriKind.Relative))
        Canvas.SetLeft(RedRR3, 340)
        Canvas.SetTop(RedRR3, 60)
        With RedRR3
            .Height = 600
            .Width = 600
            .Fill = RedImageBrushRR3
            .Visibility = Visibility.Hidden
        End With

        OrangScreen.Children.Add(RedORR3)
        Canvas.SetLeft(RedORR3, 340)
        Canvas.SetTop(RedORR3, 60)
        With RedORR3
            .Height = 600
            .Width = 600
            .Fill = RedImageBrushRR3
            .Visibility = Visibility.Hidden
        End With

        Dim RedImageBrushCC1 As New ImageBrush()
        RedImageBrushCC1.ImageSource =
        New BitmapImage(New Uri("Stimuli/RedCol1.png", UriKind.Relative))
        ' The red Col shapes and their twins sit at Left 330, unlike the 340 used by every other
        ' shape, so they are drawn 10 units further left than the black Col pictures.
        Canvas.SetLeft(RedCC1, 330)
        Canvas.SetTop(RedCC1, 60)
        With RedCC1
            .Height = 600
            .Width = 600
            .Fill = RedImageBrushCC1
            .Visibility = Visibility.Hidden
        End With

        OrangScreen.Children.Add(RedOCC1)
        Canvas.SetLeft(RedOCC1, 330)
        Canvas.SetTop(RedOCC1, 60)
        With RedOCC1
            .Height = 600
            .Width = 600
            .Fill = RedImageBrushCC1
            .Visibility = Visibility.Hidden
        End With

        Dim RedImageBrushCC2 As New ImageBrush()
        RedImageBrushCC2.ImageSource =
        New BitmapImage(New Uri("Stimuli/RedCol2.png", UriKind.Relative))
        Canvas.SetLeft(RedCC2, 330)
        Canvas.SetTop(RedCC2, 60)
        With RedCC2
            .Height = 600
            .Width = 600
            .Fill = RedImageBrushCC2
            .Visibility = Visibility.Hidden
        End With

        OrangScreen.Children.Add(RedOCC2)
        Canvas.SetLeft(RedOCC2, 330)
        Canvas.SetTop(RedOCC2, 60)
        With RedOCC2
            .Height = 600
            .Width = 600
            .Fill = RedImageBrushCC2
            .Visibility = Visibility.Hidden
        End With

        Dim RedImageBrushCC3 As New ImageBrush()
        RedImageBrushCC3.ImageSource =
        New BitmapImage(New Uri("Stimuli/RedCol3.png", UriKind.Relative))
        Canvas.SetLeft(RedCC3, 330)
        Canvas.SetTop(RedCC3, 60)
        With RedCC3
            .Height = 600
            .Width = 600
            .Fill = RedImageBrushCC3
            .Visibility = Visibility.Hidden
        End With

        OrangScreen.Children.Add(RedOCC3)
        Canvas.SetLeft(RedOCC3, 330)
        Canvas.SetTop(RedOCC3, 60)
        With RedOCC3
            .Height = 600
            .Width = 600
            .Fill = RedImageBrushCC3
            .Visibility = Visibility.Hidden
        End With

        Dim RedImageBrushDD1 As New ImageBrush()
        RedImageBrushDD1.ImageSource =
        New BitmapImage(New Uri("Stimuli/RedDia1.png", UriKind.Relative))
        Canvas.SetLeft(RedDD1, 340)
        Canvas.SetTop(RedDD1, 60)
        With RedDD1
            .Height = 600
            .Width = 600
            .Fill = RedImageBrushDD1
            .Visibility = Visibility.Hidden
        End With

        OrangScreen.Children.Add(RedODD1)
        Canvas.SetLeft(RedODD1, 340)
        Canvas.SetTop(RedODD1, 60)
        With RedODD1
            .Height = 600
            .Width = 600
            .Fill = RedImageBrushDD1
            .Visibility = Visibility.Hidden
        End With

        Dim RedImageBrushDD2 As New ImageBrush()
        RedImageBrushDD2.ImageSource =
        New BitmapImage(New Uri("Stimuli/RedDia2.png", UriKind.Relative))
        Canvas.SetLeft(RedDD2, 340)
        Canvas.SetTop(RedDD2, 60)
        With RedDD2
            .Height = 600
            .Width = 600
            .Fill = RedImageBrushDD2
            .Visibility = Visibility.Hidden
        End With

        OrangScreen.Children.Add(RedODD2)
        Canvas.SetLeft(RedODD2, 340)
        Canvas.SetTop(RedODD2, 60)
        With RedODD2
            .Height = 600
            .Width = 600
            .Fill = RedImageBrushDD2
            .Visibility = Visibility.Hidden
        End With

        ' The red shapes get Z 1, above the black set's -2, so within OrangScreen a visible red
        ' twin covers a visible black one whatever order they were added in.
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
    ''' Hides every shape of both colours without detaching it, so the shapes can be shown again
    ''' without being added back; Hidden, unlike Collapsed, keeps each shape's layout slot.
    ''' </summary>
    Private Sub dissapearbrushes()

        RR1.Visibility = Visibility.Hidden
        ORR1.Visibility = Visibility.Hidden

        RR2.Visibility = Visibility.Hidden
        ORR2.Visibility = Visibility.Hidden

        RR3.Visibility = Visibility.Hidden
        ORR3.Visibility = Visibility.Hidden

        CC1.Visibility = Visibility.Hidden
        OCC1.Visibility = Visibility.Hidden

        CC2.Visibility = Visibility.Hidden
        OCC2.Visibility = Visibility.Hidden

        CC3.Visibility = Visibility.Hidden
        OCC3.Visibility = Visibility.Hidden

        DD1.Visibility = Visibility.Hidden
        ODD1.Visibility = Visibility.Hidden


        DD2.Visibility = Visibility.Hidden
        ODD2.Visibility = Visibility.Hidden


        ' The red set is hidden the same way; the y entries are not touched by this routine.
        RedRR1.Visibility = Visibility.Hidden
        RedORR1.Visibility = Visibility.Hidden

        RedRR2.Visibility = Visibility.Hidden
        RedORR2.Visibility = Visibility.Hidden

        RedRR3.Visibility = Visibility.Hidden
        RedORR3.Visibility = Visibility.Hidden

        RedCC1.Visibility = Visibility.Hidden
        RedOCC1.Visibility = Visibility.Hidden

        RedCC2.Visibility = Visibility.Hidden
        RedOCC2.Visibility = Visibility.Hidden

        RedCC3.Visibility = Visibility.Hidden
        RedOCC3.Visibility = Visibility.Hidden

        RedDD1.Visibility = Visibility.Hidden
        RedODD1.Visibility = Visibility.Hidden

        RedDD2.Visibility = Visibility.Hidden
        RedODD2.Visibility = Visibility.Hidden

    End Sub
End Class
