Imports System.Data.SqlClient
Imports Phidget22
Imports System.Windows.Threading
Imports System.Windows.Media.Animation
Imports System.Net.Mail
Imports System.Drawing.Imaging
Imports System.Windows.Controls
Imports System.Windows.Shapes

Partial Public Class PrefTest4
    Inherits System.Windows.Controls.Page

End Class
