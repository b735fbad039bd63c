Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Windows.Media.Effects
Imports System.Windows.Threading
Imports Phidget22

Partial Public Class TTT1
    Inherits System.Windows.Controls.Page


#Region " - - - - - - - - - Force Calibration Setup - - - - - - - - - "

#End Region

#Region "- - - - - - - - - - - - - - Force Trial Prerequisites - - - - - - - - - - - - - - - - - - - -"

#End Region


End Class
