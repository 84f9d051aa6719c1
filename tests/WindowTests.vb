Imports GTA_IVaud

Public Class WindowTests

    ''' <summary>
    ''' Shared by several tests: the editor's first sound, and the source of the first 100 samples
    ''' expected in the played WAV.
    ''' </summary>
    Private ReadOnly Clip0 As Short() = Sine(22050, 50)

    Private Function Editor() As frmMain
        ' Opens a bank with two sounds. The first is Clip0 at 22050Hz and the second is a shorter
        ' clip at 11025Hz; ListAndStatusBarShowTheOpenedSounds asserts their ids, sizes and rates.
        Return Opened(Bank(False, {&H1234ABCDUI, &HABCUI}, {22050, 11025}, {Clip0, Sine(100, 10)}))
    End Function

    Private Shared Function Row(ByVal item As ListViewItem) As String()
        ' SubItems(0) holds the item's own text, so the array starts with the first column and has
        ' one entry per column.
        Return item.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text).ToArray()
    End Function

    ''' <summary>
    ''' Polls up to 50 times, 100 ms apart, so the wait lasts about 5 s. It then checks one last
    ''' time so that a condition met during the final sleep still counts.
    ''' </summary>
    Private Shared Function WaitFor(ByVal done As Func(Of Boolean)) As Boolean
        For i = 1 To 50
            If done() Then Return True
            Threading.Thread.Sleep(100)
        Next
        Return done()
    End Function

    <Fact>
    Public Sub StartOpensTheEditorWindowAndKeepsRunning()
        ' The built program is started from the test's own output directory under mono. It must
        ' still be running after 4 s, which shows that startup did not exit or crash; then it is
        ' killed.
        Dim exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "GTAIVaud.exe")
        Using editor As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False})
            Threading.Thread.Sleep(4000)
            Assert.False(editor.HasExited)
            editor.Kill()
        End Using

        Dim main As New frmMain
        main.Show()
        ' With no file open, the title is only the name and version, nothing is loaded, and Save
        ' is off.
        Assert.Equal(frmMain.APP_TEXT & main.VERSION, main.Text)
        Assert.Equal(0, main.ivaud.FileCount)
        Assert.False(main.tsbSave.Enabled)
    End Sub

    <Fact>
    Public Sub ListAndStatusBarShowTheOpenedSounds()
        Dim main As frmMain = Editor()
        ' The size and time follow from the data length. 44100 bytes / 1024 ≈ 43 gives "43 Kb",
        ' and 44100 bytes at 22050Hz with 2 bytes per sample is 1 s, so "00:01". The second
        ' entry's 200 bytes is well under a second, so "00:00". Ids are padded to eight hex
        ' digits.
        Assert.Equal({"1", "0x1234ABCD", "43 Kb", "00:01", "22050Hz"}, Row(main.lv.Items(0)))
        Assert.Equal({"2", "0x00000ABC", "200 b", "00:00", "11025Hz"}, Row(main.lv.Items(1)))
        Assert.True(main.tsbSave.Enabled)
        main.lv.Items(0).Selected = True
        Assert.Equal("1 object selected", main.tsslSelected.Text)
        Assert.Equal("43 KB", main.tsslSize.Text)
        ' Selecting a second item adds to the selection, so the status bar counts two.
        main.lv.Items(1).Selected = True
        Assert.Equal("2 objects selected", main.tsslSelected.Text)
        ' An imported entry stands out: bold, in a colour that is drawn.
        main.ChangedItems(1) = True
        CallPrivate(main, "UpdateList")
        Assert.True(main.lv.Items(1).Font.Bold)
        ' Alpha 255 means the colour is fully opaque.
        Assert.Equal(255, CInt(main.lv.Items(1).ForeColor.A))
    End Sub

    <Fact>
    Public Sub PlayLoopAndStop()
        ' Playback is expected to write the WAV to this fixed path. It is deleted first so that a
        ' file left by an earlier run cannot pass the check.
        Dim played As String = "/tmp/gtaivaud-played.wav"
        IO.File.Delete(played)
        Dim main As frmMain = Editor()
        main.lv.Items(0).Selected = True
        main.tsbPlay.PerformClick()
        ' 244 bytes is the 44-byte WAV header plus 100 samples of 2 bytes each.
        Assert.True(WaitFor(Function() IO.File.Exists(played) AndAlso New IO.FileInfo(played).Length > 244), "played to " & played)
        ' ReadWrite sharing lets the file open even while another handle may still be writing it.
        Using f As New IO.FileStream(played, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
            Dim wav(243) As Byte
            f.Read(wav, 0, 244)
            ' Offset 24 of a canonical WAV header holds the sample rate, and the sample data
            ' starts at offset 44.
            Assert.Equal(22050, BitConverter.ToInt32(wav, 24))
            Assert.Equal(Clip0.Take(100), Samples(wav, 44, 100))
        End Using

        ' The loop toggle in the toolbar and the one in the menu must stay in step. Each click
        ' flips both, so after two clicks both are off again.
        main.tsbLPlay.PerformClick()
        Assert.True(main.tsbLPlay.Checked And main.LoopPlaybackToolStripMenuItem.Checked)
        main.tsbPlay.PerformClick()
        main.tsbStop.PerformClick()
        main.LoopPlaybackToolStripMenuItem.PerformClick()
        Assert.False(main.tsbLPlay.Checked Or main.LoopPlaybackToolStripMenuItem.Checked)
    End Sub

    <Fact>
    Public Sub InformationShowsEveryFieldOfTheSound()
        ' frmInfo names the sound through the program's main window, the default frmMain.
        Dim main As frmMain = Opened(Bank(False, {&H1234ABCDUI}, {22050}, {Clip0}), GTA_IVaud.My.MyProject.Forms.frmMain)
        main.lv.Items(0).Selected = True
        main.tsbInfo.PerformClick()
        ' Last() picks the newest frmInfo in case other tests left one open.
        Dim info As frmInfo = Application.OpenForms.OfType(Of frmInfo)().Last()
        ' The values include 44100 bytes at 22050Hz, which gives "00:01" as in the list.
        Assert.Equal({"0x1234abcd", "0x1234ABCD", "0x1234ABCD", "22050Hz", "44100 bytes", "22050", "0", "1", "00:01", "No"}, info.lvInfo.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text))
    End Sub

    <Fact>
    Public Sub ProgressWindowCancelsTheWorkAndClosesWhenFinished()
        ' The default frmMain instance is used, and disabling it stands in for the busy main
        ' window. Finishing and then pressing the button must dispose the progress window and
        ' re-enable that form.
        Dim main As frmMain = GTA_IVaud.My.MyProject.Forms.frmMain
        Dim progress As New frmProgress
        progress.SetProgressEx("Extracting...", 0, 2, 0)
        progress.Show()
        main.Enabled = False
        progress.btnCancel.PerformClick()
        ' The first Cancel only sets the flag and the window stays up. A new SetProgressEx clears
        ' the flag again.
        Assert.True(progress.bCancel)
        Assert.True(progress.Visible)
        progress.SetProgressEx("Extracting...", 0, 2, 0)
        Assert.False(progress.bCancel)
        progress.SetProgress("Extract all completed...", 2)
        progress.SetFinished()
        progress.btnCancel.PerformClick()
        Assert.False(progress.bCancel)
        Assert.True(progress.IsDisposed)
        Assert.True(main.Enabled)
    End Sub

    <Fact>
    Public Sub CloseAsksToSaveAChangedFile()
        Dim main As frmMain = Editor()
        Dim wav As String = Containers.Wav(Sine(300, 7), 22050)
        ' Replacing a sound marks the bank as changed, so closing or exiting prompts to save.
        ' Cancel leaves both items open.
        Assert.True(main.ivaud.Replace(0, wav))
        Assert.Equal({"Save Changes?"}, Answering(Sub() CallPrivate(main, "CloseIV"), DialogResult.Cancel))
        Assert.Equal(2, main.lv.Items.Count)
        Assert.Equal({"Save Changes?"}, Answering(Sub() CallPrivate(main, "ExitIV"), DialogResult.Cancel))
        ' A save that fails keeps the changes open: Close, Open and Exit stop after saying so.
        Dim path As String = main.ivaud.Filepath
        ' The path points into a directory the test never creates, so saving fails.
        main.ivaud.Filepath = IO.Path.Combine(path & ".gone", "x.ivaud")
        Dim failed() As String = {"Save Changes?", "Error saving ivaud"}
        ' Yes answers the save prompt and OK dismisses the error. The same two dialogs appear for
        ' Close, Open and Exit.
        Assert.Equal(failed, Answering(Sub() CallPrivate(main, "CloseIV"), DialogResult.Yes, DialogResult.OK))
        Assert.Equal(failed, Answering(Sub() CallPrivate(main, "OpenIV"), DialogResult.Yes, DialogResult.OK))
        Assert.Equal(failed, Answering(Sub() CallPrivate(main, "ExitIV"), DialogResult.Yes, DialogResult.OK))
        Assert.Equal(2, main.lv.Items.Count)
        Assert.True(main.ivaud.bNeedSave)
        main.ivaud.Filepath = path
        ' Once the path is restored, the save succeeds and closing clears the list, Save and the
        ' title.
        Assert.Equal({"Save Changes?"}, Answering(Sub() CallPrivate(main, "CloseIV"), DialogResult.Yes))
        Assert.Equal(0, main.lv.Items.Count)
        Assert.False(main.tsbSave.Enabled)
        Assert.Equal(frmMain.APP_TEXT & main.VERSION, main.Text)
    End Sub

    <Fact>
    Public Sub AboutShowsTheNameVersionAndHomepage()
        Dim about As New frmAbout
        about.Show()
        Assert.Equal(frmMain.APP_TEXT & GTA_IVaud.My.MyProject.Forms.frmMain.VERSION, about.lblTitle.Text)
        Assert.Equal("http://ivaud-tool.example/gtaivaud/", about.lblHomepage.Text)
        about.Close()
    End Sub

    <Fact>
    Public Sub VisitHomepageOpensTheAddress()
        Dim opened As String = "/tmp/gtaivaud-opened.txt"
        IO.File.Delete(opened)
        Dim main As New frmMain
        main.Show()
        main.VisitHomepageToolStripMenuItem.PerformClick()
        Assert.True(WaitFor(Function() IO.File.Exists(opened) AndAlso IO.File.ReadAllText(opened).EndsWith(vbLf)), "opened in " & opened)
        Assert.Equal("http://ivaud-tool.example/gtaivaud/" & vbLf, IO.File.ReadAllText(opened))
    End Sub

    <Fact>
    Public Sub CheckForUpdateComparesTheServersVersion()
        Dim version As String = TempFile("version.txt")
        Dim settings = GTA_IVaud.My.MySettings.Default
        Try
            ' The update check reads a local file through a file URI. Reload in Finally puts the
            ' stored settings back.
            settings("UpdateUrl") = New Uri(version).AbsoluteUri
            IO.File.WriteAllText(version, "99.0.0.0" & vbLf)
            Assert.Equal("Version 99.0.0.0 is available. You have version 1.0.0.0.", New frmUpdate().CheckVersion())
            IO.File.WriteAllText(version, "1.0.0.0")
            Assert.Equal("You have the newest version (1.0.0.0).", New frmUpdate().CheckVersion())
            IO.File.Delete(version)
            ' Deleting the file makes the version source unreachable.
            Assert.StartsWith("The update server can't be reached", New frmUpdate().CheckVersion())
        Finally
            settings.Reload()
        End Try
    End Sub

    <Fact>
    Public Sub DebugWindowHashesTheTypedName()
        Dim debug As New frmDebug
        debug.Show()
        debug.txtName.Text = "ABC"
        ' The hash is shown as upper-case hex with eight digits.
        Assert.Equal("0xED131F5B", debug.lblHash.Text)
        debug.txtName.Text = "sound" & vbTab & "sfx/door_open"
        Assert.Equal("0x3203FCA7", debug.lblHash.Text)
        debug.Close()
    End Sub

    <Fact>
    Public Sub HashFileNamesTheSounds()
        Dim names As String = TempFile("names.txt")
        ' A name line may carry a tab-separated prefix, as on the first line. The list shows "abc"
        ' for 0xED131F5B, the same hash the debug window gives for typed "ABC". The blank line
        ' yields no name.
        IO.File.WriteAllLines(names, {"sound" & vbTab & "sfx/door_open", "", "abc"})
        Dim defaultMain As frmMain = GTA_IVaud.My.MyProject.Forms.frmMain
        ' Index 0 turns on loading names and index 1 gives the file. Clearing index 0 in Finally
        ' keeps later uses of the default form free of these names.
        defaultMain.bHash(0) = "1"
        defaultMain.bHash(1) = names
        Try
            Dim main As frmMain = Opened(Bank(False, {&H3203FCA7UI, &HED131F5BUI, &HABCUI}, {8000, 8000, 8000}, {Clip0, Clip0, Clip0}))
            ' An id with no name falls back to upper-case hex in the list.
            Assert.Equal({"sfx/door_open", "abc", "0x00000ABC"}, main.lv.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text))
            Assert.Equal("0x00000abc", main.ivaudHash.GetFilename(&HABCUI))
        Finally
            defaultMain.bHash(0) = ""
        End Try
        ' A fresh ivaudFilename has no names loaded, so even a known hash comes back as lower-case
        ' hex.
        Assert.Equal("0x3203fca7", New ivaudFilename().GetFilename(&H3203FCA7UI))
    End Sub

End Class
