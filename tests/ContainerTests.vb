Imports GTA_IVaud

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Tests run one after another. Answering answers every modal form open in the process, so a
''' parallel test's boxes could be answered by the wrong test.
''' </summary>
Public Class ContainerTests

    ''' <summary>
    ''' In MonoBank, Clip0 is 22050 samples at 22050 Hz, one second. Clip1 is 100 samples at 11025
    ''' Hz.
    ''' </summary>
    Private ReadOnly Clip0 As Short() = Sine(22050, 50)
    Private ReadOnly Clip1 As Short() = Sine(100, 10)

    Private Function MonoBank(Optional ByVal mono2 As Boolean = False) As String
        Return Bank(mono2, {&H1234ABCDUI, &HDEADBEEFUI}, {22050, 11025}, {Clip0, Clip1})
    End Function

    <Fact>
    Public Sub OpenTellsTheContainerFromItsHeaderAndRefusesAnythingElse()
        Dim types As New GTA_IVaud.ivaudType
        Assert.Equal(ivaud.ivaudType.Mono, types.Type(MonoBank()))
        Assert.Equal(ivaud.ivaudType.Mono2, types.Type(MonoBank(True)))
        Assert.Equal(ivaud.ivaudType.Multi, types.Type(Multi(2, 1, 1, 2, 100, 22050)))
        ' A bank with no sounds has block count 0, which Type takes as Mono without reading
        ' further.
        Dim empty As String = Bank(False, {}, {}, {})
        Assert.Equal(ivaud.ivaudType.Mono, types.Type(empty))

        Dim other As String = TempFile("other.ivaud")
        ' 27 bytes is one short of the 28 the rules need.
        IO.File.WriteAllBytes(other, New Byte(26) {})
        Assert.Equal(ivaud.ivaudType.Null, types.Type(other))
        ' All-1 bytes make every reserved Int32 non-zero, which matches neither layout.
        IO.File.WriteAllBytes(other, Enumerable.Repeat(CByte(1), 64).ToArray())
        Assert.Equal(ivaud.ivaudType.Null, types.Type(other))
        Dim header() As Byte = IO.File.ReadAllBytes(MonoBank())
        ' 28 + 16 * 2 + 26 is unk6 of the first block info in a two-sound bank. 32 is neither 16
        ' nor 64.
        header(28 + 32 + 26) = 32
        IO.File.WriteAllBytes(other, header)
        Assert.Equal(ivaud.ivaudType.Null, types.Type(other))
        ' OpenRead throws on a missing file, and Type catches it and answers Null.
        Assert.Equal(ivaud.ivaudType.Null, types.Type(other & ".missing"))
    End Sub

    <Fact>
    Public Sub ExportGivesEachSoundAsA16BitMonoWav()
        For Each iv As ivaud In {New ivaudMono(MonoBank()), New ivaudMono2(MonoBank(True))}
            ' WAV fields checked: channels at byte 22, rate at 24, bits at 34, data size at 40.
            ' The size is 100 samples * 2 = 200 bytes.
            Dim wav() As Byte = iv.Extract(1)
            Assert.Equal("RIFF", Text.Encoding.ASCII.GetString(wav, 0, 4))
            Assert.Equal(1S, BitConverter.ToInt16(wav, 22))
            Assert.Equal(11025, BitConverter.ToInt32(wav, 24))
            Assert.Equal(16S, BitConverter.ToInt16(wav, 34))
            Assert.Equal(200, BitConverter.ToInt32(wav, 40))
            Assert.Equal(Clip1, Samples(wav, 44, 100))
            Assert.Equal("00:01", iv.GetInfo(0).PlayTime)
        Next

        ' Two channels, one block, one sub-block each, 3000 samples at 16000 Hz. Channel 1's first
        ' state is 1000 * 2 + 0 = 2000, and codes of 0 hold it, giving 6000 bytes of 2000s.
        Dim stream As New ivaudMulti(Multi(2, 1, 1, 2, 3000, 16000))
        Dim multiWav() As Byte = stream.Extract(1)
        Assert.Equal(16000, BitConverter.ToInt32(multiWav, 24))
        Assert.Equal(6000, BitConverter.ToInt32(multiWav, 40))
        Assert.Equal(Enumerable.Repeat(2000S, 3000).ToArray(), Samples(multiWav, 44, 3000))
    End Sub

    <Fact>
    Public Sub ImportRefusesWhatIsNotA16BitMonoWavAndAsksAboutAnotherRate()
        Dim bank As New ivaudMono(MonoBank())
        Dim notWav As String = TempFile("text.wav")
        IO.File.WriteAllBytes(notWav, New Byte(63) {})
        Dim refusals As New List(Of String)
        For Each file In {notWav, Wav(Clip1, 22050, bits:=8), Wav(Clip1, 22050, channels:=2)}
            ' Each refused file shows one box, answered OK. The titles must come in the order the
            ' files are tried.
            refusals.AddRange(Answering(Sub() Assert.False(bank.Replace(0, file)), DialogResult.OK))
        Next
        Assert.Equal({"Invalid Format", "Incompatible ADPCM: Non 16-Bit", "Incompatible ADPCM: Non Mono"}, refusals)

        Dim otherRate As String = Wav(Clip1, 44100)
        Dim header As New ivaud.FileInfo
        Assert.True(New ivaudADPCM().GetHeader(otherRate, header))
        Assert.Equal(100, header.Samples16Bit)
        ' Answering No to the rate warning leaves the sound, the rate and bNeedSave as they were.
        Assert.Equal({"SampleRate Warning"}, Answering(Sub() Assert.False(bank.Replace(0, otherRate)), DialogResult.No))
        Assert.Equal(22050, bank.GetInfo(0).SampleRate)
        Assert.False(bank.bNeedSave)
        Assert.Equal({"SampleRate Warning"}, Answering(Sub() Assert.True(bank.Replace(0, otherRate)), DialogResult.Yes))
        Assert.Equal(44100, bank.GetInfo(0).SampleRate)
        Assert.True(bank.bNeedSave)
    End Sub

    <Fact>
    Public Sub BanksSaveUnchangedAsReadAndWithAnImportedClip()
        For Each mono2 In {False, True}
            Dim path As String = MonoBank(mono2)
            Dim original() As Byte = IO.File.ReadAllBytes(path)
            Dim bank As ivaud = If(mono2, CType(New ivaudMono2(path), ivaud), New ivaudMono(path))
            bank.Filepath = TempFile("same.ivaud")
            ' Saving an unchanged bank must give back exactly the bytes read.
            Assert.True(bank.Save())
            Assert.Equal(original, IO.File.ReadAllBytes(bank.Filepath))

            Dim newClip As Short() = Sine(300, 7)
            Assert.True(bank.Replace(0, Wav(newClip, 22050)))
            bank.Filepath = TempFile("new.ivaud")
            Assert.True(bank.Save())
            Dim reopened As ivaud = If(mono2, CType(New ivaudMono2(bank.Filepath), ivaud), New ivaudMono(bank.Filepath))
            Assert.Equal(2, reopened.FileCount)
            Assert.Equal(300, reopened.GetInfo(0).Samples16Bit)
            Assert.Equal(newClip, Samples(reopened.Extract(0), 44, 300))
            Assert.Equal(Clip1, Samples(reopened.Extract(1), 44, 100))
            ' Bank writes valprev 1234 into every Mono2 block. Block 1 holds the untouched sound 1
            ' and must keep it after sound 0 is replaced.
            If mono2 Then Assert.Equal(1234S, CType(reopened, ivaudMono2).BlockInfo(1).states(1).valprev)
        Next
    End Sub

    <Fact>
    Public Sub SaveSaysSoWhenTheFileCantBeWritten()
        ' TempFile creates only its own folder, so the folders "gone" and "no-folder" do not
        ' exist, and Save must return False rather than throw.
        Dim nowhere As String = IO.Path.Combine(TempFile("gone"), "no-folder", "x.ivaud")
        For Each iv As ivaud In {New ivaudMono(MonoBank()), New ivaudMono2(MonoBank(True)), New ivaudMulti(Multi(1, 1, 1, 1, 10, 8000))}
            iv.Filepath = nowhere
            Assert.False(iv.Save())
        Next
    End Sub

    <Fact>
    Public Sub StreamDecodesEachChannelsSubBlocksFromTheirStates()
        ' Two blocks of two sub-blocks a channel, and a state table of three entries: the fourth
        ' sub-block goes on from the state the third one left.
        Dim stream As New ivaudMulti(Multi(2, 2, 2, 3, 16384, 22050))
        Assert.True(stream.bInitialized)
        Assert.Equal(2, stream.FileCount)
        ' Maps block 1's sub-blocks to 0 through 3. For example, channel 1 with adpcmIndex 3 gives
        ' 1 * 2 + 3 - 2 = 3.
        Assert.Equal({0, 1, 2, 3}, stream.blockInfo(1).codeIndices.Select(Function(k) k.computed_channel * 2 + k.computed_adpcmIndex - 2))
        For c = 0 To 1
            Dim pcm() As Short = Samples(stream.PCM(c).Data, 0, 16384)
            Dim expected As Integer() = {0, 1, 2, 2}
            For subBlock = 0 To 3
                ' At step index 0 the step is 7 and code 0 gives 7 >> 3 = 0, while indexTable's -1
                ' clamps back to 0. So each 4096-sample sub-block repeats its starting valprev.
                Assert.True(pcm.Skip(4096 * subBlock).Take(4096).All(Function(s) s = 1000 * (c + 1) + expected(subBlock)), "channel " & c & ", sub-block " & subBlock)
            Next
        Next
        ' 16384 samples at 22050 Hz, about 0.74 s, must show as 00:01.
        Assert.Equal("00:01", stream.GetInfo(0).PlayTime)
    End Sub

    <Fact>
    Public Sub StreamThatCantBeParsedIsSaidSo()
        Dim path As String = Multi(2, 2, 2, 3, 100, 22050)
        ' For this stream the header rounds up to 2048 bytes, so the cut leaves no block bytes.
        ' numBlocks 2 then exceeds 2048 \ 10240 = 0 and Read fails.
        Dim cut() As Byte = IO.File.ReadAllBytes(path).Take(2048).ToArray()
        IO.File.WriteAllBytes(path, cut)
        Dim stream As ivaudMulti = Nothing
        Assert.Equal({"Cannot open multi-stream ivaud"}, Answering(Sub() stream = New ivaudMulti(path), DialogResult.OK))
        Assert.False(stream.bInitialized)
        Assert.Equal(0, stream.FileCount)
    End Sub

    <Fact>
    Public Sub StreamImportEncodesTheChannelAndSavesOnlyWhatChanged()
        Dim path As String = Multi(2, 2, 2, 3, 16384, 22050)
        Dim original() As Byte = IO.File.ReadAllBytes(path)
        Dim stream As ivaud = New ivaudMulti(path)
        Dim sound As Short() = Sine(10000, 100)
        Assert.True(stream.Replace(1, Wav(sound, 22050)))
        Assert.True(stream.bNeedSave)
        ' Samples16Bit takes the imported length, and SamplesInBytes is twice that.
        Assert.Equal(10000, stream.GetInfo(1).Samples16Bit)
        Assert.Equal(20000, stream.GetInfo(1).SamplesInBytes)
        Dim played() As Short = Samples(stream.Extract(1), 44, 10000)
        ' The step adapts from index 0 over the first few samples.
        Assert.True(Enumerable.Range(32, 10000 - 32).All(Function(i) Math.Abs(played(i) - sound(i)) < 400), "decoded as imported")
        ' After the sound, silence to the end of the channel's room.
        Assert.True(Samples(CType(stream, ivaudMulti).PCM(1).Data, 2 * 12288, 4096).All(Function(s) Math.Abs(s) < 16), "silence after")

        stream.Filepath = TempFile("saved.ivaud")
        Assert.True(stream.Save())
        Dim saved() As Byte = IO.File.ReadAllBytes(stream.Filepath)
        Dim reopened As New ivaudMulti(stream.Filepath)
        Assert.Equal(played, Samples(reopened.Extract(1), 44, 10000))
        ' 32768 bytes is 16384 samples, the channel's whole room of 4 sub-blocks of 4096.
        Assert.Equal(CType(stream, ivaudMulti).PCM(1).Data.Take(32768), reopened.PCM(1).Data.Take(32768))
        ' Channel 0's info, state table and sub-blocks, and every block header, stay as they were.
        Dim sizeBlock As Integer = 2048 * 5
        ' Bytes 0 to 115 are the 48-byte header, the two 16-byte info headers and channel 0's
        ' 36-byte info. Bytes 152 to 172 are channel 0's state table at 80 + 72, which is 12 + 3 *
        ' 3 bytes long.
        Dim kept As New List(Of Integer)(Enumerable.Range(0, 80 + 36).Concat(Enumerable.Range(80 + 72, 12 + 9)))
        For b = 0 To 1
            ' Block b starts at 2048 + b * 10240. Its 2048-byte header is followed by channel 0's
            ' two sub-blocks of 4096 nibbles, 2048 bytes each.
            kept.AddRange(Enumerable.Range(2048 + b * sizeBlock, 3 * 2048))
        Next
        Assert.True(kept.All(Function(i) saved(i) = original(i)), "kept as read")
        Assert.Equal(original.Length, saved.Length)
    End Sub

    <Fact>
    Public Sub StreamImportCutsALongerSoundAtTheChannelsRoom()
        ' One channel with two sub-blocks gives a room of 2 * 4096 = 8192 samples, so the 9000
        ' imported samples are cut there.
        Dim stream As New ivaudMulti(Multi(1, 1, 2, 2, 100, 22050))
        Assert.True(stream.Replace(0, Wav(Sine(9000, 64), 22050)))
        Assert.Equal(8192, stream.GetInfo(0).Samples16Bit)
        Assert.Equal(8192 * 2, stream.PCM(0).Data.Length)
    End Sub

    <Fact>
    Public Sub DecoderStepsAndClampsAsDviAdpcm()
        Dim dec As New DviAdpcmDecoder
        Dim state As New DviAdpcmDecoder.adpcmState
        ' From index 0 the step is 7, and code 7 gives 0 + 7 + 3 + 1 = 11. indexTable(7) = 8 moves
        ' the index to 8.
        Assert.Equal(11S, dec.DecodeAdpcm(7, state))
        Assert.Equal(8, CInt(state.index))
        ' At index 8 the step is 16, and code 15 gives 2 + 16 + 8 + 4 = 30, subtracted: 11 - 30 =
        ' -19. The index becomes 8 + 8 = 16.
        Assert.Equal(-19S, dec.DecodeAdpcm(15, state))
        Assert.Equal(16, CInt(state.index))
        state.valprev = 32760 : state.index = 88
        ' At index 88 the step is 32767, and code 7 adds 61436, so 32760 + 61436 clamps to 32767.
        ' The index 96 clamps to 88.
        Assert.Equal(32767S, dec.DecodeAdpcm(7, state))
        Assert.Equal(88, CInt(state.index))
        state.valprev = -32760
        Assert.Equal(Short.MinValue, dec.DecodeAdpcm(15, state))
        state.index = 0
        dec.DecodeAdpcm(3, state)
        ' Code 3 maps to -1 in indexTable. The sum is computed as an Integer, so index 0 clamps to
        ' 0 instead of wrapping the Byte.
        Assert.Equal(0, CInt(state.index))
    End Sub

    <Fact>
    Public Sub NamesComeFromTheFileAfterTheLastSlashOrBackslash()
        Dim path As String = MonoBank()
        Assert.Equal(IO.Path.GetFileName(path), New ivaudMono(path).Filename)
        ' A backslash path must give its last part too, whatever separator the platform uses.
        Assert.Equal("bank.ivaud", New ivaudMono("c:\sounds\bank.ivaud").Filename)
        Assert.Equal("stream.ivaud", New ivaudMulti(Multi(1, 1, 1, 1, 10, 8000)).Filename)
    End Sub

End Class
