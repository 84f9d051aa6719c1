''' <summary>
''' Reads a bank whose block infos are 56 bytes plus 3 bytes per state. The table therefore has no
''' fixed size, and the pad before the clip data is found from the reader's position. The clips are
''' reported as compressed.
''' </summary>
Public Class ivaudMono2
    Implements ivaud

#Region " Datatypes "
    Public Structure header_struct
        Public offsetBlockInfo As Integer 'Table blockInfo start
        Public unk1Reserved As Integer 'ALWAYS 0
        Public unk2Offset As Integer 'Good Doesn't Seem To be an actual offset. It's Another Unknown (Maybe).
        Public unk3Reserved As Integer 'ALWAYS 0
        Public numBlocks As Integer 'Num of BlockInfo = Num of Sound Files in header
        Public unk4Reserved As Integer 'ALWAYS 0
        Public headerSize As Integer
        Public pad() As Byte
    End Structure
    Public Structure blockInfoHeader_struct
        Public offset As Integer 'Offset to A file's Block...
        Public unk1Reserved As Integer 'ALWAYS 0
        Public hash As UInteger 'Sound File Hash
        Public size As Integer 'Declared Sound Size ???
    End Structure
    ''' <summary>
    ''' 56 bytes on disk, followed by numStates 3-byte states.
    ''' </summary>
    Public Structure blockInfo_struct
        Public offset As Integer '(starting at numBlocks + 52 bytes) points to the starting point of the individual file blocks in relation to the beginning of the AUDH file.
        Public unk2Reserved As Integer '(usually seems to be 0)
        Public hash As UInteger 'This hash is unique (The same hash is also found in the blockInfoHeader_struct array). (Can be used to id any given sound) (sometimes it appears that hash might be CRC32MPEG2_non_reflected.)
        Public numSamplesInBytes As Integer '(number of bytes of samples... usually fileSize - 80 bytes)
        Public numSamples16Bit As Integer '(actually number of samples / 2)
        Public unk5 As Integer '(could be datatype should check)
        Public sampleRate As UShort '(Pronounced: sample-rate) is the average number of samples obtained in one second (such as 16bit samples-per-second)
        Public unk6 As UShort '(usually seems to be something = 64)
        Public unk7 As Integer '(numSamples16Bit + 40, probability of file size)
        Public offsetToStates As Integer '(offset to the information about the individual samples)
        Public unk9Reserved As Integer '(usually seems to be 0)
        Public unk10 As UInteger
        Public unk11 As Integer '(numSamples16Bit + 4, or file size - 76)
        Public unk12 As Short '(Always equals 2)
        Public unk13 As Short '(Normally equals 64... maybe it's a short not an int, but maybe changes based on input file)
        Public numStates As Integer '(Usually equals 256... NOTE: changes based on input file ... NOTE2: varies differently based on GTA's tool and my tool...should investigate)
        'Information about the individual Samples... (There is one set for each file (or numBlocks in this case))
        Public states() As states_struct
    End Structure
    ''' <summary>
    ''' Data is one element longer than numSamplesInBytes, and pad one longer than the gap, because
    ''' ReDim takes an upper bound.
    ''' </summary>
    Public Structure data_struct
        Public Data() As Byte
        Public pad() As Byte
    End Structure
    ''' <summary>
    ''' 3 bytes on disk: index, then valprev.
    ''' </summary>
    Public Structure states_struct
        Public index As Byte
        Public valprev As Short
    End Structure
#End Region

    Dim m_Type As ivaud.ivaudType = ivaud.ivaudType.Null
    Dim m_bNeedSave As Boolean = False
    Dim m_PlayPosition As Integer = 0
    Dim m_FileCount As Integer = 0
    Dim m_Filename As String
    Dim m_FilePath As String

    Public Header As header_struct
    Public InfoHeader() As blockInfoHeader_struct
    Public BlockInfo() As blockInfo_struct
    Public PCM() As data_struct
    Public Pad() As Byte
    Public bInitialized As Boolean = False      'Specifies whether the current class as been initialized.

    'All IS Objects must have a constructor with or without arguments
    Public Sub New(Optional ByVal Filename As String = "")
        'Initialize the Properties
        Type = ivaud.ivaudType.Mono2
        Filepath = Filename
        Dim arrFile() As String = Split(Filepath.Replace("/", "\"), "\")
        Me.Filename = arrFile(UBound(arrFile))
        'If we were passed anothing other than a null string as a
        'parent then we want to read and initialize this IS object
        If Filename <> "" Then
            If Me.Read Then
                ' FileCount and bInitialized are set only when Read returns True.
                Me.FileCount = Header.numBlocks
                bInitialized = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Any exception, including a missing file, a read past the end or a negative size, lands at
    ''' Err and yields False, as bad counts or sizes do.
    ''' </summary>
    Private Function Read() As Boolean Implements ivaud.Read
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
            ' Rejects a negative count, and any count whose 16-byte info headers could not fit in
            ' the rest of the file.
            If Header.numBlocks < 0 OrElse Header.numBlocks > (.BaseStream.Length - .BaseStream.Position) \ 16 Then
                objFileStream.Close()
                Return False
            End If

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
                BlockInfo(nIndex).offsetToStates = .ReadInt32
                BlockInfo(nIndex).unk9Reserved = .ReadInt32
                BlockInfo(nIndex).unk10 = .ReadUInt32
                BlockInfo(nIndex).unk11 = .ReadInt32
                BlockInfo(nIndex).unk12 = .ReadInt16
                BlockInfo(nIndex).unk13 = .ReadInt16
                BlockInfo(nIndex).numStates = .ReadInt32
                ' Each state is 3 bytes, a Byte and an Int16 with no gap, so the count cannot
                ' exceed the bytes left divided by 3.
                If BlockInfo(nIndex).numStates < 0 OrElse BlockInfo(nIndex).numStates > (.BaseStream.Length - .BaseStream.Position) \ 3 Then
                    objFileStream.Close()
                    Return False
                End If
                ReDim BlockInfo(nIndex).states(BlockInfo(nIndex).numStates - 1)
                For k As Integer = 0 To BlockInfo(nIndex).numStates - 1
                    BlockInfo(nIndex).states(k).index = .ReadByte
                    BlockInfo(nIndex).states(k).valprev = .ReadInt16
                Next
            Next
            ' Because block infos vary in length, the pad is whatever lies between the current
            ' position and headerSize. Example: one block with 256 states ends at 28 + 16 + 56 +
            ' 768 = 868, so a headerSize of 880 leaves 12.
            Dim header_padSize As Integer = Header.headerSize - objBinaryReader.BaseStream.Position
            ' Caps the pad allocation by the file length.
            If header_padSize > .BaseStream.Length Then
                objFileStream.Close()
                Return False
            End If
            ' Pad bytes are not read from the file, so Pad holds zeros.
            ReDim Pad(header_padSize)
            ReDim PCM(Header.numBlocks - 1)
            For nIndex = 0 To Header.numBlocks - 1
                ' Clip offsets count from headerSize, as in the mono bank.
                .BaseStream.Position = BlockInfo(nIndex).offset + Header.headerSize
                If BlockInfo(nIndex).numSamplesInBytes < 0 OrElse BlockInfo(nIndex).numSamplesInBytes > .BaseStream.Length Then
                    objFileStream.Close()
                    Return False
                End If
                ' ReDim takes an upper bound, so Data has one element more than numSamplesInBytes,
                ' and that last one stays zero.
                ReDim PCM(nIndex).Data(BlockInfo(nIndex).numSamplesInBytes)
                .Read(PCM(nIndex).Data, 0, BlockInfo(nIndex).numSamplesInBytes)
                'Get Padding
                If nIndex < Header.numBlocks - 1 Then
                    ' Gap between the end of this clip and the start of the next. Example: offset
                    ' 0 with 1000 bytes, and a next offset of 1024, gives 24.
                    Dim dataBlock_padSize As Integer = BlockInfo(nIndex + 1).offset - (BlockInfo(nIndex).offset + BlockInfo(nIndex).numSamplesInBytes)
                    If dataBlock_padSize > .BaseStream.Length Then
                        objFileStream.Close()
                        Return False
                    End If
                    ReDim PCM(nIndex).pad(dataBlock_padSize)
                Else
                    ' The last clip has no trailing gap.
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
    Private Function Save() As Boolean Implements ivaud.Save
        On Error GoTo Err
        Dim objFileStream As System.IO.FileStream
        Dim objBinaryWriter As System.IO.BinaryWriter
        Dim nIndex As Integer
        objFileStream = New System.IO.FileStream(Me.Filepath, System.IO.FileMode.Create, System.IO.FileAccess.Write)
        objBinaryWriter = New System.IO.BinaryWriter(objFileStream)
        ' The same order and sizes that Read parses.
        With objBinaryWriter
            .Write(Header.offsetBlockInfo)
            .Write(Header.unk1Reserved)
            .Write(Header.unk2Offset)
            .Write(Header.unk3Reserved)
            .Write(Header.numBlocks)
            .Write(Header.unk4Reserved)
            .Write(Header.headerSize)
            For nIndex = 0 To Header.numBlocks - 1
                .Write(InfoHeader(nIndex).offset)
                .Write(InfoHeader(nIndex).unk1Reserved)
                .Write(InfoHeader(nIndex).hash)
                .Write(InfoHeader(nIndex).size)
            Next
            For nIndex = 0 To Header.numBlocks - 1
                .Write(BlockInfo(nIndex).offset)
                .Write(BlockInfo(nIndex).unk2Reserved)
                .Write(BlockInfo(nIndex).hash)
                .Write(BlockInfo(nIndex).numSamplesInBytes)
                .Write(BlockInfo(nIndex).numSamples16Bit)
                .Write(BlockInfo(nIndex).unk5)
                .Write(BlockInfo(nIndex).sampleRate)
                .Write(BlockInfo(nIndex).unk6)
                .Write(BlockInfo(nIndex).unk7)
                .Write(BlockInfo(nIndex).offsetToStates)
                .Write(BlockInfo(nIndex).unk9Reserved)
                .Write(BlockInfo(nIndex).unk10)
                .Write(BlockInfo(nIndex).unk11)
                .Write(BlockInfo(nIndex).unk12)
                .Write(BlockInfo(nIndex).unk13)
                .Write(BlockInfo(nIndex).numStates)
                For k As Integer = 0 To BlockInfo(nIndex).numStates - 1
                    .Write(BlockInfo(nIndex).states(k).index)
                    .Write(BlockInfo(nIndex).states(k).valprev)
                Next
            Next
            .Write(Pad, 0, UBound(Pad))
            For nIndex = 0 To Header.numBlocks - 1
                .Write(PCM(nIndex).Data, 0, UBound(PCM(nIndex).Data))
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
    ''' As ivaudMono.Replace: the clip and its sizes and rate are replaced and the block offsets laid
    ''' again. The state tables stay as read.
    ''' </summary>
    Public Function Replace(ByVal Index As Integer, ByVal Filename As String) As Boolean Implements ivaud.Replace
        If Not My.Computer.FileSystem.FileExists(Filename) Then Exit Function

        Dim importVBADPCM As New ivaudADPCM
        Dim tmpInfo As New ivaud.FileInfo
        If Not importVBADPCM.CheckImport(Filename, BlockInfo(Index).sampleRate, tmpInfo) Then Exit Function
        PCM(Index).Data = importVBADPCM.GetData(Filename)
        BlockInfo(Index).numSamplesInBytes = UBound(PCM(Index).Data)
        BlockInfo(Index).numSamples16Bit = (BlockInfo(Index).numSamplesInBytes / 2)
        BlockInfo(Index).sampleRate = tmpInfo.SampleRate
        Dim fLoc As Long = 0
        For a As Integer = 0 To Header.numBlocks - 1
            BlockInfo(a).offset = fLoc
            fLoc = fLoc + BlockInfo(a).numSamplesInBytes + UBound(PCM(a).pad)
        Next
        bNeedSave = True
        Return True
    End Function

    Public Function Extract(ByVal Index As Integer) As Array Implements ivaud.Extract
        Dim tmpVBADPCM As New ivaudADPCM
        'Make Header
        Dim tmpHeader() As Byte
        ' GetInfo reports isCompressed True. Only the first 44 bytes of the returned header are
        ' used.
        tmpHeader = tmpVBADPCM.MakeHeader(GetInfo(Index))
        'Copy Audio To Extended Header
        Dim tmpFile() As Byte
        ' An upper bound of 44 + UBound gives a length of 45 + numSamplesInBytes: 44 header bytes
        ' plus every element of Data.
        ReDim tmpFile(44 + UBound(PCM(Index).Data))
        Array.Copy(tmpHeader, 0, tmpFile, 0, 44) 'Copy Header
        ' Copies UBound(Data) bytes, which equals numSamplesInBytes: all the bytes read for the
        ' clip.
        Array.Copy(PCM(Index).Data, 0, tmpFile, 44, UBound(PCM(Index).Data)) 'Copy Audio
        Return tmpFile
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
            .isCompressed = True
            ' Length is bytes / (rate * 2), the same formula as the mono bank. A sampleRate of 0
            ' makes the conversion to Long throw.
            Dim tmpTimeSeconds As Long = (UBound(PCM(Index).Data) / (BlockInfo(Index).sampleRate * 2 * 1))
            .PlayTime = Format(DateAdd("s", tmpTimeSeconds, "00:00"), "mm:ss")
        End With
        Return tmpInfo
    End Function

    Public Sub Play(ByVal Index As Integer, Optional ByVal bLoop As Boolean = False) Implements ivaud.Play
        'The same WAV image that Extract builds
        Dim tmpFile() As Byte = Extract(Index)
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

    Public Property FileCount() As Integer Implements ivaud.FileCount
        Get
            Return m_FileCount
        End Get
        Set(ByVal value As Integer)
            m_FileCount = value
        End Set
    End Property

    Public Property Filename() As String Implements ivaud.Filename
        Get
            Return m_Filename
        End Get
        Set(ByVal value As String)
            m_Filename = value
        End Set
    End Property

    Public Property Filepath() As String Implements ivaud.Filepath
        Get
            Return m_FilePath
        End Get
        Set(ByVal value As String)
            m_FilePath = value
        End Set
    End Property
End Class
