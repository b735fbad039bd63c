' Holds the page's shared state across its other members: two string arrays, remainder strings,
' counters paired with return strings, image brushes named for rows, columns and diagonals, and
' timing, win and date and time values.
Imports System.Windows.Threading
Imports System.Windows.Media
Imports System.Windows.Markup
Imports Phidget22
Imports System.Windows.Media.Brush
Imports System.Windows.Media.VisualBrush
Imports System.Threading
Imports System.Windows.Shapes


Partial Public Class TTT2
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' Declared without a size, both arrays are Nothing until assigned.
    ''' </summary>
    Private PBSetarrayshuffle() As String
    Private PDSetarrayshuffle() As String
    Private remainders As String
    Private remainders1() As String
    Private remaindersF As String
    ''' <summary>
    ''' The Integer fields start at zero.
    ''' </summary>
    Private count As Integer
    Private rtn As String
    Private count2 As Integer
    Private rtn2 As String
    Private counter As Integer
    ''' <summary>
    ''' The brushes are Nothing until assigned.
    ''' </summary>
    Private Row2 As ImageBrush
    Private Row3 As ImageBrush
    Private Column1 As ImageBrush
    Private Column2 As ImageBrush
    Private Column3 As ImageBrush
    Private Diagonal1 As ImageBrush
    Private Diagonal2 As ImageBrush
    Private ITI As Integer
    Private CRITIticks As Integer
    Private varwin As String
    Private datestring1 As String
    Private mytimestring1 As String

End Class
