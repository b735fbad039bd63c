''' <summary>
''' A card with two faces: it shows Front while FrontVisible is True and Back otherwise, turning
''' over (narrowing to its edge and widening again) in SpinTime seconds when FrontVisible changes.
''' </summary>
Public Class FlipPanel
    Inherits ContentControl

    ''' <summary>
    ''' Changing either face calls ShowFace, so a new Front or Back appears at once, without a turn.
    ''' </summary>
    Public Shared ReadOnly FrontProperty As DependencyProperty = DependencyProperty.Register(
        "Front", GetType(Object), GetType(FlipPanel), New PropertyMetadata(Nothing, AddressOf OnFaceChanged))
    Public Shared ReadOnly BackProperty As DependencyProperty = DependencyProperty.Register(
        "Back", GetType(Object), GetType(FlipPanel), New PropertyMetadata(Nothing, AddressOf OnFaceChanged))
    ''' <summary>
    ''' FrontVisible defaults to False, so the card starts on Back; only an actual change of value
    ''' raises the callback and starts a turn.
    ''' </summary>
    Public Shared ReadOnly FrontVisibleProperty As DependencyProperty = DependencyProperty.Register(
        "FrontVisible", GetType(Boolean), GetType(FlipPanel), New PropertyMetadata(False, AddressOf OnFrontVisibleChanged))

    ''' <summary>
    ''' One ScaleTransform carries every turn; its ScaleX goes from 1 to 0 and back to 1.
    ''' </summary>
    Private ReadOnly Turn As New ScaleTransform(1, 1)

    ''' <summary>
    ''' SpinTime is in seconds and covers both halves, so 0.3 gives two 0.15 s animations.
    ''' </summary>
    Public Property SpinTime As Double = 0.3

    Public Property Front As Object
        Get
            Return GetValue(FrontProperty)
        End Get
        Set(value As Object)
            SetValue(FrontProperty, value)
        End Set
    End Property

    Public Property Back As Object
        Get
            Return GetValue(BackProperty)
        End Get
        Set(value As Object)
            SetValue(BackProperty, value)
        End Set
    End Property

    Public Property FrontVisible As Boolean
        Get
            Return GetValue(FrontVisibleProperty)
        End Get
        Set(value As Boolean)
            SetValue(FrontVisibleProperty, value)
        End Set
    End Property

    Public Sub New()
        ' Centring the origin makes the card narrow toward its middle rather than its left edge.
        RenderTransformOrigin = New Point(0.5, 0.5)
        RenderTransform = Turn
        HorizontalContentAlignment = HorizontalAlignment.Stretch
        VerticalContentAlignment = VerticalAlignment.Stretch
    End Sub

    Private Shared Sub OnFaceChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        DirectCast(d, FlipPanel).ShowFace()
    End Sub

    Private Shared Sub OnFrontVisibleChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        DirectCast(d, FlipPanel).TurnOver()
    End Sub

    Private Sub ShowFace()
        Content = If(FrontVisible, Front, Back)
    End Sub

    ''' <summary>
    ''' Narrows the card to its edge in half the spin time, swaps the face, then widens it again.
    ''' </summary>
    Private Sub TurnOver()
        Dim half As New Duration(TimeSpan.FromSeconds(SpinTime / 2))
        Dim narrow As New Animation.DoubleAnimation(1, 0, half)
        ' The face is swapped only when the card is edge-on (ScaleX 0), so the change is not seen.
        AddHandler narrow.Completed,
            Sub(sender, e)
                ShowFace()
                ' Starting a new animation on ScaleXProperty replaces the finished narrow one,
                ' which would otherwise hold ScaleX at 0.
                Turn.BeginAnimation(ScaleTransform.ScaleXProperty, New Animation.DoubleAnimation(0, 1, half))
            End Sub
        ' narrow starts from an explicit 1, so a turn begun during another one jumps to full width
        ' first.
        Turn.BeginAnimation(ScaleTransform.ScaleXProperty, narrow)
    End Sub
End Class
