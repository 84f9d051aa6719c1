<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenIvaudToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveIvaudToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FileInformationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.CloseIvaudToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportWAVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportWAVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.ExtractAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LoopPlaybackToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.PlayOnSelectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.VisitWebsiteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CheckForUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator
        Me.VisitHomepageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tStrip = New System.Windows.Forms.ToolStrip
        Me.tsbOpen = New System.Windows.Forms.ToolStripButton
        Me.tsbSave = New System.Windows.Forms.ToolStripButton
        Me.tsbSaveAs = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbExport = New System.Windows.Forms.ToolStripButton
        Me.tsbImport = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbLPlay = New System.Windows.Forms.ToolStripButton
        Me.tsbPlay = New System.Windows.Forms.ToolStripButton
        Me.tsbStop = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbUpdate = New System.Windows.Forms.ToolStripButton
        Me.tsbAbout = New System.Windows.Forms.ToolStripButton
        Me.tsbDev = New System.Windows.Forms.ToolStripButton
        Me.sStrip = New System.Windows.Forms.StatusStrip
        Me.tsslSelected = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsslSize = New System.Windows.Forms.ToolStripStatusLabel
        Me.lv = New System.Windows.Forms.ListView
        Me.colEntry = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.colFilename = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.colSize = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.colLength = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.colSamplerate = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.cmStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ExtractSelectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReplaceSelectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.InformationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ofd = New System.Windows.Forms.OpenFileDialog
        Me.sfd = New System.Windows.Forms.SaveFileDialog
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog
        Me.tsbInfo = New System.Windows.Forms.ToolStripButton
        Me.MenuStrip1.SuspendLayout()
        Me.tStrip.SuspendLayout()
        Me.sStrip.SuspendLayout()
        Me.cmStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(540, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenIvaudToolStripMenuItem, Me.SaveIvaudToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.FileInformationToolStripMenuItem, Me.ToolStripMenuItem2, Me.CloseIvaudToolStripMenuItem, Me.ToolStripMenuItem3, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "文件"
        '
        'OpenIvaudToolStripMenuItem
        '
        Me.OpenIvaudToolStripMenuItem.Name = "OpenIvaudToolStripMenuItem"
        Me.OpenIvaudToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenIvaudToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.OpenIvaudToolStripMenuItem.Text = "打开 ivaud"
        '
        'SaveIvaudToolStripMenuItem
        '
        Me.SaveIvaudToolStripMenuItem.Enabled = False
        Me.SaveIvaudToolStripMenuItem.Name = "SaveIvaudToolStripMenuItem"
        Me.SaveIvaudToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveIvaudToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.SaveIvaudToolStripMenuItem.Text = "保存 ivaud"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Enabled = False
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                        Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.SaveAsToolStripMenuItem.Text = "另存到"
        '
        'FileInformationToolStripMenuItem
        '
        Me.FileInformationToolStripMenuItem.Enabled = False
        Me.FileInformationToolStripMenuItem.Name = "FileInformationToolStripMenuItem"
        Me.FileInformationToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.FileInformationToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.FileInformationToolStripMenuItem.Text = "文件信息"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(206, 6)
        '
        'CloseIvaudToolStripMenuItem
        '
        Me.CloseIvaudToolStripMenuItem.Enabled = False
        Me.CloseIvaudToolStripMenuItem.Name = "CloseIvaudToolStripMenuItem"
        Me.CloseIvaudToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                        Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CloseIvaudToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.CloseIvaudToolStripMenuItem.Text = "关闭 ivaud"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(206, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.ExitToolStripMenuItem.Text = "退出"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportWAVToolStripMenuItem, Me.ExportWAVToolStripMenuItem, Me.ToolStripMenuItem4, Me.ExtractAllToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.EditToolStripMenuItem.Text = "编辑"
        '
        'ImportWAVToolStripMenuItem
        '
        Me.ImportWAVToolStripMenuItem.Enabled = False
        Me.ImportWAVToolStripMenuItem.Name = "ImportWAVToolStripMenuItem"
        Me.ImportWAVToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.ImportWAVToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.ImportWAVToolStripMenuItem.Text = "导入 WAV"
        '
        'ExportWAVToolStripMenuItem
        '
        Me.ExportWAVToolStripMenuItem.Enabled = False
        Me.ExportWAVToolStripMenuItem.Name = "ExportWAVToolStripMenuItem"
        Me.ExportWAVToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.ExportWAVToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.ExportWAVToolStripMenuItem.Text = "导出 WAV"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(159, 6)
        '
        'ExtractAllToolStripMenuItem
        '
        Me.ExtractAllToolStripMenuItem.Enabled = False
        Me.ExtractAllToolStripMenuItem.Name = "ExtractAllToolStripMenuItem"
        Me.ExtractAllToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.ExtractAllToolStripMenuItem.Text = "提取全部"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoopPlaybackToolStripMenuItem, Me.ToolStripMenuItem6, Me.PlayOnSelectToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(56, 20)
        Me.OptionsToolStripMenuItem.Text = "选项"
        '
        'LoopPlaybackToolStripMenuItem
        '
        Me.LoopPlaybackToolStripMenuItem.Enabled = False
        Me.LoopPlaybackToolStripMenuItem.Name = "LoopPlaybackToolStripMenuItem"
        Me.LoopPlaybackToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.LoopPlaybackToolStripMenuItem.Text = "循环播放"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(150, 6)
        '
        'PlayOnSelectToolStripMenuItem
        '
        Me.PlayOnSelectToolStripMenuItem.Checked = True
        Me.PlayOnSelectToolStripMenuItem.CheckOnClick = True
        Me.PlayOnSelectToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PlayOnSelectToolStripMenuItem.Enabled = False
        Me.PlayOnSelectToolStripMenuItem.Name = "PlayOnSelectToolStripMenuItem"
        Me.PlayOnSelectToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.PlayOnSelectToolStripMenuItem.Text = "播放选项"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem, Me.ToolStripMenuItem1, Me.VisitWebsiteToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "帮助"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.AboutToolStripMenuItem.Text = "关于"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(130, 6)
        '
        'VisitWebsiteToolStripMenuItem
        '
        Me.VisitWebsiteToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckForUpdateToolStripMenuItem, Me.ToolStripMenuItem7, Me.VisitHomepageToolStripMenuItem})
        Me.VisitWebsiteToolStripMenuItem.Name = "VisitWebsiteToolStripMenuItem"
        Me.VisitWebsiteToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.VisitWebsiteToolStripMenuItem.Text = "在线"
        '
        'CheckForUpdateToolStripMenuItem
        '
        Me.CheckForUpdateToolStripMenuItem.Name = "CheckForUpdateToolStripMenuItem"
        Me.CheckForUpdateToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.CheckForUpdateToolStripMenuItem.Text = "检查更新"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(166, 6)
        '
        'VisitHomepageToolStripMenuItem
        '
        Me.VisitHomepageToolStripMenuItem.Name = "VisitHomepageToolStripMenuItem"
        Me.VisitHomepageToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.VisitHomepageToolStripMenuItem.Text = "访问主页"
        '
        'tStrip
        '
        Me.tStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbOpen, Me.tsbSave, Me.tsbSaveAs, Me.ToolStripSeparator1, Me.tsbExport, Me.tsbImport, Me.ToolStripSeparator2, Me.tsbLPlay, Me.tsbPlay, Me.tsbStop, Me.ToolStripSeparator3, Me.tsbInfo, Me.tsbUpdate, Me.tsbAbout, Me.tsbDev})
        Me.tStrip.Location = New System.Drawing.Point(0, 24)
        Me.tStrip.Name = "tStrip"
        Me.tStrip.Size = New System.Drawing.Size(540, 25)
        Me.tStrip.TabIndex = 1
        Me.tStrip.Text = "ToolStrip1"
        '
        'tsbOpen
        '
        Me.tsbOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOpen.Image = CType(resources.GetObject("tsbOpen.Image"), System.Drawing.Image)
        Me.tsbOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOpen.Name = "tsbOpen"
        Me.tsbOpen.Size = New System.Drawing.Size(23, 22)
        Me.tsbOpen.Text = "打开"
        '
        'tsbSave
        '
        Me.tsbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSave.Enabled = False
        Me.tsbSave.Image = CType(resources.GetObject("tsbSave.Image"), System.Drawing.Image)
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(23, 22)
        Me.tsbSave.Text = "保存"
        '
        'tsbSaveAs
        '
        Me.tsbSaveAs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSaveAs.Enabled = False
        Me.tsbSaveAs.Image = CType(resources.GetObject("tsbSaveAs.Image"), System.Drawing.Image)
        Me.tsbSaveAs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveAs.Name = "tsbSaveAs"
        Me.tsbSaveAs.Size = New System.Drawing.Size(23, 22)
        Me.tsbSaveAs.Text = "另存到"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbExport
        '
        Me.tsbExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbExport.Enabled = False
        Me.tsbExport.Image = CType(resources.GetObject("tsbExport.Image"), System.Drawing.Image)
        Me.tsbExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbExport.Name = "tsbExport"
        Me.tsbExport.Size = New System.Drawing.Size(23, 22)
        Me.tsbExport.Text = "导出"
        '
        'tsbImport
        '
        Me.tsbImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbImport.Enabled = False
        Me.tsbImport.Image = CType(resources.GetObject("tsbImport.Image"), System.Drawing.Image)
        Me.tsbImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbImport.Name = "tsbImport"
        Me.tsbImport.Size = New System.Drawing.Size(23, 22)
        Me.tsbImport.Text = "导入"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsbLPlay
        '
        Me.tsbLPlay.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLPlay.Enabled = False
        Me.tsbLPlay.Image = CType(resources.GetObject("tsbLPlay.Image"), System.Drawing.Image)
        Me.tsbLPlay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLPlay.Name = "tsbLPlay"
        Me.tsbLPlay.Size = New System.Drawing.Size(23, 22)
        Me.tsbLPlay.Text = "循环播放"
        '
        'tsbPlay
        '
        Me.tsbPlay.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPlay.Enabled = False
        Me.tsbPlay.Image = CType(resources.GetObject("tsbPlay.Image"), System.Drawing.Image)
        Me.tsbPlay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPlay.Name = "tsbPlay"
        Me.tsbPlay.Size = New System.Drawing.Size(23, 22)
        Me.tsbPlay.Text = "播放"
        '
        'tsbStop
        '
        Me.tsbStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbStop.Enabled = False
        Me.tsbStop.Image = CType(resources.GetObject("tsbStop.Image"), System.Drawing.Image)
        Me.tsbStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbStop.Name = "tsbStop"
        Me.tsbStop.Size = New System.Drawing.Size(23, 22)
        Me.tsbStop.Text = "停止"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tsbUpdate
        '
        Me.tsbUpdate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbUpdate.Image = CType(resources.GetObject("tsbUpdate.Image"), System.Drawing.Image)
        Me.tsbUpdate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbUpdate.Name = "tsbUpdate"
        Me.tsbUpdate.Size = New System.Drawing.Size(23, 22)
        Me.tsbUpdate.Text = "检查更新"
        '
        'tsbAbout
        '
        Me.tsbAbout.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAbout.Image = CType(resources.GetObject("tsbAbout.Image"), System.Drawing.Image)
        Me.tsbAbout.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAbout.Name = "tsbAbout"
        Me.tsbAbout.Size = New System.Drawing.Size(23, 22)
        Me.tsbAbout.Text = "关于"
        '
        'tsbDev
        '
        Me.tsbDev.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDev.Image = CType(resources.GetObject("tsbDev.Image"), System.Drawing.Image)
        Me.tsbDev.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDev.Name = "tsbDev"
        Me.tsbDev.Size = New System.Drawing.Size(23, 22)
        Me.tsbDev.Text = "DEV"
        Me.tsbDev.Visible = False
        '
        'sStrip
        '
        Me.sStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslSelected, Me.tsslSize})
        Me.sStrip.Location = New System.Drawing.Point(0, 333)
        Me.sStrip.Name = "sStrip"
        Me.sStrip.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.sStrip.Size = New System.Drawing.Size(540, 22)
        Me.sStrip.TabIndex = 2
        Me.sStrip.Text = "StatusStrip1"
        '
        'tsslSelected
        '
        Me.tsslSelected.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tsslSelected.Name = "tsslSelected"
        Me.tsslSelected.Size = New System.Drawing.Size(523, 17)
        Me.tsslSelected.Spring = True
        Me.tsslSelected.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsslSize
        '
        Me.tsslSize.Name = "tsslSize"
        Me.tsslSize.Size = New System.Drawing.Size(0, 17)
        '
        'lv
        '
        Me.lv.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colEntry, Me.colFilename, Me.colSize, Me.colLength, Me.colSamplerate})
        Me.lv.ContextMenuStrip = Me.cmStrip
        Me.lv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lv.Enabled = False
        Me.lv.Font = New System.Drawing.Font("Lucida Console", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lv.FullRowSelect = True
        Me.lv.GridLines = True
        Me.lv.HideSelection = False
        Me.lv.LabelWrap = False
        Me.lv.Location = New System.Drawing.Point(0, 49)
        Me.lv.Name = "lv"
        Me.lv.ShowGroups = False
        Me.lv.Size = New System.Drawing.Size(540, 284)
        Me.lv.TabIndex = 3
        Me.lv.UseCompatibleStateImageBehavior = False
        Me.lv.View = System.Windows.Forms.View.Details
        '
        'colEntry
        '
        Me.colEntry.Text = "#"
        Me.colEntry.Width = 32
        '
        'colFilename
        '
        Me.colFilename.Text = "文件名"
        Me.colFilename.Width = 224
        '
        'colSize
        '
        Me.colSize.Text = "大小"
        Me.colSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colSize.Width = 72
        '
        'colLength
        '
        Me.colLength.Text = "长度"
        Me.colLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colLength.Width = 84
        '
        'colSamplerate
        '
        Me.colSamplerate.Text = "采样率"
        Me.colSamplerate.Width = 112
        '
        'cmStrip
        '
        Me.cmStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExtractSelectedToolStripMenuItem, Me.ReplaceSelectedToolStripMenuItem, Me.ToolStripMenuItem5, Me.InformationToolStripMenuItem})
        Me.cmStrip.Name = "cmStrip"
        Me.cmStrip.Size = New System.Drawing.Size(168, 76)
        '
        'ExtractSelectedToolStripMenuItem
        '
        Me.ExtractSelectedToolStripMenuItem.Name = "ExtractSelectedToolStripMenuItem"
        Me.ExtractSelectedToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.ExtractSelectedToolStripMenuItem.Text = "提取此文件"
        '
        'ReplaceSelectedToolStripMenuItem
        '
        Me.ReplaceSelectedToolStripMenuItem.Name = "ReplaceSelectedToolStripMenuItem"
        Me.ReplaceSelectedToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.ReplaceSelectedToolStripMenuItem.Text = "替换此文件"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(164, 6)
        '
        'InformationToolStripMenuItem
        '
        Me.InformationToolStripMenuItem.Name = "InformationToolStripMenuItem"
        Me.InformationToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.InformationToolStripMenuItem.Text = "信息"
        '
        'ofd
        '
        Me.ofd.Filter = "*.ivaud (GTA 4 ivaud archive)|*.ivaud"
        Me.ofd.Title = "打开 .ivaud 文件"
        '
        'fbd
        '
        Me.fbd.Description = "Select a directory"
        '
        'tsbInfo
        '
        Me.tsbInfo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbInfo.Enabled = False
        Me.tsbInfo.Image = CType(resources.GetObject("tsbInfo.Image"), System.Drawing.Image)
        Me.tsbInfo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInfo.Name = "tsbInfo"
        Me.tsbInfo.Size = New System.Drawing.Size(23, 22)
        Me.tsbInfo.Text = "File Information"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(540, 355)
        Me.Controls.Add(Me.lv)
        Me.Controls.Add(Me.tStrip)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.sStrip)
        Me.Font = New System.Drawing.Font("Lucida Console", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(480, 240)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GTA-IVaud Editor"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.tStrip.ResumeLayout(False)
        Me.tStrip.PerformLayout()
        Me.sStrip.ResumeLayout(False)
        Me.sStrip.PerformLayout()
        Me.cmStrip.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents VisitWebsiteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbImport As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbExport As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbLPlay As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPlay As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents sStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbAbout As System.Windows.Forms.ToolStripButton
    Friend WithEvents lv As System.Windows.Forms.ListView
    Friend WithEvents colFilename As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSamplerate As System.Windows.Forms.ColumnHeader
    Friend WithEvents tsbDev As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenIvaudToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveIvaudToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseIvaudToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportWAVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportWAVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExtractAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents sfd As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cmStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ExtractSelectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ReplaceSelectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VisitHomepageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CheckForUpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbUpdate As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsslSelected As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslSize As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents fbd As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents tsbSaveAs As System.Windows.Forms.ToolStripButton
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoopPlaybackToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PlayOnSelectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colLength As System.Windows.Forms.ColumnHeader
    Friend WithEvents colEntry As System.Windows.Forms.ColumnHeader
    Friend WithEvents FileInformationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InformationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbInfo As System.Windows.Forms.ToolStripButton

End Class
