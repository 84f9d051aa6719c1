''' <summary>
''' Shows the fields GetInfo fills for one sound.
''' </summary>
Public Class frmInfo

    ''' <summary>
    ''' Clears the list on each call, so showing another sound replaces the earlier rows rather than
    ''' adding to them. The name falls back to "0x" and the hex hash when ivaudHash has no name for
    ''' it.
    ''' </summary>
    Public Sub ShowInfo(ByVal Info As ivaud.FileInfo)
        lvInfo.Items.Clear()
        AddField("Name", frmMain.ivaudHash.GetFilename(Info.Hash))
        AddField("Hash", "0x" & Info.Hash.ToString("X8"))
        AddField("Hash 2", "0x" & Info.Hash2.ToString("X8"))
        AddField("Sample rate", Info.SampleRate & "Hz")
        AddField("Size", Info.SamplesInBytes & " bytes")
        AddField("Samples", Info.Samples16Bit)
        AddField("Offset", Info.Offset)
        AddField("Channels", Info.numChannels)
        AddField("Length", Info.PlayTime)
        AddField("Compressed", IIf(Info.isCompressed, "Yes", "No"))
        Me.Show()
    End Sub

    ''' <summary>
    ''' Each row holds the field name in the first column and its value in the second.
    ''' </summary>
    Private Sub AddField(ByVal Field As String, ByVal Value As String)
        lvInfo.Items.Add(New ListViewItem(New String() {Field, Value}))
    End Sub
End Class
