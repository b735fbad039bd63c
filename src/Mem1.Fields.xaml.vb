' Declares the instance fields of the Mem1 page, a partial class deriving from the WPF Page type,
' which every member of the partial class shares: three string arrays, counters, timing values and
' paired Boolean flags.
Imports System.Windows.Forms
Imports System.Windows.Threading
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports System.Xml.Serialization
Imports System.XML
Imports System.Security.Permissions
Imports System.Security.Principal
Imports MahApps.Metro


Partial Public Class Mem1
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' Array fields stay Nothing until assigned, so code indexing them must run after they are
    ''' filled.
    ''' </summary>
    Private arrayshuffle() As String
    Private count As Integer
    Private rtn As String

    Private arrayshuffle2() As String
    Private count2 As Integer
    Private rtn2 As String


    ''' <summary>
    ''' Dim at class level declares Private fields, with the same access as the lines above, and
    ''' integers start at zero.
    ''' </summary>
    Dim tick As Integer
    Dim CRITIticks As Integer
    Dim RT As Double

    Dim datestring As String
    Dim mytimestring As String

    Dim ITI As Integer
    Dim Timeout As Integer

    Private arrayshuffle1() As String

    Dim FlipCount As Integer
    Dim MemCountA As Integer
    Dim MemCountB As Integer
    Dim MemCountC As Integer
    Dim MemCountD As Integer
    Dim MatchNum As Integer
    Dim CardCount As Integer
    Dim OrderCount As Integer
    ''' <summary>
    ''' Each letter has a 1 and a 2 flag, and all are False until set.
    ''' </summary>
    Dim A1Ordflag As Boolean
    Dim A2Ordflag As Boolean
    Dim B1Ordflag As Boolean
    Dim B2Ordflag As Boolean
    Dim C1Ordflag As Boolean
    Dim C2Ordflag As Boolean
    Dim D1Ordflag As Boolean
    Dim D2Ordflag As Boolean

    Dim A1visflag As Boolean
    Dim A2visflag As Boolean
    Dim B1visflag As Boolean
    Dim B2visflag As Boolean
    Dim C1visflag As Boolean
    Dim C2visflag As Boolean
    Dim D1visflag As Boolean
    Dim D2visflag As Boolean

End Class
