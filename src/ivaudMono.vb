''' <summary>
''' Reads and writes a bank of uncompressed mono clips. On disk it holds a 28-byte header, then
''' numBlocks 16-byte info headers, then numBlocks 32-byte block infos, then padding up to
''' headerSize, then the clip data. Clip offsets count from headerSize.
''' </summary>
Public Class ivaudMono
    Implements ivaud

    Private m_Type As ivaud.ivaudType = ivaud.ivaudType.Null
    Private Const SizeOf_Header As Integer = 28
    Private Const SizeOf_InfoHeader As Integer = 16
    Private Const SizeOf_BlockInfo As Integer = 32

    ''' <summary>
    ''' 28 bytes on disk.
    ''' </summary>
    Public Structure header_struct
        Public offsetBlockInfo As Integer
        Public unk1Reserved As Integer              'Is alway 0 or 'NULL'
        Public unk2Offset As Integer                'In all my samples this offset was always 88 bytes (same as size of HEADER + DATA_INFO)
        Public unk3Reserved As Integer              'Is alway 0 or 'NULL'
        Public numBlocks As Integer                 'How many audio files are in a single AUDH file? ( please see struct blockInfoHeader_struct )
        Public unk4Reserved As Integer              'Is alway 0 or 'NULL'
        Public headerSize As Integer                'SizeOf This Header + size of All blockInfoHeader_structs + size of All blockInfo_structs
    End Structure

    ''' <summary>
    ''' 16 bytes on disk.
    ''' </summary>
    Public Structure blockInfoHeader_struct
        Public offset As Integer                    'From the beginning of the file, (just like most other offsets in the file)
        Public unk1Reserved As Integer              'Is alway 0 or 'NULL'
        Public hash As UInteger                     'This hash is unique. (Can be used to id any given sound) (sometimes it appears that hash might be CRC32MPEG2_non_reflected.)
        Public size As Integer                      'I don't really have a good name for this variable, it houses some info about the file but I don't konw what.
    End Structure

    ''' <summary>
    ''' 32 bytes on disk, read and written field by field in this order.
    ''' </summary>
    Public Structure blockInfo_struct
        Public offset As Integer                    'From the beginning of PCM_Data array (just like most other offsets in the file)
        Public unk2Reserved As Integer              'Is alway 0 or 'NULL'
        Public hash As UInteger                     'This hash is unique (The same hash is also found in the blockInfoHeader_struct array). (Can be used to id any given sound) (sometimes it appears that hash might be CRC32MPEG2_non_reflected.)
        Public numSamplesInBytes As Integer         'The size of the PCM data (in bytes)
        Public numSamples16Bit As Integer           'The size of the PCM data expressed as 16-bit Pulse-Code-Modulated Samples.
        Public unk5 As Integer                      'is always '0' or 'NULL'
        Public sampleRate As UShort                 '(Pronounced: sample-rate) is the average number of samples obtained in one second (such as 16bit samples-per-second)
        Public unk6 As UShort                       'is always '16' 
        Public unk7 As Integer                      'is always '44100' or '19578' or '11000' or '16000'
    End Structure

    ''' <summary>
    ''' Data is one element longer than numSamplesInBytes, and pad one longer than the gap, because
    ''' ReDim takes an upper bound.
    ''' </summary>
    Public Structure data_struct
        Public Data() As Byte                       'PCM Audio Samples
        Public pad() As Byte                        'Padding (usually either 4, 8, or 24 bytes)
    End Structure

    Public Header As header_struct
    Public InfoHeader() As blockInfoHeader_struct
    Public BlockInfo() As blockInfo_struct
    Public Pad() As Byte
    Public PCM() As data_struct
    Public bInitialized As Boolean = False      'Specifies whether the current class as been initialized.

    'All IS Objects must have a constructor with or without arguments. 
    Public Sub New(Optional ByVal Filename As String = "")
        'Initialize the Properties
        Type = ivaud.ivaudType.Mono
        Filepath = Filename
        Dim arrFile() As String = Split(Filepath.Replace("/", "\"), "\")
        Me.Filename = arrFile(UBound(arrFile))
        'If we were passed anothing other than a null string as a
        'parent then we want to read and initialize this IS object
        If Filename <> "" Then
            If Me.Read Then
                ' FileCount and bInitialized are set only when Read succeeds.
                Me.FileCount = Header.numBlocks
                bInitialized = True
            End If
        End If
    End Sub
    Private Function Read() As Boolean Implements ivaud.Read
        ' Any exception, including a missing file or a read past the end, lands at Err and yields
        ' False. Arrays filled so far are kept.
        On Error GoTo Err
        Dim objFileStream As System.IO.FileStream
        Dim objBinaryReader As System.IO.BinaryReader
        Dim nIndex As Integer
        objFileStream = New System.IO.FileStream(Me.Filepath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        objBinaryReader = New System.IO.BinaryReader(objFileStream)
        With objBinaryReader
            Header.offsetBlockInfo = .ReadInt32
            Header.unk1Reserved = .ReadInt32
            Header.unk2Offset = .ReadInt32
            Header.unk3Reserved = .ReadInt32
            Header.numBlocks = .ReadInt32
            Header.unk4Reserved = .ReadInt32
            Header.headerSize = .ReadInt32
            ' Rejects a negative count, and any count whose 48 bytes of tables per block could not
            ' fit in the rest of the file, before any array is sized from it.
            If Header.numBlocks < 0 OrElse Header.numBlocks > (.BaseStream.Length - .BaseStream.Position) \ (SizeOf_InfoHeader + SizeOf_BlockInfo) Then GoTo Err
            ReDim InfoHeader(Header.numBlocks - 1)
            For nIndex = 0 To Header.numBlocks - 1
                InfoHeader(nIndex).offset = .ReadInt32
                InfoHeader(nIndex).unk1Reserved = .ReadInt32
                InfoHeader(nIndex).hash = .ReadUInt32
                InfoHeader(nIndex).size = .ReadInt32
            Next
            ReDim BlockInfo(Header.numBlocks - 1)
            For nIndex = 0 To Header.numBlocks - 1
                BlockInfo(nIndex).offset = .ReadInt32
                BlockInfo(nIndex).unk2Reserved = .ReadInt32
                BlockInfo(nIndex).hash = .ReadUInt32
                BlockInfo(nIndex).numSamplesInBytes = .ReadInt32
                BlockInfo(nIndex).numSamples16Bit = .ReadInt32
                BlockInfo(nIndex).unk5 = .ReadInt32
                BlockInfo(nIndex).sampleRate = .ReadUInt16
                BlockInfo(nIndex).unk6 = .ReadUInt16
                BlockInfo(nIndex).unk7 = .ReadInt32
            Next
            ' The fixed tables end at 28 + 48 * numBlocks, and the rest up to headerSize is
            ' padding. Example: 2 blocks end at 124, so a headerSize of 128 leaves 4 pad bytes.
            Dim header_padSize As Integer = Header.headerSize - (SizeOf_Header + (Header.numBlocks * SizeOf_BlockInfo) + (Header.numBlocks * SizeOf_InfoHeader))
            If header_padSize > .BaseStream.Length Then GoTo Err
            ' The pad bytes are never read, so Pad holds zeros. Save writes header_padSize zero
            ' bytes, which keeps the written header exactly headerSize long.
            ReDim Pad(header_padSize)
            ReDim PCM(Header.numBlocks - 1)
            For nIndex = 0 To Header.numBlocks - 1
                ' Clip offsets are relative to the end of the header, not to the start of the
                ' file.
                .BaseStream.Position = BlockInfo(nIndex).offset + Header.headerSize
                If BlockInfo(nIndex).numSamplesInBytes < 0 OrElse BlockInfo(nIndex).numSamplesInBytes > .BaseStream.Length Then GoTo Err
                ' ReDim takes an upper bound, so Data has one element more than numSamplesInBytes,
                ' and Read fills all but that last one.
                ReDim PCM(nIndex).Data(BlockInfo(nIndex).numSamplesInBytes)
                .Read(PCM(nIndex).Data, 0, BlockInfo(nIndex).numSamplesInBytes)
                'Get Padding
                If nIndex < Header.numBlocks - 1 Then
                    ' Gap between the end of this clip and the start of the next. Example: offset
                    ' 0 with 1000 bytes, and a next offset of 1024, gives 24 pad bytes.
                    Dim dataBlock_padSize As Integer = BlockInfo(nIndex + 1).offset - (BlockInfo(nIndex).offset + BlockInfo(nIndex).numSamplesInBytes)
                    If dataBlock_padSize > .BaseStream.Length Then GoTo Err
                    ReDim PCM(nIndex).pad(dataBlock_padSize)
                Else
                    ' The last clip has no trailing gap, and Save writes no pad after it.
                    ReDim PCM(nIndex).pad(0)
                End If
            Next
        End With
        objFileStream.Close()
        Return True
Err:
        ' objFileStream is still Nothing when opening the file failed.
        If objFileStream IsNot Nothing Then objFileStream.Close()
        Return False
    End Function

    ''' <summary>
    ''' Writes the sections in the same order and sizes Read parses them, so offsets read back
    ''' unchanged.
    ''' </summary>
    Private Function Save() As Boolean Implements ivaud.Save
        On Error GoTo Err
        Dim objFileStream As System.IO.FileStream
        Dim objBinaryWriter As System.IO.BinaryWriter
        Dim nIndex As Integer
        objFileStream = New System.IO.FileStream(Me.Filepath, System.IO.FileMode.Create, System.IO.FileAccess.Write)
        objBinaryWriter = New System.IO.BinaryWriter(objFileStream)
        With objBinaryWriter
            'Write Header
            .Write(Header.offsetBlockInfo)
            .Write(Header.unk1Reserved)
            .Write(Header.unk2Offset)
            .Write(Header.unk3Reserved)
            .Write(Header.numBlocks)
            .Write(Header.unk4Reserved)
            .Write(Header.headerSize)
            'Write Info Headers
            For nIndex = 0 To Header.numBlocks - 1
                .Write(InfoHeader(nIndex).offset)
                .Write(InfoHeader(nIndex).unk1Reserved)
                .Write(InfoHeader(nIndex).hash)
                .Write(InfoHeader(nIndex).size)
            Next
            'Write Data Blocks Info
            For nIndex = 0 To Header.numBlocks - 1
                .Write(BlockInfo(nIndex).offset)
                .Write(BlockInfo(nIndex).unk2Reserved)
                .Write(BlockInfo(nIndex).hash)
                .Write(BlockInfo(nIndex).numSamplesInBytes)
                .Write(BlockInfo(nIndex).numSamples16Bit)
                .Write(BlockInfo(nIndex).unk5)
                ' sampleRate and unk6 are UShort, two bytes each, which keeps every block info at
                ' 32 bytes.
                .Write(BlockInfo(nIndex).sampleRate)
                .Write(BlockInfo(nIndex).unk6)
                .Write(BlockInfo(nIndex).unk7)
            Next
            'Write Pad
            .Write(Pad, 0, UBound(Pad))
            'Write Data
            For nIndex = 0 To Header.numBlocks - 1
                .Write(PCM(nIndex).Data, 0, UBound(PCM(nIndex).Data))
                ' Mirrors Read: there is no pad after the last clip.
                If nIndex <> Header.numBlocks - 1 Then .Write(PCM(nIndex).pad, 0, UBound(PCM(nIndex).pad))
            Next
        End With
        objFileStream.Close()
        Return True
Err:
        If objFileStream IsNot Nothing Then objFileStream.Close()
        Return False
    End Function

    ''' <summary>
    ''' Index must be 0 to numBlocks - 1. Returns False with nothing changed when the file is
    ''' missing, is not 16-bit mono, or the user declines a rate mismatch. Returns True only after
    ''' the clip is swapped.
    ''' </summary>
    Public Function Replace(ByVal Index As Integer, ByVal Filename As String) As Boolean Implements ivaud.Replace
        If Not My.Computer.FileSystem.FileExists(Filename) Then Exit Function

        Dim importVBADPCM As New ivaudADPCM
        Dim tmpInfo As New ivaud.FileInfo
        If Not importVBADPCM.CheckImport(Filename, BlockInfo(Index).sampleRate, tmpInfo) Then Exit Function
        'Replace audio
        PCM(Index).Data = importVBADPCM.GetData(Filename)
        ' UBound is one less than the array length. Save writes UBound bytes, so this
        ' count matches what lands in the file.
        BlockInfo(Index).numSamplesInBytes = UBound(PCM(Index).Data)
        ' "/" yields a Double that is rounded to Integer. Example: 2000 bytes give 1000
        ' samples, and an odd 1001 gives 500.5, which rounds to the even 500.
        BlockInfo(Index).numSamples16Bit = (BlockInfo(Index).numSamplesInBytes / 2)
        BlockInfo(Index).sampleRate = tmpInfo.SampleRate
        'Adjust Block Offsets
        Dim fLoc As Long = 0
        For a As Integer = 0 To Header.numBlocks - 1
            BlockInfo(a).offset = fLoc
            ' Offsets are rebuilt as a running sum of clip size plus gap, the same bytes
            ' Save writes. Example: a 1000-byte clip with a 24-byte gap, then a 500-byte
            ' clip, gives offsets 0 and 1024. The last clip's pad has upper bound 0, so it
            ' adds nothing.
            fLoc = fLoc + BlockInfo(a).numSamplesInBytes + UBound(PCM(a).pad)
        Next
        ' Marks the bank as changed; nothing is written until Save runs.
        bNeedSave = True
        Return True

    End Function
    Public Function Extract(ByVal Index As Integer) As Array Implements ivaud.Extract
        Dim tmpVBADPCM As New ivaudADPCM
        'Make Header
        Dim tmpHeader() As Byte
        ' Only the first 44 bytes of the returned header are used, so MakeHeader must return at
        ' least that many.
        tmpHeader = tmpVBADPCM.MakeHeader(GetInfo(Index))
        'Copy Audio To Extended Header
        Dim tmpFile(44 + (BlockInfo(Index).numSamples16Bit * 2)) As Byte
        Array.Copy(tmpHeader, 0, tmpFile, 0, 44) 'Copy Header
        ' Data must hold at least numSamples16Bit * 2 bytes.
        Array.Copy(PCM(Index).Data, 0, tmpFile, 44, BlockInfo(Index).numSamples16Bit * 2) 'Copy Audio
        Return tmpFile 'Return result of audio data (with header appended)
    End Function

    Public Function GetInfo(ByVal Index As Integer) As ivaud.FileInfo Implements ivaud.GetInfo
        Dim tmpInfo As ivaud.FileInfo
        With tmpInfo
            .SampleRate = BlockInfo(Index).sampleRate
            .Hash = BlockInfo(Index).hash
            .Offset = BlockInfo(Index).offset
            .SamplesInBytes = BlockInfo(Index).numSamplesInBytes
            .Samples16Bit = BlockInfo(Index).numSamples16Bit
            .numChannels = 1
            .isCompressed = False
            .Hash2 = InfoHeader(Index).hash
            'figure out the time length of sound
            Dim tmpTimeSeconds As Long = (UBound(PCM(Index).Data) / (BlockInfo(Index).sampleRate * 2 * 1))
            ' Minutes wrap after 59, because only mm:ss of the time is shown.
            .PlayTime = Format(DateAdd("s", tmpTimeSeconds, "00:00"), "mm:ss")
        End With
        Return tmpInfo
    End Function

    ''' <summary>
    ''' Builds the same in-memory WAV image as Extract. A looped clip repeats until StopPlayback.
    ''' </summary>
    Public Sub Play(ByVal Index As Integer, Optional ByVal bLoop As Boolean = False) Implements ivaud.Play
        Dim tmpVBADPCM As New ivaudADPCM
        'Make Header
        Dim tmpHeader() As Byte
        tmpHeader = tmpVBADPCM.MakeHeader(GetInfo(Index))
        'Copy Audio To Extended Header
        Dim tmpFile(44 + (BlockInfo(Index).numSamples16Bit * 2)) As Byte
        Array.Copy(tmpHeader, 0, tmpFile, 0, 44) 'Copy Header
        Array.Copy(PCM(Index).Data, 0, tmpFile, 44, BlockInfo(Index).numSamples16Bit * 2) 'Copy Audio
        If bLoop Then
            My.Computer.Audio.Play(tmpFile, AudioPlayMode.BackgroundLoop)
        Else
            My.Computer.Audio.Play(tmpFile, AudioPlayMode.Background)
        End If
    End Sub

    Public Sub StopPlayback() Implements ivaud.StopPlayback
        My.Computer.Audio.Stop()
    End Sub

    Public Function GetWaveForm(ByVal Index As Integer) As Array Implements ivaud.GetWaveForm
        Return Nothing
    End Function

    Public Property Type() As ivaud.ivaudType Implements ivaud.Type
        Get
            Return m_Type
        End Get
        Set(ByVal value As ivaud.ivaudType)
            m_Type = value
        End Set
    End Property

    Dim m_bNeedSave As Boolean = False
    Public Property bNeedSave() As Boolean Implements ivaud.bNeedSave
        Get
            Return m_bNeedSave
        End Get
        Set(ByVal value As Boolean)
            m_bNeedSave = value
        End Set
    End Property

    Public Property PlayPosition() As Integer Implements ivaud.PlayPosition
        Get
            Return m_PlayPosition
        End Get
        Set(ByVal value As Integer)
            m_PlayPosition = value
        End Set
    End Property

    Dim m_PlayPosition As Integer = 0
    Dim m_FileCount As Integer = 0
    Public Property FileCount() As Integer Implements ivaud.FileCount
        Get
            Return m_FileCount
        End Get
        Set(ByVal value As Integer)
            m_FileCount = value
        End Set
    End Property

    Dim m_Filename As String
    Public Property Filename() As String Implements ivaud.Filename
        Get
            Return m_Filename
        End Get
        Set(ByVal value As String)
            m_Filename = value
        End Set
    End Property

    Dim m_FilePath As String
    Public Property Filepath() As String Implements ivaud.Filepath
        Get
            Return m_FilePath
        End Get
        Set(ByVal value As String)
            m_FilePath = value
        End Set
    End Property
End Class
