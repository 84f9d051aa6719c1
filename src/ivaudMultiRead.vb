Partial Public Class ivaudMulti

    ''' <summary>
    ''' The whole file as read. Replace writes the new codes, states and channel fields into it, and
    ''' Save writes it out, so every byte that was not replaced stays as it was.
    ''' </summary>
    Private Raw() As Byte

    ''' <summary>
    ''' Start of the channel info area: channel info and state table offsets count from here.
    ''' </summary>
    Private Function ChannelInfoBase() As Integer
        ' The channel info header table is numChannels 16-byte entries at offsetChannelInfo, and
        ' the base is the first byte after it. For example, offsetChannelInfo 48 with 2 channels
        ' gives 48 + 32 = 80.
        Return Header.offsetChannelInfo + 16 * Header.numChannels
    End Function

    ''' <summary>
    ''' Parses the stream as shared/ivaud-layouts.md describes it. False when it can't be parsed.
    ''' </summary>
    Private Function Read() As Boolean Implements ivaud.Read
        ' Any exception jumps to Err, which returns False with the fields only partly filled.
        ' Examples are a read past the end, a bad array size or a negative position. The explicit
        ' range checks below jump there too.
        On Error GoTo Err
        Dim nIndex, k, c As Integer
        ' Raw is kept for Replace and Save. The reader's MemoryStream is opened non-writable, so
        ' parsing cannot change these bytes.
        Raw = My.Computer.FileSystem.ReadAllBytes(Me.Filepath)
        Dim objBinaryReader As New IO.BinaryReader(New IO.MemoryStream(Raw, False))
        With objBinaryReader
            ' The header is twelve Int32 fields, 48 bytes, read in file order from position 0.
            Header.offsetBlockInfo = .ReadInt32
            Header.unk1Reserved = .ReadInt32
            Header.numBlocks = .ReadInt32
            Header.sizeBlock = .ReadInt32
            Header.unk2Reserved = .ReadInt32
            Header.offsetChannelInfo = .ReadInt32
            Header.unk4Reserved = .ReadInt32
            Header.unk5offset = .ReadInt32
            Header.unk6Reserved = .ReadInt32
            Header.numChannels = .ReadInt32
            Header.unk7IsCompressed = .ReadInt32
            Header.sizeHeader = .ReadInt32
            ' Every channel needs a 16-byte info header and every block its bytes in the file.
            If Header.numChannels <= 0 OrElse Header.numChannels > Raw.Length \ 16 Then GoTo Err
            ' sizeBlock is tested as positive before it is used as a divisor. This test also
            ' rejects a negative count, which would make the ReDim below fail.
            If Header.numBlocks < 0 OrElse Header.sizeBlock <= 0 OrElse Header.numBlocks > Raw.Length \ Header.sizeBlock Then GoTo Err

            ' Each channel info header is 16 bytes: an offset relative to ChannelInfoBase, a
            ' reserved Int32, a hash and a size.
            .BaseStream.Position = Header.offsetChannelInfo
            ReDim channelInfoHeader(Header.numChannels - 1)
            For nIndex = 0 To Header.numChannels - 1
                channelInfoHeader(nIndex).offset = .ReadInt32
                channelInfoHeader(nIndex).unk1Reserved = .ReadInt32
                channelInfoHeader(nIndex).hash = .ReadUInt32
                channelInfoHeader(nIndex).size = .ReadInt32
            Next

            ReDim channelInfo(Header.numChannels - 1)
            For nIndex = 0 To Header.numChannels - 1
                ' Each channel's 36-byte info lies at ChannelInfoBase plus the offset from its
                ' header, so the infos can appear in any order.
                .BaseStream.Position = ChannelInfoBase() + channelInfoHeader(nIndex).offset
                channelInfo(nIndex).unk1Reserved = .ReadInt32
                channelInfo(nIndex).unk2Reserved = .ReadInt32
                channelInfo(nIndex).hash = .ReadUInt32
                channelInfo(nIndex).numSamplesInBytes = .ReadInt32
                channelInfo(nIndex).numSamples16Bit = .ReadInt32
                channelInfo(nIndex).unk4 = .ReadInt32
                channelInfo(nIndex).sampleRate = .ReadUInt16
                channelInfo(nIndex).unk5 = .ReadInt16
                channelInfo(nIndex).unk6 = .ReadInt16
                channelInfo(nIndex).unk7Reserved = .ReadInt16
                channelInfo(nIndex).offsetAdpcmStateTable = .ReadInt32

                ' The state table offset is also relative to ChannelInfoBase, not to the channel's
                ' info.
                .BaseStream.Position = ChannelInfoBase() + channelInfo(nIndex).offsetAdpcmStateTable
                With channelInfo(nIndex).adpcmInfo
                    .unk1Reserved = objBinaryReader.ReadInt32
                    .numSamples16Bit = objBinaryReader.ReadInt32
                    .numStates = objBinaryReader.ReadInt32
                    ' A state takes 3 bytes (an Int16 valprev and a Byte index), so more states
                    ' than the remaining bytes \ 3 cannot exist. A count of 0 gives an empty
                    ' states array.
                    If .numStates < 0 OrElse .numStates > (Raw.Length - objBinaryReader.BaseStream.Position) \ 3 Then GoTo Err
                    ReDim .states(.numStates - 1)
                    For k = 0 To .numStates - 1
                        .states(k).valprev = objBinaryReader.ReadInt16
                        .states(k).index = objBinaryReader.ReadByte
                    Next
                End With
            Next

            ' Sub-blocks each channel had in the blocks before the current one.
            Dim channelSubBlocks(Header.numChannels - 1) As Integer
            ' With numBlocks 0 this loop does not run and blockInfo stays empty.
            ReDim blockInfo(Header.numBlocks - 1)
            For nIndex = 0 To Header.numBlocks - 1
                ' Block headers sit at fixed strides from offsetBlockInfo. For example,
                ' offsetBlockInfo 4096 with sizeBlock 10240 puts block 1 at 14336.
                blockInfo(nIndex).computed_offset = Header.offsetBlockInfo + nIndex * Header.sizeBlock
                .BaseStream.Position = blockInfo(nIndex).computed_offset
                blockInfo(nIndex).offset1 = .ReadInt32
                blockInfo(nIndex).unk1Reserved = .ReadInt32
                blockInfo(nIndex).offset2 = .ReadInt32
                blockInfo(nIndex).unk2Reserved = .ReadInt32
                blockInfo(nIndex).offset3 = .ReadInt32
                blockInfo(nIndex).unk3Reserved = .ReadInt32
                ' Totals the counts of every channel's run. This is the number of start/end pairs
                ' that follow the channel entries in this block.
                Dim numCodeIndices As Integer = 0
                ReDim blockInfo(nIndex).channelInfo(Header.numChannels - 1)
                For c = 0 To Header.numChannels - 1
                    blockInfo(nIndex).channelInfo(c).startIndex = .ReadInt32
                    blockInfo(nIndex).channelInfo(c).count = .ReadInt32
                    blockInfo(nIndex).channelInfo(c).offset = .ReadInt32
                    blockInfo(nIndex).channelInfo(c).numCodeNibbles = .ReadInt32
                    If blockInfo(nIndex).channelInfo(c).count < 0 Then GoTo Err
                    numCodeIndices += blockInfo(nIndex).channelInfo(c).count
                Next
                ' Each start/end pair is two Int32s, 8 bytes.
                If numCodeIndices > (Raw.Length - .BaseStream.Position) \ 8 Then GoTo Err
                ReDim blockInfo(nIndex).codeIndices(numCodeIndices - 1)
                For k = 0 To numCodeIndices - 1
                    With blockInfo(nIndex).codeIndices(k)
                        .startIndex = objBinaryReader.ReadInt32
                        .endIndex = objBinaryReader.ReadInt32
                        ' Sub-block k belongs to the channel whose run of sub-blocks holds it.
                        .computed_channel = -1
                        For c = 0 To Header.numChannels - 1
                            Dim run As blockChannelInfo_struct = blockInfo(nIndex).channelInfo(c)
                            If k >= run.startIndex AndAlso k < run.startIndex + run.count Then
                                .computed_channel = c
                                ' Numbers the channel's sub-blocks across the whole stream from 0.
                                ' For example, with 2 sub-blocks a channel per block, channel 1
                                ' has channelSubBlocks 2 in block 1, and its run starts at k = 2.
                                ' So k = 3 gets 2 + 3 - 2 = 3.
                                .computed_adpcmIndex = channelSubBlocks(c) + k - run.startIndex
                                Exit For
                            End If
                        Next
                    End With
                Next
                ' The running totals are raised only after the whole block, so every sub-block of
                ' one block counts from the same starting totals.
                For c = 0 To Header.numChannels - 1
                    channelSubBlocks(c) += blockInfo(nIndex).channelInfo(c).count
                Next
            Next
        End With
        ' One PCM slot per channel is made here. Read does not decode into these slots.
        ReDim PCM(Header.numChannels - 1)
        Return True
' Reached both by an On Error jump and by the explicit checks, never by falling through, because
' Return True comes first.
Err:
        Return False
    End Function

End Class
