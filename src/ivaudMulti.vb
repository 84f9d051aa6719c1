' Holds one multi-channel ivaud stream and implements ivaud over it, using parsed header, channel
' and block tables plus Raw, a byte copy of the file. The constructor calls Read and then
' Decompress, which decodes each channel's DVI ADPCM sub-blocks into PCM(channel).Data. Extract
' and Play put that PCM behind a WAV header from ivaudADPCM.MakeHeader. Replace encodes a WAV into
' one channel's sub-blocks and state table inside Raw and refreshes its PCM, and Save writes Raw
' back to Filepath. All of these walk Header, blockInfo and channelInfo, and the constructor calls
' Read before anything else uses them.
Partial Public Class ivaudMulti
    Implements ivaud

    Private m_Type As ivaud.ivaudType = ivaud.ivaudType.Null
    Private m_bNeedSave As Boolean = False
    Private m_PlayPosition As Integer = 0
    Private m_FileCount As Integer = 0
    Private m_Filename As String
    Private m_FilePath As String

    ''' <summary>
    ''' PCM(i).Data holds channel i as 16-bit little-endian samples. Decompress and Replace fill it,
    ''' and Extract copies from it.
    ''' </summary>
    Public PCM() As decompressedPCM_struct
    ''' <summary>
    ''' Bytes of codes in one sub-block. At two 4-bit codes a byte, this gives 4096 samples per
    ''' sub-block.
    ''' </summary>
    Private Const BLOCK_SIZE As Integer = 2048

    Public Structure blockChannelInfo_struct
        Dim startIndex As Integer
        Dim count As Integer
        Dim offset As Integer
        Dim numCodeNibbles As Integer
    End Structure

    Public Structure header_struct
        Dim offsetBlockInfo As Integer
        Dim unk1Reserved As Integer
        Dim numBlocks As Integer
        Dim sizeBlock As Integer
        Dim unk2Reserved As Integer
        Dim offsetChannelInfo As Integer
        Dim unk4Reserved As Integer
        Dim unk5offset As Integer
        Dim unk6Reserved As Integer
        Dim numChannels As Integer
        Dim unk7IsCompressed As Integer
        Dim sizeHeader As Integer
    End Structure

    Public Structure channelInfoHeader_struct
        Dim offset As Integer
        Dim unk1Reserved As Integer
        Dim hash As UInt32
        Dim size As Integer
    End Structure

    Public Structure adpcmInfo_struct
        Dim unk1Reserved As Integer
        Dim numSamples16Bit As Integer
        Dim unk3 As Short()
        Dim numStates As Integer
        Dim states() As DviAdpcmDecoder.adpcmState
    End Structure

    Public Structure channelInfo_struct
        Dim unk1Reserved As Integer
        Dim unk2Reserved As Integer
        Dim hash As UInt32
        Dim numSamplesInBytes As Integer
        Dim numSamples16Bit As Integer
        Dim unk4 As Integer
        Dim sampleRate As UInt16
        Dim unk5 As Short
        Dim unk6 As Short
        Dim unk7Reserved As Short
        Dim offsetAdpcmStateTable As Integer
        Dim adpcmInfo As adpcmInfo_struct
    End Structure

    ''' <summary>
    ''' Both tables are indexed by channel number, from 0 to Header.numChannels - 1.
    ''' </summary>
    Public channelInfoHeader() As channelInfoHeader_struct
    Public channelInfo() As channelInfo_struct

    Public isCompressed As Boolean = True

    Public Structure blockInfoHeader_struct
        Dim readNibbles As Integer
        Dim sampleRate As Integer
    End Structure

    ''' <summary>
    ''' computed_channel names the channel that owns a sub-block, and a negative value means none.
    ''' computed_adpcmIndex picks the entry in that channel's state table that the sub-block starts
    ''' from.
    ''' </summary>
    Public Structure codeIndices_struct
        Dim startIndex As Integer
        Dim endIndex As Integer
        Dim computed_adpcmIndex As Integer
        Dim computed_channel As Integer
    End Structure

    Public Structure blockInfo_struct
        Dim offset1 As Integer
        Dim unk1Reserved As Integer
        Dim offset2 As Integer
        Dim unk2Reserved As Integer
        Dim offset3 As Integer
        Dim unk3Reserved As Integer
        Dim channelInfo() As blockChannelInfo_struct
        Dim codeIndices() As codeIndices_struct
        ''' <summary>
        ''' The file offset of the block. Its first sub-block's codes begin sizeBlockHeader bytes
        ''' later, and sub-block k begins k * BLOCK_SIZE bytes after that.
        ''' </summary>
        Dim computed_offset As Integer
    End Structure

    Public blockInfoHeader() As blockInfoHeader_struct
    ''' <summary>
    ''' Indexed by block, from 0 to Header.numBlocks - 1. Each entry's codeIndices lists its
    ''' sub-blocks in file order.
    ''' </summary>
    Public blockInfo() As blockInfo_struct

    ''' <summary>
    ''' The distance from a block's start to its first sub-block. Decompress, DecompressPCM,
    ''' getPCMBlock and Replace all add it to computed_offset.
    ''' </summary>
    Public sizeBlockHeader As Integer = BLOCK_SIZE
    Public bInitialized As Boolean = False

    Public Sub New(Optional ByVal Filename As String = "")
        Me.Type = ivaud.ivaudType.Multi

        Me.Filepath = Filename

        ' Filename becomes the text after the last backslash or slash, or the whole path when
        ' there is none.
        Dim s() As String = Split(Filepath.Replace("/", "\"), "\")
        Me.Filename = s(UBound(s))

        ' An empty path only sets the names, and nothing is read or decoded.
        If Not Filename = "" Then
            If Read() = True Then
                ' Each channel is presented as one file.
                FileCount = Header.numChannels
                bInitialized = True

                ' Decompress fills PCM for every channel in one pass over the blocks.
                Decompress(0)

            Else

                MsgBox("GTA-IVaud experienced an unexpected program while attempting to open the file.", , "Cannot open multi-stream ivaud")
                Me.bInitialized = False

            End If
        End If
    End Sub

    ''' <summary>
    ''' Overwrites Filepath with Raw. Any error closes the stream, when it was opened, and returns
    ''' False.
    ''' </summary>
    Private Function Save() As Boolean Implements ivaud.Save
        On Error GoTo DIE
        Dim bw As IO.BinaryWriter
        Dim output As IO.FileStream

        ' FileMode.Create truncates an existing file, so the file on disk becomes exactly Raw.
        output = New IO.FileStream(Me.Filepath, IO.FileMode.Create, IO.FileAccess.Write)
        bw = New IO.BinaryWriter(output)
        ' Raw is the stream as read, with the replaced channels written into it.
        bw.Write(Raw)
        output.Close()


        Return True

DIE:
        If output IsNot Nothing Then output.Close()
        Return False
    End Function

    ''' <summary>
    ''' The channel is encoded again with DVI/IMA ADPCM into the sub-blocks it already has, in file
    ''' order: a shorter sound is followed by silence, a longer one is cut at 4096 samples a
    ''' sub-block. The encoder's state at the start of each sub-block goes into the channel's state
    ''' table at computed_adpcmIndex, where the table has that entry, so that Decompress decodes what
    ''' was encoded. The checks and messages are those of ivaudMono.Replace.
    ''' </summary>
    Public Function Replace(ByVal Index As Integer, ByVal Filename As String) As Boolean Implements ivaud.Replace
        If Not My.Computer.FileSystem.FileExists(Filename) Then Exit Function

        Dim importVBADPCM As New ivaudADPCM
        Dim tmpInfo As New ivaud.FileInfo
        ' The WAV is checked against the channel's current rate, and tmpInfo then holds the WAV's
        ' header.
        If Not importVBADPCM.CheckImport(Filename, channelInfo(Index).sampleRate, tmpInfo) Then Exit Function
        Dim wav() As Byte = importVBADPCM.GetData(Filename)
        ' 8000 data bytes give 4000 samples.
        Dim numSamples As Integer = tmpInfo.SubChunk2Size \ 2

        ' Codes, states and channel fields are written into Raw, which Save writes out.
        Dim bw As New IO.BinaryWriter(New IO.MemoryStream(Raw))
        Dim oms As New IO.MemoryStream
        Dim pcmOut As New IO.BinaryWriter(oms)
        Dim enc As New DviAdpcmDecoder
        ' state starts at its default value and runs on across sub-blocks, so each sub-block
        ' continues from where the channel's previous one stopped.
        Dim state As DviAdpcmDecoder.adpcmState
        Dim sampleIndex As Integer = 0
        ' Entries in the state table are 3 bytes apart, so entry k is written at this offset plus
        ' 3k.
        Dim stateTableOffset As Integer = ChannelInfoBase() + channelInfo(Index).offsetAdpcmStateTable + 12

        For blockIndex As Integer = 0 To Header.numBlocks - 1
            For subBlockIndex As Integer = 0 To blockInfo(blockIndex).codeIndices.Length - 1
                Dim codeIndex As codeIndices_struct = blockInfo(blockIndex).codeIndices(subBlockIndex)
                If codeIndex.computed_channel = Index Then
                    ' A sub-block whose index is past the table keeps encoding from the running
                    ' state without recording it. Decompress then also continues from the previous
                    ' state there.
                    If codeIndex.computed_adpcmIndex < channelInfo(Index).adpcmInfo.states.Length Then
                        channelInfo(Index).adpcmInfo.states(codeIndex.computed_adpcmIndex) = state
                        bw.Seek(stateTableOffset + 3 * codeIndex.computed_adpcmIndex, IO.SeekOrigin.Begin)
                        bw.Write(state.valprev)
                        bw.Write(state.index)
                    End If
                    ' This is the same sub-block address that Decompress reads from.
                    bw.Seek(blockInfo(blockIndex).computed_offset + sizeBlockHeader + BLOCK_SIZE * subBlockIndex, IO.SeekOrigin.Begin)
                    ' Two samples a byte, low nibble first, as Decompress reads them.
                    For i As Integer = 0 To BLOCK_SIZE - 1
                        Dim code As Byte = 0
                        For nibble As Integer = 0 To 1
                            Dim sample As Short = 0
                            If sampleIndex < numSamples Then sample = BitConverter.ToInt16(wav, 2 * sampleIndex)
                            sampleIndex += 1
                            ' The code from EncodeAdpcm is ORed in at bit 0 for the first sample
                            ' and at bit 4 for the second.
                            code = code Or (enc.EncodeAdpcm(sample, state) << (4 * nibble))
                            ' PCM gets state.valprev after each code rather than the WAV sample.
                            pcmOut.Write(state.valprev)
                        Next
                        bw.Write(code)
                    Next
                End If
            Next
        Next

        ' The samples taken: the whole WAV, or as much as the channel's sub-blocks hold.
        channelInfo(Index).numSamples16Bit = Math.Min(numSamples, sampleIndex)
        channelInfo(Index).numSamplesInBytes = 2 * channelInfo(Index).numSamples16Bit
        channelInfo(Index).sampleRate = tmpInfo.SampleRate
        ' The channel record is rewritten from offset 12 in the order numSamplesInBytes,
        ' numSamples16Bit, unk4, sampleRate. unk4 is written back unchanged so that sampleRate
        ' lands after it.
        bw.Seek(ChannelInfoBase() + channelInfoHeader(Index).offset + 12, IO.SeekOrigin.Begin)
        bw.Write(channelInfo(Index).numSamplesInBytes)
        bw.Write(channelInfo(Index).numSamples16Bit)
        bw.Write(channelInfo(Index).unk4)
        ' sampleRate is a UInt16, so 2 bytes are written.
        bw.Write(channelInfo(Index).sampleRate)
        ' ToArray gives exactly the bytes written, unlike GetBuffer.
        PCM(Index).Data = oms.ToArray
        ' Raw now differs from the file until Save writes it.
        bNeedSave = True
        Return True
    End Function

    Public Function Extract(ByVal Index As Integer) As Array Implements ivaud.Extract
        Dim tmpVBADPCM As New ivaudADPCM
        Dim wavHeader As Byte() = tmpVBADPCM.MakeHeader(GetInfo(Index))
        ' New Byte(n) {} has n + 1 elements: 1000 samples give 2045 bytes, one past the header and
        ' data.
        Dim buffer As Byte() = New Byte(44 + channelInfo(Index).numSamples16Bit * 2) {}

        Array.Copy(wavHeader, 0, buffer, 0, 44)
        ' Decompress writes whole sub-blocks, so Data can be longer than the sound. Only the
        ' counted samples are copied.
        Array.Copy(PCM(Index).Data, 0, buffer, 44, channelInfo(Index).numSamples16Bit * 2)
        Return buffer
    End Function

    Public Function GetInfo(ByVal Index As Integer) As ivaud.FileInfo Implements ivaud.GetInfo
        Dim f As New ivaud.FileInfo

        f.SampleRate = channelInfo(Index).sampleRate
        ' Hash comes from the channel record, and Hash2 from the channel header table.
        f.Hash = channelInfo(Index).hash
        f.Offset = channelInfoHeader(Index).offset
        f.SamplesInBytes = channelInfo(Index).numSamplesInBytes
        f.Samples16Bit = channelInfo(Index).numSamples16Bit
        ' Each channel is handed out as a mono sound.
        f.numChannels = 1
        f.Hash2 = channelInfoHeader(Index).hash
        f.isCompressed = True
        f.SubChunk2Size = channelInfo(Index).numSamplesInBytes

        ' This works out to samples divided by rate, in whole seconds: 44100 samples at 22050 Hz
        ' give 2.
        Dim tmpTimeSeconds As Long = (channelInfo(Index).numSamples16Bit / (channelInfo(Index).sampleRate * 2)) * 2

        ' The seconds are added to midnight and shown as mm:ss, so 75 reads 01:15. An hour or more
        ' shows only the minutes and seconds past the hour.
        f.PlayTime = Format(DateAdd("s", tmpTimeSeconds, "00:00"), "mm:ss")

        Return f
    End Function

    Public Sub Play(ByVal Index As Integer, Optional ByVal bLoop As Boolean = False) Implements ivaud.Play

        ' The same WAV image that Extract builds.
        Dim buffer As Byte() = Extract(Index)

        ' Background returns at once, while BackgroundLoop repeats until StopPlayback.
        If bLoop Then
            My.Computer.Audio.Play(buffer, AudioPlayMode.BackgroundLoop)
        Else
            My.Computer.Audio.Play(buffer, AudioPlayMode.Background)
        End If


    End Sub

    Public Sub StopPlayback() Implements ivaud.StopPlayback
        My.Computer.Audio.Stop()
    End Sub
    Public Function GetWaveForm(ByVal Index As Integer) As Array Implements ivaud.GetWaveForm
        Return Nothing
    End Function

    ''' <summary>
    ''' Treats each sub-block as raw 16-bit samples instead of ADPCM codes and copies endIndex -
    ''' startIndex + 1 of them into the owning channel's stream, after trimming by the block's
    ''' channel offset.
    ''' </summary>
    Private Sub DecompressPCM(ByVal channelIndex As Integer)
        Dim blockIndex, subBlockIndex, sampleIndex As Integer
        Dim s As IO.FileStream
        Dim oms(Header.numChannels - 1) As IO.MemoryStream
        Dim br As IO.BinaryReader
        Dim bw(Header.numChannels - 1) As IO.BinaryWriter

        'output buffers (bw = convert byte array to other types)
        For subBlockIndex = 0 To Header.numChannels - 1
            oms(subBlockIndex) = New IO.MemoryStream
            bw(subBlockIndex) = New IO.BinaryWriter(oms(subBlockIndex))
        Next

        s = New IO.FileStream(Me.Filepath, IO.FileMode.Open, IO.FileAccess.Read)
        br = New IO.BinaryReader(s)

        Dim channel As Integer = -1
        Dim codeSize As Integer
        Dim startOffset As Integer

        For blockIndex = 0 To Header.numBlocks - 1    'each block

            startOffset = blockInfo(blockIndex).computed_offset + sizeBlockHeader
            s.Seek(startOffset, IO.SeekOrigin.Begin)

            For subBlockIndex = 0 To blockInfo(blockIndex).codeIndices.Length - 1    'each subblock
                'analyze <channel>
                channel = blockInfo(blockIndex).codeIndices(subBlockIndex).computed_channel

                If channel >= 0 Then
                    Dim samples() As Int16 = getPCMBlock(s, blockIndex, subBlockIndex)
                    s.Seek(BLOCK_SIZE, IO.SeekOrigin.Begin)

                    'requires <channel>
                    'adjust offset
                    If blockInfo(blockIndex).channelInfo(channel).offset < 0 Then
                        ' A negative offset moves startIndex forward by its size and is then
                        ' cleared, so the shift is not applied twice.
                        blockInfo(blockIndex).codeIndices(subBlockIndex).startIndex -= blockInfo(blockIndex).channelInfo(channel).offset
                        blockInfo(blockIndex).channelInfo(channel).offset = 0

                    ElseIf blockInfo(blockIndex).channelInfo(channel).offset > 0 Then

                        ' A positive offset drops that many leading samples: an offset of 24
                        ' leaves samples 24 to 1023.
                        Dim startOfs As Integer = blockInfo(blockIndex).channelInfo(channel).offset

                        Dim newPcm(1024 - startOfs) As Short
                        Array.Copy(samples, startOfs, newPcm, 0, 1024 - startOfs)
                        samples = newPcm

                        blockInfo(blockIndex).channelInfo(channel).offset = 0
                    End If

                    codeSize = blockInfo(blockIndex).codeIndices(subBlockIndex).endIndex - blockInfo(blockIndex).codeIndices(subBlockIndex).startIndex

                    'copy data to <channel>
                    For sampleIndex = 0 To codeSize
                        bw(channel).Write(samples(sampleIndex))
                    Next

                Else
                    ' Sub-blocks with no channel are skipped by moving past their 2048 bytes.
                    s.Seek(BLOCK_SIZE, IO.SeekOrigin.Current)
                End If
            Next
        Next

        'Finish up, write outstanding data

        For subBlockIndex = 0 To Header.numChannels - 1
            bw(subBlockIndex).Seek(4, IO.SeekOrigin.Begin)
            bw(subBlockIndex).Write(CInt(oms.Length - 8))

            bw(subBlockIndex).Seek(24, IO.SeekOrigin.Begin)
            bw(subBlockIndex).Write(Me.channelInfo(channel).sampleRate)
            bw(subBlockIndex).Seek(28, IO.SeekOrigin.Begin)
            bw(subBlockIndex).Write(Me.channelInfo(channel).sampleRate * 2)

            bw(subBlockIndex).Seek(40, IO.SeekOrigin.Begin)
            bw(subBlockIndex).Write(oms(subBlockIndex).Length - 44)

            PCM(subBlockIndex).Data = oms(subBlockIndex).GetBuffer

            bw(subBlockIndex).Close()
            oms(subBlockIndex).Close()
        Next

        s.Close()
        br.Close()

    End Sub

    ''' <summary>
    ''' Reads 1025 Int16 values, 2050 bytes, from the start of the given sub-block. It then restores
    ''' the stream position, so the caller's position is unchanged.
    ''' </summary>
    Private Function getPCMBlock(ByVal s As IO.Stream, ByVal blockIndex As Integer, ByVal subBlockIndex As Integer) As Array
        Dim oldPos As Integer = Int(s.Position)
        Dim samples(1024) As Int16
        Dim i As Integer

        s.Seek(blockInfo(blockIndex).computed_offset + subBlockIndex * BLOCK_SIZE + sizeBlockHeader, IO.SeekOrigin.Begin)

        i = 0

        Do
            Dim by(2) As Byte

            s.Read(by, 0, 2)
            samples(i) = BitConverter.ToInt16(by, 0)
            i = i + 1
        Loop Until i = 1025

        s.Seek(oldPos, IO.SeekOrigin.Begin)
        Return samples
    End Function

    ''' <summary>
    ''' Decodes every block in file order. Each owned sub-block's 2048 code bytes become 4096
    ''' samples appended to its channel's stream, so each channel's PCM ends up in sub-block order.
    ''' </summary>
    Public Sub Decompress(ByVal channelIndex As Integer)
        Dim blockIndex, subBlockIndex, i As Integer
        Dim s As IO.FileStream
        Dim oms(Header.numChannels - 1) As IO.MemoryStream
        Dim adpcm As DviAdpcmDecoder.adpcmState()
        Dim bw(Header.numChannels - 1) As IO.BinaryWriter

        s = New IO.FileStream(Filepath, IO.FileMode.Open, IO.FileAccess.Read)

        'output buffers (bw = convert byte array to other types)
        For subBlockIndex = 0 To Header.numChannels - 1
            oms(subBlockIndex) = New IO.MemoryStream
            bw(subBlockIndex) = New IO.BinaryWriter(oms(subBlockIndex))
        Next

        ' The progress form is shown with Cancel disabled. DoEvents keeps the window responsive
        ' during the loop.
        frmProgress.SetProgressEx("Decoding...", 0, Header.numBlocks - 1, 0)
        frmProgress.btnCancel.Enabled = False
        frmProgress.Show()

        ' adpcm holds each channel's running decoder state. ReDim(numChannels) gives one more slot
        ' than there are channels.
        ReDim adpcm(Header.numChannels)
        Dim channel As Integer = -1
        Dim adpcmIndex As Integer
        Dim startOffset As Integer
        Dim by() As Byte
        Dim b As Byte
        Dim dec As DviAdpcmDecoder

        For blockIndex = 0 To Header.numBlocks - 1    'each block
            System.Windows.Forms.Application.DoEvents()

            startOffset = blockInfo(blockIndex).computed_offset + sizeBlockHeader
            s.Seek(startOffset, IO.SeekOrigin.Begin)
            frmProgress.SetProgress("Decoding Block " & blockIndex & "...", blockIndex)

            For subBlockIndex = 0 To blockInfo(blockIndex).codeIndices.Length - 1    'each subblock

                System.Windows.Forms.Application.DoEvents()
                frmProgress.SetPBar2(True, 0, blockInfo(blockIndex).codeIndices.Length - 1, subBlockIndex)

                'analyze <channel>
                channel = blockInfo(blockIndex).codeIndices(subBlockIndex).computed_channel

                If channel >= 0 Then

                    'analyze <adpcmIndex>
                    adpcmIndex = blockInfo(blockIndex).codeIndices(subBlockIndex).computed_adpcmIndex

                    ' A sub-block with a table entry restarts from that state. Otherwise it
                    ' continues from the state the channel's previous sub-block left.
                    If adpcmIndex < channelInfo(channel).adpcmInfo.states.Length Then
                        adpcm(channel) = channelInfo(channel).adpcmInfo.states(adpcmIndex)

                    End If

                    'requires <adpcmIndex>, <channel>
                    'get data from this block
                    ReDim by(BLOCK_SIZE)
                    ' The read advances s by BLOCK_SIZE, so the next sub-block follows without a
                    ' seek.
                    s.Read(by, 0, BLOCK_SIZE)

                    'requires <channel>, <adpcmIndex>, <by(), dec>
                    'decode data
                    dec = New DviAdpcmDecoder()

                    For i = 0 To BLOCK_SIZE - 1
                        b = by(i)
                        ' Low nibble first, then high, which is the order Replace packs them.
                        bw(channel).Write(dec.DecodeAdpcm(b And &HF, adpcm(channel)))
                        bw(channel).Write(dec.DecodeAdpcm((b >> 4) And &HF, adpcm(channel)))
                    Next
                Else
                    ' Skipping keeps s aligned with the next sub-block, because the read above is
                    ' not done here.
                    s.Seek(BLOCK_SIZE, IO.SeekOrigin.Current)
                End If
            Next
        Next

        'close output buffers

        For subBlockIndex = 0 To Header.numChannels - 1
            ' GetBuffer can include unused capacity past the samples, and Extract copies only
            ' numSamples16Bit * 2 bytes.
            PCM(subBlockIndex).Data = oms(subBlockIndex).GetBuffer
            bw(subBlockIndex).Close()
            oms(subBlockIndex).Close()
        Next

        s.Close()

        frmProgress.SetProgress("Finished...", -1)
        frmProgress.SetFinished()
        frmProgress.Close()

    End Sub

    ''' <summary>
    ''' numChannels sizes the per-channel streams, and numBlocks bounds every block loop.
    ''' </summary>
    Public Header As header_struct

    Public Property Type() As ivaud.ivaudType Implements ivaud.Type
        Get
            Return Me.m_Type
        End Get
        Set(ByVal value As ivaud.ivaudType)
            Me.m_Type = value
        End Set
    End Property

    ''' <summary>
    ''' Set by Replace once Raw holds changes that Save has not yet written.
    ''' </summary>
    Public Property bNeedSave() As Boolean Implements ivaud.bNeedSave
        Get
            Return Me.m_bNeedSave
        End Get
        Set(ByVal value As Boolean)
            Me.m_bNeedSave = value
        End Set
    End Property

    Public Property PlayPosition() As Integer Implements ivaud.PlayPosition
        Get
            Return Me.m_PlayPosition
        End Get
        Set(ByVal value As Integer)
            Me.m_PlayPosition = value
        End Set
    End Property

    Public Property FileCount() As Integer Implements ivaud.FileCount
        Get
            Return Me.m_FileCount
        End Get
        Set(ByVal value As Integer)
            Me.m_FileCount = value
        End Set
    End Property

    Public Property Filename() As String Implements ivaud.Filename
        Get
            Return Me.m_Filename
        End Get
        Set(ByVal value As String)
            Me.m_Filename = value
        End Set
    End Property

    Public Property Filepath() As String Implements ivaud.Filepath
        Get
            Return Me.m_FilePath
        End Get
        Set(ByVal value As String)
            Me.m_FilePath = value
        End Set
    End Property

    Public Structure decompressedPCM_struct
        Dim Header As Byte()
        Dim Data As Byte()
        Dim Info As ivaud.FileInfo
    End Structure

    ''' <summary>
    ''' A Short valprev and a Byte index take 3 bytes, the stride Replace uses for the state table.
    ''' </summary>
    Public Structure states_struct
        Dim valprev As Short
        Dim index As Byte
    End Structure

End Class
