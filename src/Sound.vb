''' <summary>
''' A .wav alert. Play hands the file on to System.Media.SoundPlayer.
''' </summary>
Public Class Sound
    Dim WaveFile As String

    Public Sub New(ByVal fileName As String)
        WaveFile = fileName
    End Sub

    Public Sub Play()
        Dim Player As New System.Media.SoundPlayer(WaveFile)
        Player.Play()
    End Sub

End Class
