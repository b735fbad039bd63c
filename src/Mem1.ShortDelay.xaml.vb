' Gives the Mem1 page a private awaitable pause of about a tenth of a second.
Imports MahApps.Metro.Controls
Imports MahApps.Metro.Controls.Dialogs
Imports System.Data.SqlClient

Partial Public Class Mem1
    Inherits System.Windows.Controls.Page

    '---- PRIVATE METHODS ------------------------

    Private Async Function Delay1() As Task

        ' Awaiting Task.Delay frees the calling thread during the 100 ms wait instead of blocking
        ' it.
        Await Task.Delay(100)

    End Function

End Class
