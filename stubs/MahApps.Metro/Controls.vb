' Stand-in for the MahApps.Metro controls ApeTouch uses (ToggleSwitch, NumericUpDown), written
' from the project's own calls; the real library is not served by the registries here.

<Assembly: XmlnsDefinition("http://metro.mahapps.com/winfx/xaml/controls", "MahApps.Metro.Controls")>

Namespace MahApps.Metro.Controls

    ''' <summary>An on/off switch: a ToggleButton whose IsChecked is the state.</summary>
    Public Class ToggleSwitch
        Inherits ToggleButton
        Public Sub New()
            Content = "Off"
        End Sub
        Protected Overrides Sub OnChecked(e As RoutedEventArgs)
            MyBase.OnChecked(e)
            Content = "On"
        End Sub
        Protected Overrides Sub OnUnchecked(e As RoutedEventArgs)
            MyBase.OnUnchecked(e)
            Content = "Off"
        End Sub
    End Class

    ''' <summary>An editable number kept within Minimum..Maximum.</summary>
    Public Class NumericUpDown
        Inherits TextBox

        ''' <summary>
        ''' This stub is a plain TextBox with no up/down buttons and no stepping, unlike MahApps'
        ''' NumericUpDown, which shows spin buttons by default and steps Value by its Interval.
        ''' </summary>
        Public Shared ReadOnly ValueProperty As DependencyProperty = DependencyProperty.Register(
            "Value", GetType(Double?), GetType(NumericUpDown),
            New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault,
                                          AddressOf OnValueChanged, AddressOf CoerceNumber))
        Public Shared ReadOnly MinimumProperty As DependencyProperty = DependencyProperty.Register(
            "Minimum", GetType(Double), GetType(NumericUpDown), New PropertyMetadata(Double.MinValue, AddressOf OnRangeChanged))
        Public Shared ReadOnly MaximumProperty As DependencyProperty = DependencyProperty.Register(
            "Maximum", GetType(Double), GetType(NumericUpDown), New PropertyMetadata(Double.MaxValue, AddressOf OnRangeChanged))
        Public Shared ReadOnly StringFormatProperty As DependencyProperty = DependencyProperty.Register(
            "StringFormat", GetType(String), GetType(NumericUpDown), New PropertyMetadata("", AddressOf OnRangeChanged))
        Public Shared ReadOnly CultureProperty As DependencyProperty = DependencyProperty.Register(
            "Culture", GetType(CultureInfo), GetType(NumericUpDown), New PropertyMetadata(Nothing, AddressOf OnRangeChanged))

        Private updating As Boolean

        Public Property Value As Double?
            Get
                Return CType(GetValue(ValueProperty), Double?)
            End Get
            Set(v As Double?)
                SetValue(ValueProperty, v)
            End Set
        End Property
        Public Property Minimum As Double
            Get
                Return CDbl(GetValue(MinimumProperty))
            End Get
            Set(v As Double)
                SetValue(MinimumProperty, v)
            End Set
        End Property
        Public Property Maximum As Double
            Get
                Return CDbl(GetValue(MaximumProperty))
            End Get
            Set(v As Double)
                SetValue(MaximumProperty, v)
            End Set
        End Property
        Public Property StringFormat As String
            Get
                Return CStr(GetValue(StringFormatProperty))
            End Get
            Set(v As String)
                SetValue(StringFormatProperty, v)
            End Set
        End Property
        Public Property Culture As CultureInfo
            Get
                Return CType(GetValue(CultureProperty), CultureInfo)
            End Get
            Set(v As CultureInfo)
                SetValue(CultureProperty, v)
            End Set
        End Property

        Private Shared Function CoerceNumber(d As DependencyObject, v As Object) As Object
            Dim n = DirectCast(d, NumericUpDown)
            If v Is Nothing Then Return Nothing
            Return Math.Min(n.Maximum, Math.Max(n.Minimum, CDbl(v)))
        End Function

        Private Shared Sub OnRangeChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            d.CoerceValue(ValueProperty)
            DirectCast(d, NumericUpDown).ShowValue()
        End Sub

        Private Shared Sub OnValueChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            DirectCast(d, NumericUpDown).ShowValue()
        End Sub

        Private Sub ShowValue()
            If updating Then Return
            updating = True
            Dim c As CultureInfo = If(Culture, CultureInfo.CurrentCulture)
            If Value.HasValue Then
                Text = If(String.IsNullOrEmpty(StringFormat), Value.Value.ToString(c), Value.Value.ToString(StringFormat.Replace("{0:", "").Replace("}", ""), c))
            Else
                Text = ""
            End If
            updating = False
        End Sub

        Protected Overrides Sub OnTextChanged(e As TextChangedEventArgs)
            MyBase.OnTextChanged(e)
            If updating Then Return
            Dim d As Double
            updating = True
            If Double.TryParse(Text, NumberStyles.Float, If(Culture, CultureInfo.CurrentCulture), d) Then
                Value = d
            End If
            updating = False
        End Sub

        Protected Overrides Sub OnLostFocus(e As RoutedEventArgs)
            MyBase.OnLostFocus(e)
            ShowValue()
        End Sub
    End Class

End Namespace
