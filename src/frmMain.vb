''' <summary>
''' Main window of an editor for ivaud audio archives: it opens a file, lists its entries, plays
''' them, exports them as WAV files, replaces one entry from a WAV file and saves the result. The
''' current archive lives in the ivaud field as one of three types picked from the file's detected
''' type. Every list row carries its entry index in Tag, so a selection maps straight back to
''' GetInfo, Extract, Replace and Play. Unsaved state is tracked in two places: ivaud.bNeedSave
''' drives the save prompts and the caption asterisk, while ChangedItems marks the rows that
''' UpdateList draws in bold blue. Open, close and exit each stop playback and run the same
''' prompt-then-save step, and closing the window always goes through ExitIV.
''' </summary>
Public Class frmMain

    '定义版本号和APP名字
    Public VERSION As String = "汉化:示例译者"
    Public Const APP_TEXT As String = "GTA-IVaud Editor - "

    ''' <summary>
    ''' Set by the -debug command-line switch in frmMain_Load, which then shows frmDebug.
    ''' </summary>
    Public bDebug As Boolean = False
    ''' <summary>
    ''' Two slots. Index 0 becomes "1" when the command line is -hash followed by an existing file,
    ''' or empty when that file is missing. Index 1 holds the path in lowercase.
    ''' </summary>
    Public bHash(1) As String
    ''' <summary>
    ''' Set only by the exact switches -extracthash and -hashall; nothing in this form reads either
    ''' flag.
    ''' </summary>
    Public bExtractHash As Boolean = False
    Public bAllHash As Boolean = False

    ''' <summary>
    ''' The open archive. Initialize and CloseIV put a new ivaudMono here, so the bNeedSave checks
    ''' have an object to read.
    ''' </summary>
    Public ivaud As ivaud
    ''' <summary>
    ''' Turns each entry's Hash into the name shown by UpdateList and used for exported files.
    ''' </summary>
    Public ivaudHash As ivaudFilename
    ''' <summary>
    ''' Instance whose Type method OpenIV calls to classify a file before it builds the archive
    ''' object.
    ''' </summary>
    Public ivaudType As ivaudType = New ivaudType
    ''' <summary>
    ''' One flag per entry, indexed by entry number, which is the same number stored in each row's
    ''' Tag. OpenIV sizes it, ImportPCM sets a flag, and SaveIV and SetControls clear them.
    ''' </summary>
    Public ChangedItems() As Boolean

    'Selected Item
    Public SelectedItem As Integer = -1

#Region "Initialize Procedures"
    ''' <summary>
    ''' Ends the whole process with End once any unsaved changes have been handled. Choosing Cancel
    ''' in the prompt, or a save that fails, returns and keeps the program running.
    ''' </summary>
    Private Sub ExitIV()
        StopPlayback()
        If ivaud.bNeedSave Then
            Dim result As MsgBoxResult = MsgBox("The audio in " & ivaud.Filename & " has changed." & vbCrLf & vbCrLf & "Do you want to save the changes?", MsgBoxStyle.YesNoCancel, "Save Changes?")
            If result = MsgBoxResult.Cancel Then
                Exit Sub
            ElseIf result = MsgBoxResult.Yes Then
                SaveIV()
                ' A failed save leaves bNeedSave set; the changes stay open.
                If ivaud.bNeedSave Then Exit Sub
            End If
        End If
        End
    End Sub

    ''' <summary>
    ''' Runs the same save prompt as ExitIV, then asks for a file, builds the archive object that
    ''' matches its detected type and rebuilds the list from scratch.
    ''' </summary>
    Private Sub OpenIV()
        StopPlayback()
        If ivaud.bNeedSave Then
            Dim result As MsgBoxResult = MsgBox("The audio in " & ivaud.Filename & " has changed." & vbCrLf & vbCrLf & "Do you want to save the changes?", MsgBoxStyle.YesNoCancel, "Save Changes?")
            If result = MsgBoxResult.Cancel Then
                Exit Sub
            ElseIf result = MsgBoxResult.Yes Then
                SaveIV()
                ' A failed save leaves bNeedSave set; the changes stay open.
                If ivaud.bNeedSave Then Exit Sub
            End If
        End If

        'Show Open Dialog
        With ofd
            ' Reset clears the previous FileName, so an empty FileName after ShowDialog means the
            ' dialog was cancelled.
            .Reset()
            .Title = "Open GTA4 ivaud"
            .Filter = "*.ivaud (GTA 4 ivaud archive)|*.ivaud"
        End With

        ofd.ShowDialog()
        If ofd.FileName = "" Then Exit Sub 'if cancel, then exit sub

        ' Only Mono, Mono2 and Multi lead to a new archive object below.
        Dim fileType As ivaud.ivaudType = ivaudType.Type(ofd.FileName)

        If fileType = ivaud.ivaudType.Mono Then ivaud = New ivaudMono(ofd.FileName)
        If fileType = ivaud.ivaudType.Mono2 Then ivaud = New ivaudMono2(ofd.FileName)
        If fileType = ivaud.ivaudType.Multi Then ivaud = New ivaudMulti(ofd.FileName)
        ' For a Null file the previous archive stays in ivaud and the list is left as it was, even
        ' though the save prompt above has already run.
        If fileType = ivaud.ivaudType.Null Then MsgBox("The selected file is not a valid ivaud file.", MsgBoxStyle.OkOnly, "Unable to open file") : Exit Sub

        ' Must come before SetControls, which clears every flag, and before UpdateList, which
        ' reads one flag per row. An archive with 3 entries gets indexes 0 to 2, and one with 0
        ' entries gets an empty array.
        ReDim ChangedItems(ivaud.FileCount - 1)
        SetControls(True)
        ' UpdateList replaces this with the index of the single row still selected in the old
        ' list, if there is one. An index beyond the new list is dropped by its Try block.
        SelectedItem = -1
        UpdateList()
        SetCaption(ivaud.Filename)
    End Sub

    ''' <summary>
    ''' Writes the archive through ivaud.Save. With SaveAs it first asks for a new path and points
    ''' the archive at it.
    ''' </summary>
    Private Sub SaveIV(Optional ByVal SaveAs As Boolean = False)
        StopPlayback()
        'Show Save Dialog
        If SaveAs Then
            With sfd
                ' As in OpenIV, Reset leaves FileName empty, so a cancelled dialog is caught
                ' below.
                .Reset()
                .Title = "Save Changes to ivaud archive"
                .Filter = "*.ivaud (GTA 4 ivaud archive)|*.ivaud"
            End With

            sfd.ShowDialog()
            If sfd.FileName = "" Then Exit Sub 'if cancel, then exit sub

            ' Both path fields change before the write, so a Save As that then fails leaves the
            ' archive pointing at the new path.
            ivaud.Filepath = sfd.FileName
            ' Filename keeps only the part after the last backslash or slash. Filepath keeps the full path.
            Dim sfile() As String = Split(sfd.FileName.Replace("/", "\"), "\")
            ivaud.Filename = sfile(UBound(sfile))
        End If

        ' On failure the method returns before clearing bNeedSave and the row marks. The caption
        ' keeps its asterisk and the callers' checks still see the changes as pending.
        If Not ivaud.Save Then
            MsgBox("Unable to save file at this time. Please make sure it isn't being used by an external program.", MsgBoxStyle.OkOnly, "Error saving ivaud")
            Exit Sub
        End If
        ' The flag is cleared before SetCaption so the asterisk disappears. The row flags are
        ' cleared before UpdateList so the rows lose their bold blue style.
        ivaud.bNeedSave = False
        ClearChangedItems()
        SetCaption(ivaud.Filename)
        UpdateList()
    End Sub

    Private Sub CloseIV()
        StopPlayback()
        If ivaud.bNeedSave Then
            Dim result As MsgBoxResult = MsgBox("The audio in " & ivaud.Filename & " has changed." & vbCrLf & vbCrLf & "Do you want to save the changes?", MsgBoxStyle.YesNoCancel, "Save Changes?")
            If result = MsgBoxResult.Cancel Then
                Exit Sub
            ElseIf result = MsgBoxResult.Yes Then
                SaveIV()
                ' A failed save leaves bNeedSave set; the changes stay open.
                If ivaud.bNeedSave Then Exit Sub
            End If
        End If
        lv.Items.Clear()
        SetCaption("")
        ' SetControls(False) also clears ChangedItems, which still has the closed archive's size.
        SetControls(False)
        ' Initialize does the same, so ivaud still holds an object for the next bNeedSave check in
        ' OpenIV or ExitIV.
        ivaud = New ivaudMono("")
    End Sub

    Private Sub CheckForUpdate()
        StopPlayback()
        frmUpdate.ShowDialog()
        Exit Sub
    End Sub
#End Region

#Region "Status Bar"

    ''' <summary>
    ''' Fills the two status labels. One shows the number of selected rows, or of all rows when none
    ''' is selected; the other shows their total size.
    ''' </summary>
    Private Sub UpdateStatusBar()
        If lv.SelectedItems.Count >= 1 Then
            If lv.SelectedItems.Count = 1 Then
                tsslSelected.Text = "1 object selected"
            Else
                tsslSelected.Text = lv.SelectedItems.Count & " objects selected"
            End If
        Else
            tsslSelected.Text = lv.Items.Count & " objects"
        End If
        If lv.SelectedItems.Count >= 1 Then
            If lv.SelectedItems.Count = 1 Then
                ' The size comes from GetInfo on the row's Tag. 3000 bytes gives 2.93, shown as 3
                ' KB, while 400 bytes rounds to 0 and is shown as 400 Bytes instead.
                tsslSize.Text = Math.Round(ivaud.GetInfo(lv.SelectedItems(0).Tag).SamplesInBytes / 1024, 0)
                If CDbl(tsslSize.Text) = 0 Then
                    tsslSize.Text = ivaud.GetInfo(lv.SelectedItems(0).Tag).SamplesInBytes & " Bytes"
                Else
                    tsslSize.Text = tsslSize.Text & " KB"
                End If
            Else
                ' x is an Integer, so each entry's KB value is rounded as it is added rather than
                ' once at the end. The loop index works as the entry index because UpdateList adds
                ' row i with Tag i.
                Dim x As Integer = 0
                For i = 0 To lv.Items.Count - 1
                    If lv.Items(i).Selected Then
                        x += ivaud.GetInfo(i).SamplesInBytes / 1024
                    End If
                Next
                tsslSize.Text = x & " KB"
            End If
        Else
            tsslSize.Text = "0 KB"
        End If
    End Sub

#End Region

#Region "List View Functions"

    ''' <summary>
    ''' Rebuilds every row from the archive and keeps a single selection across the rebuild by its
    ''' entry index.
    ''' </summary>
    Private Sub UpdateList()
        ' Only a single selection is remembered; when several rows are selected, all of them are
        ' lost after the rebuild.
        If lv.SelectedItems.Count = 1 Then
            SelectedItem = CInt(lv.SelectedItems(0).Tag)
        Else
            SelectedItem = -1
        End If

        With lv
            .Items.Clear()
            For i = 0 To ivaud.FileCount - 1
                Dim s(4) As String
                ' The columns are a 1-based number, the name, the size, the play time and the
                ' sample rate.
                s(0) = i + 1
                s(1) = ivaudHash.GetFilename(ivaud.GetInfo(i).Hash)
                ' A name starting with 0x is uppercased and then its x is put back in lowercase,
                ' so 0xab12 becomes 0xAB12.
                If Mid(s(1), 1, 2) = "0x" Then
                    s(1) = s(1).ToUpper
                    Mid(s(1), 2, 1) = "x"
                End If
                ' The rounded KB value is stored as text. 600 bytes rounds to 1 and shows as 1 Kb,
                ' while 400 bytes rounds to 0 and is shown as 400 b.
                s(2) = Math.Round(ivaud.GetInfo(i).SamplesInBytes / 1024, 0)
                s(3) = ivaud.GetInfo(i).PlayTime
                s(4) = ivaud.GetInfo(i).SampleRate & "Hz"
                If CInt(s(2)) < 1 Then
                    s(2) = ivaud.GetInfo(i).SamplesInBytes & " b"
                Else
                    ' A four-digit value gets a thousands comma, so 1234 becomes 1,234 Kb. Values
                    ' with five or more digits get no separator.
                    If Len(s(2)) = 4 Then
                        s(2) = Mid(s(2), 1, 1) & "," & Mid(s(2), 2, 3)
                    End If
                    s(2) = s(2) & " Kb"
                End If

                Dim LvI As ListViewItem = New ListViewItem(s)
                ' The Tag holds the entry index that every action maps back to, whatever the row
                ' displays.
                LvI.Tag = i
                ' Entries replaced since the last open or save are drawn bold in dark blue.
                If ChangedItems(i) Then
                    Dim ft As Font = New Font(.Font.FontFamily, .Font.Size, FontStyle.Bold, .Font.Unit)
                    LvI.Font = ft
                    LvI.ForeColor = Color.FromArgb(0, 0, 192)
                End If
                .Items.Add(LvI)
            Next

        End With

        ' Catches a remembered index that no longer exists in the new list, for example after
        ' opening an archive with fewer entries, and forgets the selection.
        Try
            If SelectedItem <> -1 Then
                lv.Items(SelectedItem).Selected = True
                lv.Items(SelectedItem).EnsureVisible()
            End If
        Catch
            SelectedItem = -1
        End Try
    End Sub

#End Region

#Region "Playback Functions"
    ''' <summary>
    ''' Passes the loop button's checked state to Play for the single selected entry. With no
    ''' selection or several, it only stops playback.
    ''' </summary>
    Private Sub PlaySelected()
        StopPlayback()
        If lv.SelectedItems.Count = 1 Then
            If tsbLPlay.Checked Then
                ivaud.Play(lv.SelectedItems(0).Tag, True)
            Else
                ivaud.Play(lv.SelectedItems(0).Tag, False)
            End If
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Every open, save, close, play, extract and import path calls this first. It stops sound
    ''' played through My.Computer.Audio.
    ''' </summary>
    Private Sub StopPlayback()
        My.Computer.Audio.Stop()
    End Sub
#End Region

#Region "Extraction & Replacement"
    ''' <summary>
    ''' Writes every entry as a WAV file into a folder named after the archive, inside the chosen
    ''' folder. Progress is reported in frmProgress while this form is disabled.
    ''' </summary>
    Private Sub ExtractAll()
        StopPlayback()
        With fbd
            .SelectedPath = ""
            .ShowDialog()
            ' SelectedPath was cleared just before the dialog, so an empty value here means the
            ' dialog was cancelled.
            If .SelectedPath = "" Then Exit Sub
            frmProgress.SetProgressEx("Extracting...", 0, ivaud.FileCount, 0)
            frmProgress.Show()
            Me.Enabled = False

            'Extract each PCM file!
            Dim ssp() As String
            Dim i As Integer

            ' The folder takes the archive name up to its first dot, so sfx.ivaud gives sfx and
            ' a.b.ivaud gives a.
            ssp = Split(ivaud.Filename, ".")
            If Not My.Computer.FileSystem.DirectoryExists(.SelectedPath & "\" & ssp(0)) Then _
                My.Computer.FileSystem.CreateDirectory(.SelectedPath & "\" & ssp(0))
            For i = 0 To ivaud.FileCount - 1
                ' Lets frmProgress handle its own clicks, such as cancelling, while this loop
                ' keeps the UI thread busy.
                Application.DoEvents()
                frmProgress.SetProgress("Extracting " & ivaudHash.GetFilename(ivaud.GetInfo(i).Hash) & ".WAV...", i + 1)
                ' Two entries that resolve to the same name write the same path, and the later one
                ' overwrites the earlier because append is False.
                My.Computer.FileSystem.WriteAllBytes(.SelectedPath & "\" & ssp(0) & "\" & ivaudHash.GetFilename(ivaud.GetInfo(i).Hash) & ".WAV", ivaud.Extract(i), False)
                ' Cancel is checked after each write, so the entry in progress is always finished
                ' first.
                If frmProgress.bCancel Then GoTo Cancel
            Next
            frmProgress.SetProgress("Extract all completed...", ivaud.FileCount)
            frmProgress.SetFinished()
            Exit Sub
' Only the cancel path re-enables this form within the method.
Cancel:
            frmProgress.SetProgress("Operation cancelled...", -1)
            Me.Enabled = True
        End With
    End Sub

    ''' <summary>
    ''' Works like ExtractAll but only for the selected rows. The progress count follows the
    ''' selected rows, while u maps each row to its entry index through Tag.
    ''' </summary>
    Private Sub ExtractSelected()
        ' With nothing selected it returns before stopping playback or asking for a folder.
        If lv.SelectedItems.Count = 0 Then Exit Sub
        StopPlayback()
        With fbd
            .SelectedPath = ""
            .ShowDialog()
            If .SelectedPath = "" Then Exit Sub
            frmProgress.SetProgressEx("Extracting...", 0, lv.SelectedItems.Count, 0)
            frmProgress.Show()
            Me.Enabled = False

            'Extract each PCM file!
            Dim ssp() As String
            Dim i As Integer
            Dim u As Integer

            ssp = Split(ivaud.Filename, ".")
            If Not My.Computer.FileSystem.DirectoryExists(.SelectedPath & "\" & ssp(0)) Then _
                My.Computer.FileSystem.CreateDirectory(.SelectedPath & "\" & ssp(0))

            For i = 0 To lv.SelectedItems.Count - 1
                Application.DoEvents()
                u = lv.SelectedItems(i).Tag
                frmProgress.SetProgress("Extracting " & ivaudHash.GetFilename(ivaud.GetInfo(u).Hash) & ".WAV...", i + 1)

                My.Computer.FileSystem.WriteAllBytes(.SelectedPath & "\" & ssp(0) & "\" & ivaudHash.GetFilename(ivaud.GetInfo(u).Hash) & ".WAV", ivaud.Extract(u), False)
                If frmProgress.bCancel Then GoTo Cancel
            Next
            frmProgress.SetProgress("Extract all completed...", lv.SelectedItems.Count)
            frmProgress.SetFinished()
            Exit Sub
Cancel:
            frmProgress.SetProgress("Operation cancelled...", -1)
            Me.Enabled = True
        End With
    End Sub


    ''' <summary>
    ''' Expects exactly one selected row, which every caller checks first, and replaces that entry
    ''' from a chosen WAV file.
    ''' </summary>
    Private Sub ImportPCM()
        StopPlayback()
        'Show Open Dialog
        With ofd
            .Reset()
            .Title = "Import WAV"
            .Filter = "*.wav (16-bit PCM Wave Files)|*.wav"
            .Multiselect = False
        End With

        ofd.ShowDialog()
        If ofd.FileName = "" Then Exit Sub

        ' Only a successful Replace marks the row as changed and refreshes the caption and list.
        ' SetCaption shows the asterisk only if bNeedSave is set by then.
        If ivaud.Replace(lv.SelectedItems(0).Tag, ofd.FileName) Then
            ChangedItems(lv.SelectedItems(0).Tag) = True
            SetCaption(ivaud.Filename)
            UpdateList()
        End If
    End Sub
#End Region

#Region "Unsorted Procedures"
    ''' <summary>
    ''' Sets the flag before refreshing the caption, so the asterisk appears.
    ''' </summary>
    Public Sub InvokeFileChange()
        ivaud.bNeedSave = True
        SetCaption(ivaud.Filename)
    End Sub

    ''' <summary>
    ''' With sfx.ivaud and unsaved changes the title ends in - [*sfx.ivaud]. An empty name gives
    ''' just APP_TEXT and VERSION.
    ''' </summary>
    Public Sub SetCaption(ByVal Filename As String)
        If Filename <> "" Then
            If ivaud.bNeedSave Then
                Me.Text = APP_TEXT & VERSION & " - [*" & Filename & "]"
            Else
                Me.Text = APP_TEXT & VERSION & " - [" & Filename & "]"
            End If
        Else
            Me.Text = APP_TEXT & VERSION
        End If
    End Sub

    ''' <summary>
    ''' Turns the file-dependent buttons, menu items and list on or off together. It also clears
    ''' ChangedItems, so that array must already be sized.
    ''' </summary>
    Private Sub SetControls(ByVal Enabled As Boolean)
        tsbSave.Enabled = Enabled
        tsbSaveAs.Enabled = Enabled
        tsbExport.Enabled = Enabled
        tsbImport.Enabled = Enabled
        tsbLPlay.Enabled = Enabled
        tsbPlay.Enabled = Enabled
        tsbStop.Enabled = Enabled
        tsbInfo.Enabled = Enabled

        SaveIvaudToolStripMenuItem.Enabled = Enabled
        SaveAsToolStripMenuItem.Enabled = Enabled
        CloseIvaudToolStripMenuItem.Enabled = Enabled
        ImportWAVToolStripMenuItem.Enabled = Enabled
        ExportWAVToolStripMenuItem.Enabled = Enabled
        ExtractAllToolStripMenuItem.Enabled = Enabled
        LoopPlaybackToolStripMenuItem.Enabled = Enabled
        PlayOnSelectToolStripMenuItem.Enabled = Enabled
        FileInformationToolStripMenuItem.Enabled = Enabled

        lv.Enabled = Enabled

        ClearChangedItems()
    End Sub

    ''' <summary>
    ''' Walks from 0 to UBound. The empty array of a zero-entry archive gives no passes.
    ''' </summary>
    Private Sub ClearChangedItems()
        Dim x As Integer

        For x = 0 To UBound(ChangedItems)
            ChangedItems(x) = False
        Next
    End Sub

    ''' <summary>
    ''' Needs exactly one selected row. Each call builds a new frmInfo and hands it that entry's
    ''' info.
    ''' </summary>
    Private Sub ShowInformation()
        If lv.SelectedItems.Count <> 1 Then Exit Sub
        Dim frmIV As New frmInfo
        frmIV.ShowInfo(ivaud.GetInfo(lv.SelectedItems(0).Tag))
    End Sub

#End Region


    ''' <summary>
    ''' Must run before anything reads ivaud or ivaudHash; frmMain_Load calls it after reading the
    ''' switches.
    ''' </summary>
    Private Sub Initialize()
        Me.Text = APP_TEXT & VERSION
        ivaud = New ivaudMono("")
        ivaudHash = New ivaudFilename
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Every close request is cancelled here, and the program ends only through the End in
        ' ExitIV. Choosing Cancel in its prompt, or a failed save, therefore keeps the window
        ' open.
        e.Cancel = True
        ExitIV()
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Command returns the whole argument string, so -debug, -hashall and -extracthash match
        ' only when given alone, in any letter case.
        If Command.ToLower = "-debug" Then bDebug = True
        ' The first five characters also match -hashall, but that splits into one token and so
        ' sets no bHash slot.
        If Mid(Command, 1, 5).ToLower = "-hash" Then
            Dim st() As String = Split(Command.ToLower)
            ' Exactly two space-separated tokens are needed, so a path that contains spaces sets
            ' nothing. The path is checked and stored in lowercase.
            If UBound(st) = 1 Then
                If My.Computer.FileSystem.FileExists(st(1)) Then
                    bHash(0) = "1"
                    bHash(1) = st(1)
                Else
                    bHash(0) = ""
                End If
            End If
        End If
        If Command.ToLower = "-hashall" Then bAllHash = True
        If Command.ToLower = "-extracthash" Then bExtractHash = True

        Initialize()
        If bDebug Then frmDebug.Show()
    End Sub

    Private Sub tsbDev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDev.Click
        frmDebug.Show()
    End Sub

    Private Sub tsbAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAbout.Click
        frmAbout.ShowDialog()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        frmAbout.ShowDialog()
        Exit Sub
    End Sub

    Private Sub OpenIvaudToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenIvaudToolStripMenuItem.Click
        OpenIV()
    End Sub

    Private Sub tsbOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbOpen.Click
        OpenIV()
    End Sub

    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click
        SaveIV()
    End Sub

    Private Sub SaveIvaudToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveIvaudToolStripMenuItem.Click
        SaveIV()
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        SaveIV(True)
    End Sub

    Private Sub CloseIvaudToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseIvaudToolStripMenuItem.Click
        CloseIV()
    End Sub

    Private Sub CheckForUpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdateToolStripMenuItem.Click
        CheckForUpdate()
    End Sub

    Private Sub VisitHomepageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VisitHomepageToolStripMenuItem.Click
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            'Mono's shell execute finds xdg-open for an address but never starts it
            System.Diagnostics.Process.Start("xdg-open", "http://ivaud-tool.example/gtaivaud/")
        Else
            System.Diagnostics.Process.Start("http://ivaud-tool.example/gtaivaud/")
        End If
    End Sub

    Private Sub tsbUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbUpdate.Click
        CheckForUpdate()
        Exit Sub
    End Sub

    Private Sub lv_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lv.MouseDoubleClick
        PlaySelected()
    End Sub

    Private Sub lv_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lv.SelectedIndexChanged
        UpdateStatusBar()

        ' Selecting one entry plays it while the option is checked.
        If PlayOnSelectToolStripMenuItem.Checked Then
            If lv.SelectedItems.Count = 1 Then
                ' Goes through the play button's handler, which stops the current sound and plays
                ' the new selection.
                tsbPlay_Click(sender, e)
            End If
        End If
    End Sub

    Private Sub tsbLPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLPlay.Click
        ' Keeps the toolbar button and the menu item in the same checked state; the menu handler
        ' calls this too. The new state is read at the next PlaySelected, and sound already
        ' playing is not restarted.
        With tsbLPlay
            If Not .Checked Then
                .Checked = True
                LoopPlaybackToolStripMenuItem.Checked = True
            Else
                LoopPlaybackToolStripMenuItem.Checked = False
                .Checked = False
            End If
        End With
    End Sub

    Private Sub tsbPlay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbPlay.Click
        PlaySelected()
    End Sub

    Private Sub tsbStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbStop.Click
        StopPlayback()
    End Sub

    Private Sub ExtractAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExtractAllToolStripMenuItem.Click
        ExtractAll()
    End Sub

    Private Sub ExportWAVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportWAVToolStripMenuItem.Click
        ExtractSelected()
    End Sub

    Private Sub tsbExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbExport.Click
        ExtractSelected()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ExitIV()
    End Sub

    Private Sub ImportWAVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportWAVToolStripMenuItem.Click
        ' Import needs exactly one row because ImportPCM replaces only the first selected entry.
        If lv.SelectedItems.Count <> 1 Then MsgBox("The Import WAV Function allows you to replace a single audio file at a time." & vbCrLf & "Please select only one audio file on the list before using the Import WAV option!", MsgBoxStyle.OkOnly, "Import WAV") : Exit Sub
        ImportPCM()
        Exit Sub
    End Sub

    Private Sub tsbImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbImport.Click
        If lv.SelectedItems.Count <> 1 Then MsgBox("The Import WAV Function allows you to replace a single audio file at a time." & vbCrLf & "Please select only one audio file on the list before using the Import WAV option!", MsgBoxStyle.OkOnly, "Import WAV") : Exit Sub
        ImportPCM()
        Exit Sub
    End Sub

    Private Sub tsbSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSaveAs.Click
        SaveIV(True)
    End Sub

    Private Sub ExtractSelectedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExtractSelectedToolStripMenuItem.Click
        ExtractSelected()
    End Sub

    Private Sub ReplaceSelectedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplaceSelectedToolStripMenuItem.Click
        If lv.SelectedItems.Count <> 1 Then MsgBox("The Import WAV Function allows you to replace a single audio file at a time." & vbCrLf & "Please select only one audio file on the list before using the Import WAV option!", MsgBoxStyle.OkOnly, "Import WAV") : Exit Sub
        ImportPCM()
        Exit Sub
    End Sub

    Private Sub LoopPlaybackToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoopPlaybackToolStripMenuItem.Click
        tsbLPlay_Click(sender, e)
    End Sub

    Private Sub FileInformationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileInformationToolStripMenuItem.Click
        ShowInformation()
    End Sub

    Private Sub InformationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InformationToolStripMenuItem.Click
        ShowInformation()
    End Sub

    Private Sub tsbInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbInfo.Click
        ShowInformation()
    End Sub
End Class
