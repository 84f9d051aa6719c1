''' <summary>
''' Reads and writes the plain 44-byte PCM WAV header. MakeHeader builds one from an ivaud.FileInfo,
''' and GetHeader reads one from a file into a FileInfo and checks its chunk tags. GetData relies on
''' GetHeader for the data size and returns the bytes after the header. CheckImport runs GetHeader
''' and then requires a 16-bit mono WAV, asking the user when the sample rate differs. Every reader
''' assumes the fixed layout, with a 16-byte fmt chunk directly followed by the data chunk.
''' </summary>
Public Class ivaudADPCM
    Private Structure riff_struct
        Dim ChunkID As Int32       'Constant value = "RIFF"
        Dim ChunkSize As Int32     'Size of entire file minus 8 ("ChunkID" and this variable are not included)
        Dim Format As Int32        'Constant value = "WAVE"
    End Structure
    Private Structure fmt_struct
        Dim Subchunk1ID As Int32   'Constant value = "fmt "
        Dim Subchunk1Size As Int32
        Dim AudioFormat As Int16
        Dim NumChannels As Int16
        Dim SampleRate As Int32
        Dim ByteRate As Int32      'SampleRate * NumChannels * BitsPerSample / 8
        Dim BlockAlign As Int16    'NumChannels * BitsPerSample / 8
        Dim BitsPerSample As Int16
    End Structure
    Private Structure data_struct
        Dim Subchunk2ID As Int32   'Constant value = "data"
        Dim Subchunk2Size As Int32 'NumSamples * NumChannels * BitsPerSample/8

        Dim Data As Byte()         'The actual sample data
    End Structure

    ''' <summary>
    ''' Each chunk tag is its four ASCII characters read as a little-endian Int32, which is how
    ''' BinaryReader.ReadInt32 returns it and BinaryWriter.Write(Int32) stores it.
    ''' </summary>
    Private Const RIFF_ID As Int32 = &H46464952
    Private Const WAVE_ID As Int32 = &H45564157
    Private Const FMT_ID As Int32 = &H20746D66
    Private Const DATA_ID As Int32 = &H61746164
    ''' <summary>
    ''' The RIFF header takes 12 bytes, the fmt chunk 24 and the data chunk header 8, which makes
    ''' 44. GetData takes the samples from this offset.
    ''' </summary>
    Private Const SizeOf_Header As Integer = 44

    Public Function MakeHeader(ByVal Info As ivaud.FileInfo) As Array
        Dim bw As IO.BinaryWriter

        Dim Data As New data_struct
        Dim Fmt As New fmt_struct
        Dim Riff As New riff_struct
        Dim ms As New IO.MemoryStream

        Fmt.Subchunk1ID = FMT_ID
        Fmt.Subchunk1Size = 16
        ' Format 1 and 16 bits per sample are fixed here whatever Info.BitRate holds.
        Fmt.AudioFormat = 1
        Fmt.NumChannels = Info.numChannels
        Fmt.SampleRate = Info.SampleRate
        Fmt.BitsPerSample = 16
        ' With 16-bit samples, 22050 Hz mono gives a ByteRate of 44100 and a BlockAlign of 2.
        Fmt.ByteRate = Fmt.SampleRate * Fmt.NumChannels * Fmt.BitsPerSample / 8
        Fmt.BlockAlign = Fmt.NumChannels * Fmt.BitsPerSample / 8

        Data.Subchunk2ID = DATA_ID
        ' The size comes from Samples16Bit, not SamplesInBytes. For 1000 mono samples this gives
        ' 2000 bytes and a ChunkSize of 2036.
        Data.Subchunk2Size = Info.Samples16Bit * Fmt.NumChannels * Fmt.BitsPerSample / 8

        Riff.ChunkID = RIFF_ID
        Riff.ChunkSize = 36 + Data.Subchunk2Size
        Riff.Format = WAVE_ID

        bw = New IO.BinaryWriter(ms)

        With bw
            .BaseStream.Position = 0

            .Write(Riff.ChunkID)
            .Write(Riff.ChunkSize)
            .Write(Riff.Format)

            .Write(Fmt.Subchunk1ID)
            .Write(Fmt.Subchunk1Size)
            .Write(Fmt.AudioFormat)
            .Write(Fmt.NumChannels)
            .Write(Fmt.SampleRate)
            .Write(Fmt.ByteRate)
            .Write(Fmt.BlockAlign)
            .Write(Fmt.BitsPerSample)

            .Write(Data.Subchunk2ID)
            .Write(Data.Subchunk2Size)
        End With

        ' GetBuffer returns the stream's whole internal buffer, which can be longer than the 44
        ' bytes written. Extract copies only the first 44.
        Return ms.GetBuffer

    End Function

    Public Function GetHeader(ByVal Filename As String, ByRef Info As ivaud.FileInfo) As Boolean
        On Error GoTo DIE

        Dim fs As New IO.FileStream(Filename, IO.FileMode.Open, IO.FileAccess.Read)
        Dim br As IO.BinaryReader
        Dim Data As New data_struct
        Dim Fmt As New fmt_struct
        Dim Riff As New riff_struct

        ' The result stays True unless one of the tag checks below fails.
        GetHeader = True

        br = New IO.BinaryReader(fs)
        With br
            'Read Riff
            Riff.ChunkID = .ReadInt32
            Riff.ChunkSize = .ReadInt32
            Riff.Format = .ReadInt32

            Fmt.Subchunk1ID = .ReadInt32
            Fmt.Subchunk1Size = .ReadInt32
            Fmt.AudioFormat = .ReadInt16
            Fmt.NumChannels = .ReadInt16
            Fmt.SampleRate = .ReadInt32
            Fmt.ByteRate = .ReadInt32
            Fmt.BlockAlign = .ReadInt16
            Fmt.BitsPerSample = .ReadInt16

            Data.Subchunk2ID = .ReadInt32
            Data.Subchunk2Size = .ReadInt32
        End With
        ' Closing the reader also closes fs.
        br.Close()

        ' Info is filled before the tag checks, so the caller gets the header fields even when
        ' False is returned.
        Info.numChannels = Fmt.NumChannels
        Info.SampleRate = Fmt.SampleRate
        ' Samples16Bit counts 16-bit values across all channels: a 2000-byte data chunk gives
        ' 1000.
        Info.Samples16Bit = Data.Subchunk2Size / 2
        Info.SamplesInBytes = Data.Subchunk2Size
        ' BitRate holds bits per sample, and CheckImport requires it to be 16.
        Info.BitRate = Fmt.BitsPerSample
        Info.SubChunk2Size = Data.Subchunk2Size

        If Not Riff.ChunkID = RIFF_ID Then
            Return False
        End If

        If Not Riff.Format = WAVE_ID Then
            Return False
        End If

        If Not Fmt.Subchunk1ID = FMT_ID Then
            Return False
        End If

        ' A missing data tag is accepted only when bits per sample is 24.
        If Not Data.Subchunk2ID = DATA_ID Then
            If Info.BitRate <> 24 Then
                Return False
            End If
        End If

        Exit Function
' Any failure, including a file shorter than 44 bytes, closes the file, shows the message and
' returns False. fs is still Nothing when opening the file failed.
DIE:
        If fs IsNot Nothing Then fs.Close()
        MsgBox("Unable to open file! Please make sure it isn't being used by another program.", , "File access error")
        Return False
    End Function

    Public Function GetData(ByVal Filename As String) As Array
        Dim br As IO.BinaryReader
        Dim buf As Byte()
        Dim WavSize As Integer
        Dim fs As New IO.FileStream(Filename, IO.FileMode.Open, IO.FileAccess.Read)
        Dim Info As New ivaud.FileInfo
        Dim ADPCMData As Byte()

        br = New IO.BinaryReader(fs)

        ' ReDim to Length gives Length + 1 bytes, so buf ends with one spare zero byte.
        ReDim buf(br.BaseStream.Length)
        br.Read(buf, 0, br.BaseStream.Length)

        br.Close()

        ' The header is read a second time, only to learn the data chunk size.
        GetHeader(Filename, Info)
        WavSize = Info.SubChunk2Size

        ' ReDim(WavSize) makes WavSize + 1 bytes, and only the first WavSize are filled.
        ReDim ADPCMData(WavSize)

        ' The samples are taken from byte 44, the same fixed layout that GetHeader reads.
        Array.Copy(buf, SizeOf_Header, ADPCMData, 0, WavSize)

        Return ADPCMData
    End Function

    ''' <summary>
    ''' The checks a WAV passes before it replaces a sound: a valid WAV, 16-bit, mono, and a Yes from
    ''' the user where its SampleRate differs from OriginalRate. tmpInfo gets the WAV's header.
    ''' </summary>
    Public Function CheckImport(ByVal Filename As String, ByVal OriginalRate As UShort, ByRef tmpInfo As ivaud.FileInfo) As Boolean
        ' Each rejection shows a message and leaves with the function's default result, False.
        If Not GetHeader(Filename, tmpInfo) Then
            MsgBox(Filename & " is not a valid PCM audio file.", MsgBoxStyle.OkOnly, "Invalid Format")
            Exit Function
        Else
            If tmpInfo.BitRate <> 16 Then 'Gotta have 16-bit PCM
                MsgBox("You are attempting to import a non 16-Bit ADPCM audio file." & vbNewLine & _
                        "GTA-IV only supports the following audio format:" & vbNewLine & vbNewLine & _
                        "PCM Signed 16-Bit, little endian, mono", MsgBoxStyle.OkOnly, "Incompatible ADPCM: Non 16-Bit")
                Exit Function
            ElseIf tmpInfo.numChannels <> 1 Then 'Gotta have Mono audio
                MsgBox("You are attempting to import a non mono ADPCM audio file." & vbNewLine & _
                        "GTA-IV only supports the following audio format:" & vbNewLine & vbNewLine & _
                        "PCM Signed 16-Bit, little endian, mono", MsgBoxStyle.OkOnly, "Incompatible ADPCM: Non Mono")
                Exit Function
            Else 'Check the files SampleRate
                ' Only a differing rate asks the user. No returns False, and Yes goes on to True.
                If tmpInfo.SampleRate <> OriginalRate Then
                    Dim msgResult As MsgBoxResult
                    msgResult = MsgBox("The SampleRate of the file you are attempting to import differs from the original:" & vbNewLine & _
                                           "Original: " & OriginalRate & "Hz" & vbNewLine & _
                                           "Imported: " & tmpInfo.SampleRate & "Hz" & vbNewLine & vbNewLine & _
                                           "It is recommended that you import files which match the original SampleRate. Continue anyway?", MsgBoxStyle.YesNo, "SampleRate Warning")
                    If msgResult = MsgBoxResult.No Then Exit Function
                End If
                Return True
            End If
        End If
    End Function
End Class
