' Stand-in for Windows Media Player's COM class WMPLib.WindowsMediaPlayerClass, which is not on this
' machine. It plays nothing: it keeps the media, volume and play state that Form1 gives it.
Namespace WMPLib
    Public Class WindowsMediaPlayerClass
        Public currentMedia As Object
        Public volume As Integer
        Public playState As String = "stopped"

        Public Function newMedia(ByVal url As String) As Object
            Return url
        End Function
        Public Sub play()
            playState = "playing"
        End Sub
        Public Sub pause()
            playState = "paused"
        End Sub
        Public Sub [stop]()
            playState = "stopped"
        End Sub
    End Class
End Namespace
