' Replacement for My.Computer.Audio.Play alone. Mono's Play returns at once and loads the file on a
' worker thread, where a missing file ends the whole process. Form1.Snd counts on Play throwing for a
' missing file, as it does on Windows, so this Audio throws FileNotFoundException first and otherwise
' hands on to Microsoft.VisualBasic.Devices.Audio.
Namespace My
    Partial Friend Class MyComputer
        Private ReadOnly CheckedAudio As New Audio

        Public Shadows ReadOnly Property Audio As Audio
            Get
                Return CheckedAudio
            End Get
        End Property
    End Class

    Friend Class Audio
        Private ReadOnly Devices As New Microsoft.VisualBasic.Devices.Audio

        Public Sub Play(ByVal location As String, ByVal playMode As AudioPlayMode)
            If Not IO.File.Exists(location) Then Throw New IO.FileNotFoundException("No sound file", location)
            Devices.Play(location, playMode)
        End Sub
    End Class
End Namespace
