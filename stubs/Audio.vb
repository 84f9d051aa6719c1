' Stand-in for one member of Mono's Visual Basic runtime, compiled into the program: there,
' My.Computer.Audio.Play(Byte(), AudioPlayMode) closes its stream while SoundPlayer still loads the
' sound, which ends the process. This Audio plays Background and BackgroundLoop over
' System.Media.SoundPlayer on a thread of its own and keeps the stream while it plays. Stop stops it
' and waits for that thread: Mono's SoundPlayer forgets a Stop that comes before its sound starts.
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
        Private Playing As Threading.Thread
        Private Stopped As Boolean

        Public Sub Play(ByVal data() As Byte, ByVal playMode As AudioPlayMode)
            [Stop]()
            Dim sound As New System.Media.SoundPlayer(New IO.MemoryStream(data))
            Player = sound
            Stopped = False
            Playing = New Threading.Thread(Sub()
                                               Do
                                                   sound.PlaySync()
                                               Loop While playMode = AudioPlayMode.BackgroundLoop AndAlso Not Stopped
                                           End Sub)
            Playing.IsBackground = True
            Playing.Start()
        End Sub

        Public Sub [Stop]()
            Stopped = True
            If Playing Is Nothing Then Exit Sub
            Do
                Player.Stop()
            Loop Until Playing.Join(10)
        End Sub
    End Class

End Namespace
