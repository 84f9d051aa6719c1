' Stand-in for one member of Mono's Visual Basic runtime, compiled into the program: there,
' My.Computer.Audio.Play(Byte(), AudioPlayMode) closes its stream while SoundPlayer still loads the
' sound, which ends the process. This Audio plays Background and BackgroundLoop over
' System.Media.SoundPlayer and keeps the stream while it plays; Stop stops it.
Namespace My

    Partial Friend Class MyComputer
        Private m_Audio As New Audio

        Public Shadows ReadOnly Property Audio() As Audio
            Get
                Return m_Audio
            End Get
        End Property
    End Class

    Friend Class Audio
        Private Player As System.Media.SoundPlayer

        Public Sub Play(ByVal data() As Byte, ByVal playMode As AudioPlayMode)
            [Stop]()
            Player = New System.Media.SoundPlayer(New IO.MemoryStream(data))
            If playMode = AudioPlayMode.BackgroundLoop Then Player.PlayLooping() Else Player.Play()
        End Sub

        Public Sub [Stop]()
            If Player IsNot Nothing Then Player.Stop()
        End Sub
    End Class

End Namespace
