''' <summary>
''' Builds the small containers and WAVs the tests open, byte by byte as shared/ivaud-layouts.md
''' lays them out, and drives the windows as a user would where a dialog would wait for one.
''' </summary>
Friend Module Containers

    Function TempFile(ByVal name As String) As String
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "gtaivaud-tests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Return IO.Path.Combine(dir, name)
    End Function

    Function Sine(ByVal count As Integer, ByVal period As Integer) As Short()
        Return Enumerable.Range(0, count).Select(Function(n) CShort(8000 * Math.Sin(2 * Math.PI * n / period))).ToArray()
    End Function

    Function Bytes(ByVal samples() As Short) As Byte()
        Return samples.SelectMany(Function(s) BitConverter.GetBytes(s)).ToArray()
    End Function

    Function Wav(ByVal samples() As Short, ByVal rate As Integer, Optional ByVal channels As Short = 1, Optional ByVal bits As Short = 16) As String
        Dim path As String = TempFile("import.wav")
        Dim data() As Byte = Bytes(samples)
        Using w As New IO.BinaryWriter(IO.File.Create(path))
            w.Write(Text.Encoding.ASCII.GetBytes("RIFF")) : w.Write(36 + data.Length) : w.Write(Text.Encoding.ASCII.GetBytes("WAVEfmt "))
            w.Write(16) : w.Write(CShort(1)) : w.Write(channels) : w.Write(rate)
            w.Write(rate * channels * bits \ 8) : w.Write(CShort(channels * bits \ 8)) : w.Write(bits)
            w.Write(Text.Encoding.ASCII.GetBytes("data")) : w.Write(data.Length) : w.Write(data)
        End Using
        Return path
    End Function

    ''' <summary>
    ''' A mono bank (unk6 16) or a Mono2 bank (unk6 64, two states a block) of the given clips, with
    ''' 4 zero pad bytes before the clips and an 8-byte zero gap after each clip but the last.
    ''' </summary>
    Function Bank(ByVal mono2 As Boolean, ByVal hashes() As UInteger, ByVal rates() As Integer, ByVal clips()() As Short) As String
        Dim path As String = TempFile("bank.ivaud")
        Dim n As Integer = clips.Length
        Dim tables As Integer = 28 + 16 * n + n * If(mono2, 56 + 3 * 2, 32)
        Dim offsets(n - 1) As Integer
        For i = 1 To n - 1
            offsets(i) = offsets(i - 1) + 2 * clips(i - 1).Length + 8
        Next
        Using w As New IO.BinaryWriter(IO.File.Create(path))
            For Each v In {28, 0, 28 + 16 * n, 0, n, 0, tables + 4}
                w.Write(v)
            Next
            For i = 0 To n - 1
                w.Write(offsets(i)) : w.Write(0) : w.Write(hashes(i)) : w.Write(2 * clips(i).Length)
            Next
            For i = 0 To n - 1
                w.Write(offsets(i)) : w.Write(0) : w.Write(hashes(i)) : w.Write(2 * clips(i).Length) : w.Write(clips(i).Length) : w.Write(0)
                w.Write(CUShort(rates(i))) : w.Write(CUShort(If(mono2, 64, 16))) : w.Write(rates(i))
                If mono2 Then
                    w.Write(0) : w.Write(0) : w.Write(7UI) : w.Write(9) : w.Write(CShort(2)) : w.Write(CShort(64)) : w.Write(2)
                    w.Write(CByte(3)) : w.Write(CShort(-5)) : w.Write(CByte(88)) : w.Write(CShort(1234))
                End If
            Next
            w.Write(New Byte(3) {})
            For i = 0 To n - 1
                w.Write(Bytes(clips(i)))
                If i < n - 1 Then w.Write(New Byte(7) {})
            Next
        End Using
        Return path
    End Function

    ''' <summary>
    ''' A multi-channel stream of numBlocks blocks, each holding subBlocks sub-blocks of every
    ''' channel, channel after channel. Every code is 0, which at step index 0 leaves valprev as it
    ''' is, so a sub-block decodes to the valprev it starts from: entry j of channel c's state table
    ''' holds 1000 * (c + 1) + j.
    ''' </summary>
    Function Multi(ByVal numChannels As Integer, ByVal numBlocks As Integer, ByVal subBlocks As Integer, ByVal numStates As Integer, ByVal numSamples As Integer, ByVal rate As Integer) As String
        Dim path As String = TempFile("stream.ivaud")
        Dim sizeBlock As Integer = 2048 * (1 + numChannels * subBlocks)
        Dim infoBase As Integer = 48 + 16 * numChannels
        Dim tableAt As Integer = 36 * numChannels
        Dim tableSize As Integer = 12 + 3 * numStates
        Dim sizeHeader As Integer = 2048 * ((infoBase + tableAt + numChannels * tableSize) \ 2048 + 1)
        Dim file(sizeHeader + numBlocks * sizeBlock - 1) As Byte
        Using w As New IO.BinaryWriter(New IO.MemoryStream(file))
            For Each v In {sizeHeader, 0, numBlocks, sizeBlock, 0, 48, 0, 0, 0, numChannels, 1, sizeHeader}
                w.Write(v)
            Next
            For c = 0 To numChannels - 1
                w.Write(36 * c) : w.Write(0) : w.Write(CUInt(&HC0DE0000UI + c)) : w.Write(36)
            Next
            For c = 0 To numChannels - 1
                w.Write(0) : w.Write(0) : w.Write(CUInt(&HC0DE0000UI + c)) : w.Write(2 * numSamples) : w.Write(numSamples) : w.Write(0)
                w.Write(CUShort(rate)) : w.Write(CShort(0)) : w.Write(CShort(0)) : w.Write(CShort(0)) : w.Write(tableAt + c * tableSize)
            Next
            For c = 0 To numChannels - 1
                w.Write(0) : w.Write(numSamples) : w.Write(numStates)
                For j = 0 To numStates - 1
                    w.Write(CShort(1000 * (c + 1) + j)) : w.Write(CByte(0))
                Next
            Next
            For b = 0 To numBlocks - 1
                w.Seek(sizeHeader + b * sizeBlock + 24, IO.SeekOrigin.Begin)
                For c = 0 To numChannels - 1
                    w.Write(c * subBlocks) : w.Write(subBlocks) : w.Write(0) : w.Write(subBlocks * 4096)
                Next
                For k = 0 To numChannels * subBlocks - 1
                    w.Write(4096 * k) : w.Write(4096 * k + 4095)
                Next
            Next
        End Using
        IO.File.WriteAllBytes(path, file)
        Return path
    End Function

    Function Samples(ByVal data() As Byte, ByVal offset As Integer, ByVal count As Integer) As Short()
        Return Enumerable.Range(0, count).Select(Function(i) BitConverter.ToInt16(data, offset + 2 * i)).ToArray()
    End Function

    ''' <summary>
    ''' Runs action and answers each modal window it shows, in turn, with the next of answers (the
    ''' last one for any more); returns the windows' titles.
    ''' </summary>
    Function Answering(ByVal action As Action, ParamArray answers() As DialogResult) As List(Of String)
        Dim titles As New List(Of String)
        Dim boxes As New List(Of Form)
        Dim timer As New Timer With {.Interval = 50}
        ' A box closes on its answer only once its modal loop runs, so it is answered at every tick.
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       If f.Modal Then
                                           If Not boxes.Contains(f) Then boxes.Add(f) : titles.Add(f.Text)
                                           f.DialogResult = answers(Math.Min(boxes.IndexOf(f), answers.Length - 1))
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return titles
    End Function

    Function CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, args)
    End Function

    ''' <summary>
    ''' What frmMain.OpenIV does once its dialog gives a file name, in a new window or in main.
    ''' </summary>
    Function Opened(ByVal path As String, Optional ByVal main As frmMain = Nothing) As frmMain
        If main Is Nothing Then main = New frmMain
        main.Show()
        Select Case main.ivaudType.Type(path)
            Case ivaud.ivaudType.Mono : main.ivaud = New ivaudMono(path)
            Case ivaud.ivaudType.Mono2 : main.ivaud = New ivaudMono2(path)
            Case ivaud.ivaudType.Multi : main.ivaud = New ivaudMulti(path)
        End Select
        ReDim main.ChangedItems(main.ivaud.FileCount - 1)
        CallPrivate(main, "SetControls", True)
        CallPrivate(main, "UpdateList")
        Return main
    End Function

End Module
