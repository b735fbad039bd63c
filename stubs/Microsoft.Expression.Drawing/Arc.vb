' Stand-in for the Arc shape of the Microsoft.Expression.Drawing library (Blend SDK), written
' from ApeTouch's own use; the real library is not served by the registries here.

<Assembly: XmlnsDefinition("http://schemas.microsoft.com/expression/2010/drawing", "Microsoft.Expression.Shapes")>

Namespace Microsoft.Expression.Shapes

    ''' <summary>The ring segment from StartAngle to EndAngle (degrees, clockwise from 12 o'clock),
    ''' ArcThickness wide, inside the shape's bounds.</summary>
    Public Class Arc
        Inherits Shape

        Public Shared ReadOnly StartAngleProperty As DependencyProperty = DependencyProperty.Register(
            "StartAngle", GetType(Double), GetType(Arc), New FrameworkPropertyMetadata(0.0, FrameworkPropertyMetadataOptions.AffectsRender))
        Public Shared ReadOnly EndAngleProperty As DependencyProperty = DependencyProperty.Register(
            "EndAngle", GetType(Double), GetType(Arc), New FrameworkPropertyMetadata(90.0, FrameworkPropertyMetadataOptions.AffectsRender))
        Public Shared ReadOnly ArcThicknessProperty As DependencyProperty = DependencyProperty.Register(
            "ArcThickness", GetType(Double), GetType(Arc), New FrameworkPropertyMetadata(0.0, FrameworkPropertyMetadataOptions.AffectsRender))

        Public Property StartAngle As Double
            Get
                Return CDbl(GetValue(StartAngleProperty))
            End Get
            Set(v As Double)
                SetValue(StartAngleProperty, v)
            End Set
        End Property
        Public Property EndAngle As Double
            Get
                Return CDbl(GetValue(EndAngleProperty))
            End Get
            Set(v As Double)
                SetValue(EndAngleProperty, v)
            End Set
        End Property
        Public Property ArcThickness As Double
            Get
                Return CDbl(GetValue(ArcThicknessProperty))
            End Get
            Set(v As Double)
                SetValue(ArcThicknessProperty, v)
            End Set
        End Property

        Private Function PointAt(a As Double, rx As Double, ry As Double, cx As Double, cy As Double) As Point
            Dim r = a * Math.PI / 180.0
            Return New Point(cx + rx * Math.Sin(r), cy - ry * Math.Cos(r))
        End Function

        Protected Overrides ReadOnly Property DefiningGeometry As Geometry
            Get
                Dim w = ActualWidth, h = ActualHeight
                If w <= 0 OrElse h <= 0 Then Return Geometry.Empty
                ' The radii are half of the full ActualWidth and ActualHeight, with no inset for
                ' StrokeThickness, so half of a thick stroke falls outside the bounds. The Blend
                ' SDK Arc insets its geometry by half the stroke width, so its whole stroke stays
                ' inside.
                Dim cx = w / 2, cy = h / 2
                Dim sweep = EndAngle - StartAngle
                If Math.Abs(sweep) >= 360 Then sweep = If(sweep > 0, 359.99, -359.99)
                Dim e = StartAngle + sweep
                Dim large = Math.Abs(sweep) > 180
                Dim dir = If(sweep >= 0, SweepDirection.Clockwise, SweepDirection.Counterclockwise)
                Dim back = If(sweep >= 0, SweepDirection.Counterclockwise, SweepDirection.Clockwise)
                Dim t = Math.Min(ArcThickness, Math.Min(cx, cy))
                Dim g As New StreamGeometry()
                Using c = g.Open()
                    c.BeginFigure(PointAt(StartAngle, cx, cy, cx, cy), t > 0, t > 0)
                    c.ArcTo(PointAt(e, cx, cy, cx, cy), New Size(cx, cy), 0, large, dir, True, False)
                    If t > 0 Then
                        c.LineTo(PointAt(e, cx - t, cy - t, cx, cy), True, False)
                        c.ArcTo(PointAt(StartAngle, cx - t, cy - t, cx, cy), New Size(cx - t, cy - t), 0, large, back, True, False)
                    End If
                End Using
                g.Freeze()
                Return g
            End Get
        End Property
    End Class

End Namespace
