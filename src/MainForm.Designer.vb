<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.StatusBar = New System.Windows.Forms.StatusStrip()
        Me.SB_Select = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SB_Total = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TS = New System.Windows.Forms.ToolStrip()
        Me.tsbOPEN = New System.Windows.Forms.ToolStripButton()
        Me.tsbEXTRACT = New System.Windows.Forms.ToolStripButton()
        Me.tsbADD = New System.Windows.Forms.ToolStripButton()
        Me.tsbDELETE = New System.Windows.Forms.ToolStripButton()
        Me.tsbINFO = New System.Windows.Forms.ToolStripButton()
        Me.tsbDEFRAG = New System.Windows.Forms.ToolStripButton()
        Me.tsbEXIT = New System.Windows.Forms.ToolStripButton()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMRU_Start = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMRU_End = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFind = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNext = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrev = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUnselectGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInvertSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopySelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHome = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMail = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileListView = New System.Windows.Forms.ListView()
        Me.colFile = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colFileTime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colArchTime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.IL = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusBar.SuspendLayout()
        Me.TS.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusBar
        '
        Me.StatusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SB_Select, Me.SB_Total})
        Me.StatusBar.Location = New System.Drawing.Point(0, 307)
        Me.StatusBar.Name = "QŃ"
        Me.StatusBar.Size = New System.Drawing.Size(523, 24)
        Me.StatusBar.TabIndex = 0
        Me.StatusBar.Text = "QŃ"
        '
        'SB_Select
        '
        Me.SB_Select.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.SB_Select.Name = ""
        Me.SB_Select.Size = New System.Drawing.Size(254, 19)
        Me.SB_Select.Spring = True
        Me.SB_Select.Text = ""
        Me.SB_Select.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SB_Total
        '
        Me.SB_Total.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.SB_Total.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.SB_Total.Name = ""
        Me.SB_Total.Size = New System.Drawing.Size(254, 19)
        Me.SB_Total.Spring = True
        Me.SB_Total.Text = "Qūɷͣѭ"
        Me.SB_Total.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TS
        '
        Me.TS.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbOPEN, Me.tsbEXTRACT, Me.tsbADD, Me.tsbDELETE, Me.tsbINFO, Me.tsbDEFRAG, Me.tsbEXIT})
        Me.TS.Location = New System.Drawing.Point(0, 24)
        Me.TS.Name = "VŒ"
        Me.TS.Padding = New System.Windows.Forms.Padding(0)
        Me.TS.Size = New System.Drawing.Size(523, 70)
        Me.TS.TabIndex = 1
        Me.TS.Text = "VŒ"
        '
        'tsbOPEN
        '
        Me.tsbOPEN.Image = CType(resources.GetObject("tsbOPEN.Image"), System.Drawing.Image)
        Me.tsbOPEN.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbOPEN.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOPEN.Name = ""
        Me.tsbOPEN.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.tsbOPEN.Size = New System.Drawing.Size(72, 67)
        Me.tsbOPEN.Text = "Kųɧͯ"
        Me.tsbOPEN.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbOPEN.ToolTipText = ""
        '
        'tsbEXTRACT
        '
        Me.tsbEXTRACT.Image = CType(resources.GetObject("tsbEXTRACT.Image"), System.Drawing.Image)
        Me.tsbEXTRACT.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbEXTRACT.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEXTRACT.Name = ""
        Me.tsbEXTRACT.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.tsbEXTRACT.Size = New System.Drawing.Size(72, 67)
        Me.tsbEXTRACT.Text = "Extract"
        Me.tsbEXTRACT.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbEXTRACT.ToolTipText = ""
        '
        'tsbADD
        '
        Me.tsbADD.Image = CType(resources.GetObject("tsbADD.Image"), System.Drawing.Image)
        Me.tsbADD.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbADD.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbADD.Name = ""
        Me.tsbADD.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.tsbADD.Size = New System.Drawing.Size(72, 67)
        Me.tsbADD.Text = "BŦɥ"
        Me.tsbADD.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbADD.ToolTipText = ""
        '
        'tsbDELETE
        '
        Me.tsbDELETE.Image = CType(resources.GetObject("tsbDELETE.Image"), System.Drawing.Image)
        Me.tsbDELETE.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbDELETE.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDELETE.Name = ""
        Me.tsbDELETE.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.tsbDELETE.Size = New System.Drawing.Size(72, 67)
        Me.tsbDELETE.Text = "Delete"
        Me.tsbDELETE.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbDELETE.ToolTipText = ""
        '
        'tsbINFO
        '
        Me.tsbINFO.Image = CType(resources.GetObject("tsbINFO.Image"), System.Drawing.Image)
        Me.tsbINFO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbINFO.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbINFO.Name = ""
        Me.tsbINFO.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.tsbINFO.Size = New System.Drawing.Size(72, 67)
        Me.tsbINFO.Text = "Mŭɤͮ"
        Me.tsbINFO.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbINFO.ToolTipText = ""
        '
        'tsbDEFRAG
        '
        Me.tsbDEFRAG.Image = CType(resources.GetObject("tsbDEFRAG.Image"), System.Drawing.Image)
        Me.tsbDEFRAG.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbDEFRAG.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDEFRAG.Name = ""
        Me.tsbDEFRAG.Size = New System.Drawing.Size(74, 67)
        Me.tsbDEFRAG.Text = "Defrag"
        Me.tsbDEFRAG.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbDEFRAG.ToolTipText = ""
        '
        'tsbEXIT
        '
        Me.tsbEXIT.Image = CType(resources.GetObject("tsbEXIT.Image"), System.Drawing.Image)
        Me.tsbEXIT.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbEXIT.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEXIT.Name = ""
        Me.tsbEXIT.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.tsbEXIT.Size = New System.Drawing.Size(72, 67)
        Me.tsbEXIT.Text = "AŻɫ͵"
        Me.tsbEXIT.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbEXIT.ToolTipText = ""
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuSettings, Me.mnuHelp})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = ""
        Me.mnuMain.Size = New System.Drawing.Size(523, 24)
        Me.mnuMain.TabIndex = 2
        Me.mnuMain.Text = ""
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpen, Me.mnuSaveReport, Me.mnuMRU_Start, Me.mnuMRU_End, Me.mnuExit})
        Me.mnuFile.Name = ""
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "#łɪͮѤ"
        '
        'mnuOpen
        '
        Me.mnuOpen.Image = My.Resources.ImageResources.picOpen
        Me.mnuOpen.Name = ""
        Me.mnuOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuOpen.Size = New System.Drawing.Size(185, 22)
        Me.mnuOpen.Text = "Open..."
        '
        'mnuSaveReport
        '
        Me.mnuSaveReport.Image = My.Resources.ImageResources.picSave
        Me.mnuSaveReport.Name = ""
        Me.mnuSaveReport.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuSaveReport.Size = New System.Drawing.Size(185, 22)
        Me.mnuSaveReport.Text = "_ŪɼͬШԡٔݠࡴ६ੰ୵"
        '
        'mnuMRU_Start
        '
        Me.mnuMRU_Start.Name = ""
        Me.mnuMRU_Start.Size = New System.Drawing.Size(182, 6)
        Me.mnuMRU_Start.Tag = ""
        '
        'mnuMRU_End
        '
        Me.mnuMRU_End.Name = ""
        Me.mnuMRU_End.Size = New System.Drawing.Size(182, 6)
        Me.mnuMRU_End.Visible = False
        '
        'mnuExit
        '
        Me.mnuExit.Image = My.Resources.ImageResources.picExit
        Me.mnuExit.Name = ""
        Me.mnuExit.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.mnuExit.Size = New System.Drawing.Size(185, 22)
        Me.mnuExit.Text = "@Ģɻͫѵ"
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFind, Me.mnuNext, Me.mnuPrev, Me.EditSeparator, Me.mnuSelectAll, Me.mnuSelectGroup, Me.mnuUnselectGroup, Me.mnuInvertSelection, Me.mnuCopySelection, Me.mnuRefresh})
        Me.mnuEdit.Name = ""
        Me.mnuEdit.Size = New System.Drawing.Size(39, 20)
        Me.mnuEdit.Text = "#Łɧͫѵ"
        '
        'mnuFind
        '
        Me.mnuFind.Image = My.Resources.ImageResources.picFind
        Me.mnuFind.Name = ""
        Me.mnuFind.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuFind.Size = New System.Drawing.Size(195, 22)
        Me.mnuFind.Text = "#łɪͬѥ"
        '
        'mnuNext
        '
        Me.mnuNext.Image = My.Resources.ImageResources.picFindNext
        Me.mnuNext.Name = ""
        Me.mnuNext.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.mnuNext.Size = New System.Drawing.Size(195, 22)
        Me.mnuNext.Text = "LŠɦͣЦԣيݦࡺॵ"
        '
        'mnuPrev
        '
        Me.mnuPrev.Image = My.Resources.ImageResources.picFindPrev
        Me.mnuPrev.Name = ""
        Me.mnuPrev.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F3), System.Windows.Forms.Keys)
        Me.mnuPrev.Size = New System.Drawing.Size(195, 22)
        Me.mnuPrev.Text = "Find Previous"
        '
        'EditSeparator
        '
        Me.EditSeparator.Name = ""
        Me.EditSeparator.Size = New System.Drawing.Size(192, 6)
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Name = ""
        Me.mnuSelectAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuSelectAll.Size = New System.Drawing.Size(195, 22)
        Me.mnuSelectAll.Text = "Select All"
        '
        'mnuSelectGroup
        '
        Me.mnuSelectGroup.Name = ""
        Me.mnuSelectGroup.Size = New System.Drawing.Size(195, 22)
        Me.mnuSelectGroup.Text = "Select Group..."
        '
        'mnuUnselectGroup
        '
        Me.mnuUnselectGroup.Name = ""
        Me.mnuUnselectGroup.Size = New System.Drawing.Size(195, 22)
        Me.mnuUnselectGroup.Text = "Unselect Group..."
        '
        'mnuInvertSelection
        '
        Me.mnuInvertSelection.Name = ""
        Me.mnuInvertSelection.Size = New System.Drawing.Size(195, 22)
        Me.mnuInvertSelection.Text = "Invert Selection"
        '
        'mnuCopySelection
        '
        Me.mnuCopySelection.Image = My.Resources.ImageResources.picCopy
        Me.mnuCopySelection.Name = ""
        Me.mnuCopySelection.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuCopySelection.Size = New System.Drawing.Size(195, 22)
        Me.mnuCopySelection.Text = "Copy Selection"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Name = ""
        Me.mnuRefresh.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuRefresh.Size = New System.Drawing.Size(195, 22)
        Me.mnuRefresh.Text = "Refresh"
        '
        'mnuSettings
        '
        Me.mnuSettings.Name = ""
        Me.mnuSettings.Size = New System.Drawing.Size(61, 20)
        Me.mnuSettings.Text = "Settings"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUpdate, Me.mnuHome, Me.mnuMail, Me.HelpSeparator, Me.mnuAbout})
        Me.mnuHelp.Name = ""
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "#Ōɦͮѱ"
        '
        'mnuUpdate
        '
        Me.mnuUpdate.Image = My.Resources.ImageResources.picUpdate
        Me.mnuUpdate.Name = ""
        Me.mnuUpdate.Size = New System.Drawing.Size(171, 22)
        Me.mnuUpdate.Text = "Check for Update"
        '
        'mnuHome
        '
        Me.mnuHome.Image = My.Resources.ImageResources.picHomePage
        Me.mnuHome.Name = ""
        Me.mnuHome.Size = New System.Drawing.Size(171, 22)
        Me.mnuHome.Text = "Home Page"
        '
        'mnuMail
        '
        Me.mnuMail.Image = My.Resources.ImageResources.picMail
        Me.mnuMail.Name = ""
        Me.mnuMail.Size = New System.Drawing.Size(171, 22)
        Me.mnuMail.Text = "Mail"
        '
        'HelpSeparator
        '
        Me.HelpSeparator.Name = ""
        Me.HelpSeparator.Size = New System.Drawing.Size(168, 6)
        '
        'mnuAbout
        '
        Me.mnuAbout.Image = My.Resources.ImageResources.picAbout
        Me.mnuAbout.Name = ""
        Me.mnuAbout.Size = New System.Drawing.Size(171, 22)
        Me.mnuAbout.Text = "About"
        '
        'FileListView
        '
        Me.FileListView.AllowDrop = True
        Me.FileListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFile, Me.colSize, Me.colFileTime, Me.colArchTime})
        Me.FileListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FileListView.FullRowSelect = True
        Me.FileListView.HideSelection = False
        Me.FileListView.Location = New System.Drawing.Point(0, 94)
        Me.FileListView.Name = "Nŗ"
        Me.FileListView.Size = New System.Drawing.Size(523, 213)
        Me.FileListView.SmallImageList = Me.IL
        Me.FileListView.TabIndex = 4
        Me.FileListView.UseCompatibleStateImageBehavior = False
        Me.FileListView.View = System.Windows.Forms.View.Details
        '
        'colFile
        '
        Me.colFile.Text = "BŪɮͤ"
        Me.colFile.Width = 250
        '
        'colSize
        '
        Me.colSize.Text = "WŪɸͤ"
        Me.colSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colSize.Width = 80
        '
        'colFileTime
        '
        Me.colFileTime.Text = "File Date"
        Me.colFileTime.Width = 120
        '
        'colArchTime
        '
        Me.colArchTime.Text = "Packed"
        Me.colArchTime.Width = 120
        '
        'IL
        '
        Me.IL.ImageStream = CType(resources.GetObject("IL.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IL.TransparentColor = System.Drawing.Color.Transparent
        Me.IL.Images.SetKeyName(0, "wű")
        Me.IL.Images.SetKeyName(1, "bŪɮͤ")
        Me.IL.Images.SetKeyName(2, "rŭ")
        Me.IL.Images.SetKeyName(3, "`Ūɰ͢")
        Me.IL.Images.SetKeyName(4, "`Ūɰͮ")
        Me.IL.Images.SetKeyName(5, "ať")
        Me.IL.Images.SetKeyName(6, "eŦɥ")
        Me.IL.Images.SetKeyName(7, "kŦɥ")
        Me.IL.Images.SetKeyName(8, "mŧɵ")
        Me.IL.Images.SetKeyName(9, "vűɣ")
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(523, 331)
        Me.Controls.Add(Me.FileListView)
        Me.Controls.Add(Me.TS)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me.mnuMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuMain
        Me.MinimumSize = New System.Drawing.Size(529, 369)
        Me.Name = ""
        Me.Text = " ġȢ"
        Me.StatusBar.ResumeLayout(False)
        Me.StatusBar.PerformLayout()
        Me.TS.ResumeLayout(False)
        Me.TS.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents tsbADD As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbOPEN As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEXTRACT As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDEFRAG As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEXIT As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFind As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUnselectGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInvertSelection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbDELETE As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbINFO As System.Windows.Forms.ToolStripButton
    Friend WithEvents SB_Select As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents TS As System.Windows.Forms.ToolStrip
    Private WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHome As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SB_Total As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuMRU_Start As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuMRU_End As System.Windows.Forms.ToolStripSeparator
    Private WithEvents IL As System.Windows.Forms.ImageList
    Friend WithEvents FileListView As System.Windows.Forms.ListView
    Friend WithEvents colFile As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFileTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents colArchTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuCopySelection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrev As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditSeparator As System.Windows.Forms.ToolStripSeparator

End Class
