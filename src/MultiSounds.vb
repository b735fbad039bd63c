''' <summary>
''' Named sounds for a page: AddSound keeps a sound file under a name, Play starts it by that name
''' and returns at once.
''' </summary>
Public Class MultiSounds
    Private ReadOnly Sounds As New Dictionary(Of String, System.Media.SoundPlayer)

    Public Sub AddSound(name As String, path As String)
        Sounds(name) = New System.Media.SoundPlayer(path)
    End Sub

    Public Sub Play(name As String)
        Sounds(name).Play()
    End Sub
End Class
