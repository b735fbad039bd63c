''' <summary>
''' The digital I/O board's handle. StartPage creates one and calls nothing on it.
''' </summary>
Public Class DIO
End Class
