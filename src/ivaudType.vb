''' <summary>
''' Tells the container type of a file from its header, as shared/ivaud-layouts.md describes it.
''' </summary>
Public Class ivaudType

    Public Function Type(ByVal Filename As String) As ivaud.ivaudType
        Try
            Using reader As New IO.BinaryReader(IO.File.OpenRead(Filename))
                ' Only the header bytes the rules look at are read.
                Dim head() As Byte = reader.ReadBytes(40)
                If head.Length < 28 Then Return ivaud.ivaudType.Null

                'Mono or Mono2 bank: reserved Ints at 4, 12 and 20, a block count at 16
                Dim numBlocks As Integer = BitConverter.ToInt32(head, 16)
                If BitConverter.ToInt32(head, 4) = 0 And BitConverter.ToInt32(head, 12) = 0 And BitConverter.ToInt32(head, 20) = 0 And numBlocks >= 0 Then
                    If numBlocks = 0 Then Return ivaud.ivaudType.Mono
                    'unk6 of the first block info: 16 in a mono bank, 64 in a Mono2 bank
                    Dim unk6Offset As Long = 28 + 16L * numBlocks + 26
                    If unk6Offset + 2 > reader.BaseStream.Length Then Return ivaud.ivaudType.Null
                    reader.BaseStream.Position = unk6Offset
                    Select Case reader.ReadUInt16
                        Case 16 : Return ivaud.ivaudType.Mono
                        Case 64 : Return ivaud.ivaudType.Mono2
                    End Select
                    Return ivaud.ivaudType.Null
                End If

                'Multi-channel stream: reserved Ints at 4, 16, 24 and 32, sizeBlock at 12, numChannels at 36
                If head.Length >= 40 Then
                    If BitConverter.ToInt32(head, 4) = 0 And BitConverter.ToInt32(head, 16) = 0 And BitConverter.ToInt32(head, 24) = 0 And BitConverter.ToInt32(head, 32) = 0 _
                        And BitConverter.ToInt32(head, 12) > 0 And BitConverter.ToInt32(head, 36) > 0 Then Return ivaud.ivaudType.Multi
                End If
            End Using
        Catch ex As Exception
        End Try
        Return ivaud.ivaudType.Null
    End Function

End Class
