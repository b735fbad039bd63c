' Holds the state of a WPF page as fields of one partial class, and this part declares no methods.
' The fields are a string array, a set of image brushes, a two-dimensional results table, and the
' labels and canvases of the page. Each is an instance field, so every page object keeps its own
' copies, and all parts of the partial class share them. The array, brushes and table stay Nothing
' until something assigns them, while integer fields start at zero and the Boolean at False. The
' control fields are Friend, so any code in the same assembly can read or replace them.
Imports Phidget22
Imports Phidget22.Events
Imports System.Windows.Forms
Imports System.Windows.Threading
Imports System.IO.Ports
Imports System.Windows.Shapes
Imports System.Windows.Media
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated>
Partial Public Class TTT1
    Inherits System.Windows.Controls.Page
    Implements System.Windows.Markup.IComponentConnector


#Region "MiniViewer Variables"
#End Region

#Region "Algorithm Variables"
    ''' <summary>
    ''' Declared with empty parentheses, so it holds no array until one is assigned or ReDim gives
    ''' it a size; reading its Length or an element before then throws NullReferenceException.
    ''' </summary>
    Dim SPHSetarrayshuffle() As String
#End Region

#Region "Timers and counters"

#End Region

#Region "Rectangle control arrays"
#End Region

#Region "More Variables Recombobulated"

    'Counter for which trial through the arrays
    'Counter for which outerloop trial
    'Counts through the blackouts
    'Counter for trial through turns
    'Black rectangle for covering up the whole screen
    'Keeps track of which turn
    ''' <summary>
    ''' These brushes are Nothing until they are assigned, and a rectangle filled with Nothing shows
    ''' no fill. One brush instance can fill several rectangles, so changing a brush that is not
    ''' frozen changes every rectangle that uses it.
    ''' </summary>
    Dim R2 As ImageBrush
    ''' <summary>
    ''' Like R2, each of these brush fields starts as Nothing, and two fields can end up referring
    ''' to the same brush if one is assigned from the other.
    ''' </summary>
    Dim R3 As ImageBrush
    Dim C1 As ImageBrush
    Dim C2 As ImageBrush
    Dim C3 As ImageBrush
    Dim D1 As ImageBrush
    Dim D2 As ImageBrush
    'Outer rectangles
    'Orange stimulus rectangles

    'int for ITI
    Dim ITI As Integer
    'stopwatch for ITI

    Dim CRITIticks As Integer
    'result arrays
    Dim results As Object(,)

#End Region

#Region "Profile Variable"

#End Region

#Region "windows"

#End Region

#Region "Controls"
    ''' <summary>
    ''' Because these fields are WithEvents, any handler declared with Handles on one of them
    ''' follows the field's value: assigning a new label detaches the handler from the old label and
    ''' attaches it to the new one, and setting the field to Nothing detaches it.
    ''' </summary>
    Friend WithEvents PHSetx As System.Windows.Controls.Label
    Friend WithEvents TPH1 As System.Windows.Controls.Label
    Friend WithEvents TPH2 As System.Windows.Controls.Label
    Friend WithEvents TPH3 As System.Windows.Controls.Label
    Friend WithEvents TPH4 As System.Windows.Controls.Label
    Friend WithEvents TPH5 As System.Windows.Controls.Label
    Friend WithEvents TPH6 As System.Windows.Controls.Label
    Friend WithEvents TPH7 As System.Windows.Controls.Label
    Friend WithEvents TPH8 As System.Windows.Controls.Label
    Friend WithEvents TPH9 As System.Windows.Controls.Label
    Friend WithEvents LblAlgo3 As System.Windows.Controls.Label
    Friend WithEvents lblblock1 As System.Windows.Controls.Label
    Friend WithEvents T2PH1 As System.Windows.Controls.Label
    Friend WithEvents T2PH2 As System.Windows.Controls.Label
    Friend WithEvents T2PH3 As System.Windows.Controls.Label
    Friend WithEvents T2PH4 As System.Windows.Controls.Label
    Friend WithEvents T2PH5 As System.Windows.Controls.Label
    Friend WithEvents T2PH6 As System.Windows.Controls.Label
    Friend WithEvents T2PH7 As System.Windows.Controls.Label
    Friend WithEvents T2PH8 As System.Windows.Controls.Label
    Friend WithEvents T2PH9 As System.Windows.Controls.Label
    Friend WithEvents AlgoResp3 As System.Windows.Controls.Label
    Friend WithEvents FPH1 As System.Windows.Controls.Label
    Friend WithEvents FPH2 As System.Windows.Controls.Label
    Friend WithEvents FPH3 As System.Windows.Controls.Label
    Friend WithEvents FPH4 As System.Windows.Controls.Label
    Friend WithEvents FPH5 As System.Windows.Controls.Label
    Friend WithEvents FPH6 As System.Windows.Controls.Label
    Friend WithEvents FPH7 As System.Windows.Controls.Label
    Friend WithEvents FPH8 As System.Windows.Controls.Label
    Friend WithEvents FPH9 As System.Windows.Controls.Label
    Friend WithEvents LblAlgo4 As System.Windows.Controls.Label
    Friend WithEvents lblblock2 As System.Windows.Controls.Label
    Friend WithEvents FTH1 As System.Windows.Controls.Label
    Friend WithEvents FTH2 As System.Windows.Controls.Label
    Friend WithEvents FTH3 As System.Windows.Controls.Label
    Friend WithEvents FTH4 As System.Windows.Controls.Label
    Friend WithEvents FTH5 As System.Windows.Controls.Label
    Friend WithEvents FTH6 As System.Windows.Controls.Label
    Friend WithEvents FTH7 As System.Windows.Controls.Label
    Friend WithEvents FTH8 As System.Windows.Controls.Label
    Friend WithEvents FTH9 As System.Windows.Controls.Label
    Friend WithEvents lblNInthHit As System.Windows.Controls.Label
    Friend WithEvents STH1 As System.Windows.Controls.Label
    Friend WithEvents STH2 As System.Windows.Controls.Label
    Friend WithEvents STH3 As System.Windows.Controls.Label
    Friend WithEvents STH4 As System.Windows.Controls.Label
    Friend WithEvents STH5 As System.Windows.Controls.Label
    Friend WithEvents STH6 As System.Windows.Controls.Label
    Friend WithEvents STH7 As System.Windows.Controls.Label
    Friend WithEvents STH8 As System.Windows.Controls.Label
    Friend WithEvents STH9 As System.Windows.Controls.Label
    Friend WithEvents lblSixthHit As System.Windows.Controls.Label
    ''' <summary>
    ''' A Canvas places each child by its attached Left and Top values and does not rearrange
    ''' children, so anything drawn on these boards keeps the exact position it is given.
    ''' </summary>
    Friend WithEvents Board1 As System.Windows.Controls.Canvas
    Friend WithEvents Board2 As System.Windows.Controls.Canvas
    Friend WithEvents Board3 As System.Windows.Controls.Canvas
#End Region

    ''' <summary>
    ''' Starts as False, as every Boolean field does, until something sets it.
    ''' </summary>
    Private _contentLoaded As Boolean

End Class
