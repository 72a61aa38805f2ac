Partial Class MdiMain
    Inherits System.Windows.Forms.Form

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MdiMain))
        Me.TlbsMain = New System.Windows.Forms.ToolStrip
        Me.TlbExecAddSrcFile = New System.Windows.Forms.ToolStripButton
        Me.TlbExecRemoveSrcFile = New System.Windows.Forms.ToolStripButton
        Me.TlbSep01 = New System.Windows.Forms.ToolStripSeparator
        Me.TlbExecSetPos = New System.Windows.Forms.ToolStripButton
        Me.TlbExecDeletePos = New System.Windows.Forms.ToolStripButton
        Me.TlbExecViewPos = New System.Windows.Forms.ToolStripButton
        Me.TlbExecBackupPos = New System.Windows.Forms.ToolStripButton
        Me.TlbExecRestorePos = New System.Windows.Forms.ToolStripButton
        Me.TlbSep02 = New System.Windows.Forms.ToolStripSeparator
        Me.TlbExecDoExtract = New System.Windows.Forms.ToolStripButton
        Me.TlbExecDoExport = New System.Windows.Forms.ToolStripButton
        Me.TlbSep03 = New System.Windows.Forms.ToolStripSeparator
        Me.TlbSep04 = New System.Windows.Forms.ToolStripSeparator
        Me.TlbEditCopy = New System.Windows.Forms.ToolStripButton
        Me.TlbEditPaste = New System.Windows.Forms.ToolStripButton
        Me.TlbEditClear = New System.Windows.Forms.ToolStripButton
        Me.TlbSep05 = New System.Windows.Forms.ToolStripSeparator
        Me.TlbSep06 = New System.Windows.Forms.ToolStripSeparator
        Me.TlbToolBkFormat = New System.Windows.Forms.ToolStripDropDownButton
        Me.TlbToolBkFormatDiff = New System.Windows.Forms.ToolStripMenuItem
        Me.TlbToolBkFormatSame = New System.Windows.Forms.ToolStripMenuItem
        Me.TlbToolTitlePos = New System.Windows.Forms.ToolStripDropDownButton
        Me.TlbToolTitlePosLeft = New System.Windows.Forms.ToolStripMenuItem
        Me.TlbToolTitlePosTop = New System.Windows.Forms.ToolStripMenuItem
        Me.TlbToolTitlePosNone = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.TlbToolBkSrcAutoRC = New System.Windows.Forms.ToolStripButton
        Me.TlbSep07 = New System.Windows.Forms.ToolStripSeparator
        Me.TlbToolFreeze = New System.Windows.Forms.ToolStripButton
        Me.TlbToolUnFreeze = New System.Windows.Forms.ToolStripButton
        Me.TlbSep11 = New System.Windows.Forms.ToolStripSeparator
        Me.TlbToolBkSrcInsertRow = New System.Windows.Forms.ToolStripButton
        Me.TlbToolBkSrcInsertCol = New System.Windows.Forms.ToolStripButton
        Me.TlbToolBkSrcDeleteRow = New System.Windows.Forms.ToolStripButton
        Me.TlbToolBkSrcDeleteCol = New System.Windows.Forms.ToolStripButton
        Me.TlbToolBkSrcCancel = New System.Windows.Forms.ToolStripButton
        Me.TlbToolBkSrcSave = New System.Windows.Forms.ToolStripButton
        Me.TlbSep22 = New System.Windows.Forms.ToolStripSeparator
        Me.TlbToolBkTgtCVal = New System.Windows.Forms.ToolStripButton
        Me.TlbToolBkTgtStat = New System.Windows.Forms.ToolStripButton
        Me.TlbSep24 = New System.Windows.Forms.ToolStripSeparator
        Me.TlbSep23 = New System.Windows.Forms.ToolStripSeparator
        Me.TlbWindowAutoLayout = New System.Windows.Forms.ToolStripButton
        Me.TlbSep08 = New System.Windows.Forms.ToolStripSeparator
        Me.TlbSep09 = New System.Windows.Forms.ToolStripSeparator
        Me.TlbHelpAppAbout = New System.Windows.Forms.ToolStripButton
        Me.TlbHelpAppUsage = New System.Windows.Forms.ToolStripButton
        Me.MnusMain = New System.Windows.Forms.MenuStrip
        Me.PadExec = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuExecAddSrcFile = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuExecRemoveSrcFile = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuExecSep1 = New System.Windows.Forms.ToolStripSeparator
        Me.MnuExecSetPos = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuExecDeletePos = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuExecViewPos = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuExecBackupPos = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuExecRestorePos = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuExecSep2 = New System.Windows.Forms.ToolStripSeparator
        Me.MnuExecDoExtract = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuExecDoExport = New System.Windows.Forms.ToolStripMenuItem
        Me.PadEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuEditCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuEditPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuEditClear = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuTool = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuToolBkFormat = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuToolBkFormatDiff = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuToolBkFormatSame = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuToolTitlePos = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuToolTitlePosLeft = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuToolTitlePosTop = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuToolTitlePosNone = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuToolTgtExpSheets = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuToolTgtExpSheetsDataOnly = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuToolTgtExpSheetsDataAndStat = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.MnuToolBkSrcAutoRC = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuToolSep2 = New System.Windows.Forms.ToolStripSeparator
        Me.MnuToolFreeze = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuToolUnFreeze = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuToolSep1 = New System.Windows.Forms.ToolStripSeparator
        Me.MnuToolBkSrcInsertRow = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuToolBkSrcInsertCol = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuToolBkSrcDeleteRow = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuToolBkSrcDeleteCol = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuToolBkSrcSave = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuToolBkSrcCancel = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuToolSep3 = New System.Windows.Forms.ToolStripSeparator
        Me.MnuToolBkTgtCVal = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuToolBkTgtStat = New System.Windows.Forms.ToolStripMenuItem
        Me.PadView = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuViewStbsMain = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuViewTlbsMain = New System.Windows.Forms.ToolStripMenuItem
        Me.PadWindow = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuWindowFrmSrcFile = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuWindowFrmBkSrc = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuWindowFrmBkTgt = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuWindowSep1 = New System.Windows.Forms.ToolStripSeparator
        Me.MnuWindowAutoLayout = New System.Windows.Forms.ToolStripMenuItem
        Me.PadHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuHelpAppAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuHelpAppUsage = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuHelpSep1 = New System.Windows.Forms.ToolStripSeparator
        Me.MnuHelpAppRegist = New System.Windows.Forms.ToolStripMenuItem
        Me.StbsMain = New System.Windows.Forms.StatusStrip
        Me.StbMdbInfo = New System.Windows.Forms.ToolStripStatusLabel
        Me.StbRecInfo = New System.Windows.Forms.ToolStripStatusLabel
        Me.StbRCInfo = New System.Windows.Forms.ToolStripStatusLabel
        Me.TlbToolTgtExpSheets = New System.Windows.Forms.ToolStripDropDownButton
        Me.TlbToolTgtExpSheetsDataOnly = New System.Windows.Forms.ToolStripMenuItem
        Me.TlbToolTgtExpSheetsDataAndStat = New System.Windows.Forms.ToolStripMenuItem
        Me.TlbsMain.SuspendLayout()
        Me.MnusMain.SuspendLayout()
        Me.StbsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'TlbsMain
        '
        Me.TlbsMain.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TlbsMain.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TlbsMain.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.TlbsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TlbExecAddSrcFile, Me.TlbExecRemoveSrcFile, Me.TlbSep01, Me.TlbExecSetPos, Me.TlbExecDeletePos, Me.TlbExecViewPos, Me.TlbExecBackupPos, Me.TlbExecRestorePos, Me.TlbSep02, Me.TlbExecDoExtract, Me.TlbExecDoExport, Me.TlbSep03, Me.TlbSep04, Me.TlbEditCopy, Me.TlbEditPaste, Me.TlbEditClear, Me.TlbSep05, Me.TlbSep06, Me.TlbToolBkFormat, Me.TlbToolTitlePos, Me.TlbToolTgtExpSheets, Me.ToolStripSeparator2, Me.TlbToolBkSrcAutoRC, Me.TlbSep07, Me.TlbToolFreeze, Me.TlbToolUnFreeze, Me.TlbSep11, Me.TlbToolBkSrcInsertRow, Me.TlbToolBkSrcInsertCol, Me.TlbToolBkSrcDeleteRow, Me.TlbToolBkSrcDeleteCol, Me.TlbToolBkSrcCancel, Me.TlbToolBkSrcSave, Me.TlbSep22, Me.TlbToolBkTgtCVal, Me.TlbToolBkTgtStat, Me.TlbSep24, Me.TlbSep23, Me.TlbWindowAutoLayout, Me.TlbSep08, Me.TlbSep09, Me.TlbHelpAppAbout, Me.TlbHelpAppUsage})
        Me.TlbsMain.Location = New System.Drawing.Point(0, 24)
        Me.TlbsMain.Name = "TlbsMain"
        Me.TlbsMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.TlbsMain.Size = New System.Drawing.Size(592, 27)
        Me.TlbsMain.TabIndex = 15
        '
        'TlbExecAddSrcFile
        '
        Me.TlbExecAddSrcFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbExecAddSrcFile.Image = CType(resources.GetObject("TlbExecAddSrcFile.Image"), System.Drawing.Image)
        Me.TlbExecAddSrcFile.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TlbExecAddSrcFile.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbExecAddSrcFile.Name = "TlbExecAddSrcFile"
        Me.TlbExecAddSrcFile.Size = New System.Drawing.Size(24, 24)
        Me.TlbExecAddSrcFile.Text = "添加源文件"
        '
        'TlbExecRemoveSrcFile
        '
        Me.TlbExecRemoveSrcFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbExecRemoveSrcFile.Image = CType(resources.GetObject("TlbExecRemoveSrcFile.Image"), System.Drawing.Image)
        Me.TlbExecRemoveSrcFile.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TlbExecRemoveSrcFile.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbExecRemoveSrcFile.Name = "TlbExecRemoveSrcFile"
        Me.TlbExecRemoveSrcFile.Size = New System.Drawing.Size(24, 24)
        Me.TlbExecRemoveSrcFile.Text = "排除源文件"
        '
        'TlbSep01
        '
        Me.TlbSep01.Name = "TlbSep01"
        Me.TlbSep01.Size = New System.Drawing.Size(6, 27)
        '
        'TlbExecSetPos
        '
        Me.TlbExecSetPos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbExecSetPos.Image = CType(resources.GetObject("TlbExecSetPos.Image"), System.Drawing.Image)
        Me.TlbExecSetPos.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TlbExecSetPos.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbExecSetPos.Name = "TlbExecSetPos"
        Me.TlbExecSetPos.Size = New System.Drawing.Size(24, 24)
        Me.TlbExecSetPos.Text = "设定当前目标列的位置关系"
        '
        'TlbExecDeletePos
        '
        Me.TlbExecDeletePos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbExecDeletePos.Image = CType(resources.GetObject("TlbExecDeletePos.Image"), System.Drawing.Image)
        Me.TlbExecDeletePos.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TlbExecDeletePos.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbExecDeletePos.Name = "TlbExecDeletePos"
        Me.TlbExecDeletePos.Size = New System.Drawing.Size(24, 24)
        Me.TlbExecDeletePos.Text = "删除当前目标列的位置关系"
        '
        'TlbExecViewPos
        '
        Me.TlbExecViewPos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbExecViewPos.Image = CType(resources.GetObject("TlbExecViewPos.Image"), System.Drawing.Image)
        Me.TlbExecViewPos.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbExecViewPos.Name = "TlbExecViewPos"
        Me.TlbExecViewPos.Size = New System.Drawing.Size(24, 24)
        Me.TlbExecViewPos.Text = "查看当前目标列的位置关系"
        '
        'TlbExecBackupPos
        '
        Me.TlbExecBackupPos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbExecBackupPos.Image = CType(resources.GetObject("TlbExecBackupPos.Image"), System.Drawing.Image)
        Me.TlbExecBackupPos.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbExecBackupPos.Name = "TlbExecBackupPos"
        Me.TlbExecBackupPos.Size = New System.Drawing.Size(24, 24)
        Me.TlbExecBackupPos.Text = "备份当前源文件的位置关系到文件"
        '
        'TlbExecRestorePos
        '
        Me.TlbExecRestorePos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbExecRestorePos.Image = CType(resources.GetObject("TlbExecRestorePos.Image"), System.Drawing.Image)
        Me.TlbExecRestorePos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TlbExecRestorePos.Name = "TlbExecRestorePos"
        Me.TlbExecRestorePos.Size = New System.Drawing.Size(24, 24)
        Me.TlbExecRestorePos.Text = "从位置关系文件恢复位置关系"
        '
        'TlbSep02
        '
        Me.TlbSep02.Name = "TlbSep02"
        Me.TlbSep02.Size = New System.Drawing.Size(6, 27)
        '
        'TlbExecDoExtract
        '
        Me.TlbExecDoExtract.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbExecDoExtract.Image = CType(resources.GetObject("TlbExecDoExtract.Image"), System.Drawing.Image)
        Me.TlbExecDoExtract.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TlbExecDoExtract.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbExecDoExtract.Name = "TlbExecDoExtract"
        Me.TlbExecDoExtract.Size = New System.Drawing.Size(24, 24)
        Me.TlbExecDoExtract.Text = "提取源文件数据到目标工作簿"
        '
        'TlbExecDoExport
        '
        Me.TlbExecDoExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbExecDoExport.Image = CType(resources.GetObject("TlbExecDoExport.Image"), System.Drawing.Image)
        Me.TlbExecDoExport.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TlbExecDoExport.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbExecDoExport.Name = "TlbExecDoExport"
        Me.TlbExecDoExport.Size = New System.Drawing.Size(24, 24)
        Me.TlbExecDoExport.Text = "导出目标工作簿到Excel文件"
        '
        'TlbSep03
        '
        Me.TlbSep03.Name = "TlbSep03"
        Me.TlbSep03.Size = New System.Drawing.Size(6, 27)
        '
        'TlbSep04
        '
        Me.TlbSep04.Name = "TlbSep04"
        Me.TlbSep04.Size = New System.Drawing.Size(6, 27)
        '
        'TlbEditCopy
        '
        Me.TlbEditCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbEditCopy.Image = CType(resources.GetObject("TlbEditCopy.Image"), System.Drawing.Image)
        Me.TlbEditCopy.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbEditCopy.Name = "TlbEditCopy"
        Me.TlbEditCopy.Size = New System.Drawing.Size(24, 24)
        Me.TlbEditCopy.Text = "复制"
        '
        'TlbEditPaste
        '
        Me.TlbEditPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbEditPaste.Image = CType(resources.GetObject("TlbEditPaste.Image"), System.Drawing.Image)
        Me.TlbEditPaste.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbEditPaste.Name = "TlbEditPaste"
        Me.TlbEditPaste.Size = New System.Drawing.Size(24, 24)
        Me.TlbEditPaste.Text = "粘贴"
        '
        'TlbEditClear
        '
        Me.TlbEditClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbEditClear.Image = CType(resources.GetObject("TlbEditClear.Image"), System.Drawing.Image)
        Me.TlbEditClear.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbEditClear.Name = "TlbEditClear"
        Me.TlbEditClear.Size = New System.Drawing.Size(24, 24)
        Me.TlbEditClear.Text = "清除"
        '
        'TlbSep05
        '
        Me.TlbSep05.Name = "TlbSep05"
        Me.TlbSep05.Size = New System.Drawing.Size(6, 27)
        '
        'TlbSep06
        '
        Me.TlbSep06.Name = "TlbSep06"
        Me.TlbSep06.Size = New System.Drawing.Size(6, 27)
        '
        'TlbToolBkFormat
        '
        Me.TlbToolBkFormat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbToolBkFormat.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TlbToolBkFormatDiff, Me.TlbToolBkFormatSame})
        Me.TlbToolBkFormat.Image = CType(resources.GetObject("TlbToolBkFormat.Image"), System.Drawing.Image)
        Me.TlbToolBkFormat.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbToolBkFormat.Name = "TlbToolBkFormat"
        Me.TlbToolBkFormat.Size = New System.Drawing.Size(33, 24)
        Me.TlbToolBkFormat.Text = "同一工作簿各工作表格式是否相同"
        '
        'TlbToolBkFormatDiff
        '
        Me.TlbToolBkFormatDiff.Checked = True
        Me.TlbToolBkFormatDiff.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TlbToolBkFormatDiff.Name = "TlbToolBkFormatDiff"
        Me.TlbToolBkFormatDiff.Size = New System.Drawing.Size(286, 22)
        Me.TlbToolBkFormatDiff.Text = "同一工作簿中的各工作表的格式互不相同"
        '
        'TlbToolBkFormatSame
        '
        Me.TlbToolBkFormatSame.Name = "TlbToolBkFormatSame"
        Me.TlbToolBkFormatSame.Size = New System.Drawing.Size(286, 22)
        Me.TlbToolBkFormatSame.Text = "同一工作簿中的各工作表的格式完全相同"
        '
        'TlbToolTitlePos
        '
        Me.TlbToolTitlePos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbToolTitlePos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TlbToolTitlePosLeft, Me.TlbToolTitlePosTop, Me.TlbToolTitlePosNone})
        Me.TlbToolTitlePos.Image = CType(resources.GetObject("TlbToolTitlePos.Image"), System.Drawing.Image)
        Me.TlbToolTitlePos.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbToolTitlePos.Name = "TlbToolTitlePos"
        Me.TlbToolTitlePos.Size = New System.Drawing.Size(33, 24)
        Me.TlbToolTitlePos.Text = "携带『源』栏目标题到『目标』方法"
        '
        'TlbToolTitlePosLeft
        '
        Me.TlbToolTitlePosLeft.Checked = True
        Me.TlbToolTitlePosLeft.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TlbToolTitlePosLeft.Name = "TlbToolTitlePosLeft"
        Me.TlbToolTitlePosLeft.Size = New System.Drawing.Size(286, 22)
        Me.TlbToolTitlePosLeft.Text = "按『源』标题在左，内容在右携带到目标"
        '
        'TlbToolTitlePosTop
        '
        Me.TlbToolTitlePosTop.Name = "TlbToolTitlePosTop"
        Me.TlbToolTitlePosTop.Size = New System.Drawing.Size(286, 22)
        Me.TlbToolTitlePosTop.Text = "按『源』标题在上，内容在下携带到目标"
        '
        'TlbToolTitlePosNone
        '
        Me.TlbToolTitlePosNone.Name = "TlbToolTitlePosNone"
        Me.TlbToolTitlePosNone.Size = New System.Drawing.Size(286, 22)
        Me.TlbToolTitlePosNone.Text = "不要自动携带『源』栏目标题到『目标』"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 27)
        '
        'TlbToolBkSrcAutoRC
        '
        Me.TlbToolBkSrcAutoRC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbToolBkSrcAutoRC.Image = CType(resources.GetObject("TlbToolBkSrcAutoRC.Image"), System.Drawing.Image)
        Me.TlbToolBkSrcAutoRC.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbToolBkSrcAutoRC.Name = "TlbToolBkSrcAutoRC"
        Me.TlbToolBkSrcAutoRC.Size = New System.Drawing.Size(24, 24)
        Me.TlbToolBkSrcAutoRC.Text = "『源工作簿』行列错动智能校正"
        '
        'TlbSep07
        '
        Me.TlbSep07.Name = "TlbSep07"
        Me.TlbSep07.Size = New System.Drawing.Size(6, 27)
        '
        'TlbToolFreeze
        '
        Me.TlbToolFreeze.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbToolFreeze.Image = CType(resources.GetObject("TlbToolFreeze.Image"), System.Drawing.Image)
        Me.TlbToolFreeze.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbToolFreeze.Name = "TlbToolFreeze"
        Me.TlbToolFreeze.Size = New System.Drawing.Size(24, 24)
        Me.TlbToolFreeze.Text = "工作表行列冻结"
        '
        'TlbToolUnFreeze
        '
        Me.TlbToolUnFreeze.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbToolUnFreeze.Image = CType(resources.GetObject("TlbToolUnFreeze.Image"), System.Drawing.Image)
        Me.TlbToolUnFreeze.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbToolUnFreeze.Name = "TlbToolUnFreeze"
        Me.TlbToolUnFreeze.Size = New System.Drawing.Size(24, 24)
        Me.TlbToolUnFreeze.Text = "工作表撤销行列冻结"
        '
        'TlbSep11
        '
        Me.TlbSep11.Name = "TlbSep11"
        Me.TlbSep11.Size = New System.Drawing.Size(6, 27)
        '
        'TlbToolBkSrcInsertRow
        '
        Me.TlbToolBkSrcInsertRow.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbToolBkSrcInsertRow.Image = CType(resources.GetObject("TlbToolBkSrcInsertRow.Image"), System.Drawing.Image)
        Me.TlbToolBkSrcInsertRow.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbToolBkSrcInsertRow.Name = "TlbToolBkSrcInsertRow"
        Me.TlbToolBkSrcInsertRow.Size = New System.Drawing.Size(24, 24)
        Me.TlbToolBkSrcInsertRow.Text = "『源工作簿』工作表插行"
        '
        'TlbToolBkSrcInsertCol
        '
        Me.TlbToolBkSrcInsertCol.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbToolBkSrcInsertCol.Image = CType(resources.GetObject("TlbToolBkSrcInsertCol.Image"), System.Drawing.Image)
        Me.TlbToolBkSrcInsertCol.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbToolBkSrcInsertCol.Name = "TlbToolBkSrcInsertCol"
        Me.TlbToolBkSrcInsertCol.Size = New System.Drawing.Size(24, 24)
        Me.TlbToolBkSrcInsertCol.Text = "『源工作簿』工作表插列"
        '
        'TlbToolBkSrcDeleteRow
        '
        Me.TlbToolBkSrcDeleteRow.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbToolBkSrcDeleteRow.Image = CType(resources.GetObject("TlbToolBkSrcDeleteRow.Image"), System.Drawing.Image)
        Me.TlbToolBkSrcDeleteRow.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbToolBkSrcDeleteRow.Name = "TlbToolBkSrcDeleteRow"
        Me.TlbToolBkSrcDeleteRow.Size = New System.Drawing.Size(24, 24)
        Me.TlbToolBkSrcDeleteRow.Text = "『源工作簿』工作表删行"
        '
        'TlbToolBkSrcDeleteCol
        '
        Me.TlbToolBkSrcDeleteCol.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbToolBkSrcDeleteCol.Image = CType(resources.GetObject("TlbToolBkSrcDeleteCol.Image"), System.Drawing.Image)
        Me.TlbToolBkSrcDeleteCol.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbToolBkSrcDeleteCol.Name = "TlbToolBkSrcDeleteCol"
        Me.TlbToolBkSrcDeleteCol.Size = New System.Drawing.Size(24, 24)
        Me.TlbToolBkSrcDeleteCol.Text = "『源工作簿』工作表删列"
        '
        'TlbToolBkSrcCancel
        '
        Me.TlbToolBkSrcCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbToolBkSrcCancel.Image = CType(resources.GetObject("TlbToolBkSrcCancel.Image"), System.Drawing.Image)
        Me.TlbToolBkSrcCancel.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbToolBkSrcCancel.Name = "TlbToolBkSrcCancel"
        Me.TlbToolBkSrcCancel.Size = New System.Drawing.Size(24, 24)
        Me.TlbToolBkSrcCancel.Text = "『源工作簿』撤销更改"
        '
        'TlbToolBkSrcSave
        '
        Me.TlbToolBkSrcSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbToolBkSrcSave.Image = CType(resources.GetObject("TlbToolBkSrcSave.Image"), System.Drawing.Image)
        Me.TlbToolBkSrcSave.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbToolBkSrcSave.Name = "TlbToolBkSrcSave"
        Me.TlbToolBkSrcSave.Size = New System.Drawing.Size(24, 24)
        Me.TlbToolBkSrcSave.Text = "『源工作簿』保存更改"
        '
        'TlbSep22
        '
        Me.TlbSep22.Name = "TlbSep22"
        Me.TlbSep22.Size = New System.Drawing.Size(6, 27)
        '
        'TlbToolBkTgtCVal
        '
        Me.TlbToolBkTgtCVal.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbToolBkTgtCVal.Image = CType(resources.GetObject("TlbToolBkTgtCVal.Image"), System.Drawing.Image)
        Me.TlbToolBkTgtCVal.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbToolBkTgtCVal.Name = "TlbToolBkTgtCVal"
        Me.TlbToolBkTgtCVal.Size = New System.Drawing.Size(24, 24)
        Me.TlbToolBkTgtCVal.Text = "『目标工作簿-提取结果数据表』选定区文本数字->可计算数值"
        '
        'TlbToolBkTgtStat
        '
        Me.TlbToolBkTgtStat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbToolBkTgtStat.Image = CType(resources.GetObject("TlbToolBkTgtStat.Image"), System.Drawing.Image)
        Me.TlbToolBkTgtStat.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbToolBkTgtStat.Name = "TlbToolBkTgtStat"
        Me.TlbToolBkTgtStat.Size = New System.Drawing.Size(24, 24)
        Me.TlbToolBkTgtStat.Text = "『目标工作簿-提取结果数据表』选定区基本统计参数计算"
        '
        'TlbSep24
        '
        Me.TlbSep24.Name = "TlbSep24"
        Me.TlbSep24.Size = New System.Drawing.Size(6, 27)
        '
        'TlbSep23
        '
        Me.TlbSep23.Name = "TlbSep23"
        Me.TlbSep23.Size = New System.Drawing.Size(6, 27)
        '
        'TlbWindowAutoLayout
        '
        Me.TlbWindowAutoLayout.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbWindowAutoLayout.Image = CType(resources.GetObject("TlbWindowAutoLayout.Image"), System.Drawing.Image)
        Me.TlbWindowAutoLayout.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbWindowAutoLayout.Name = "TlbWindowAutoLayout"
        Me.TlbWindowAutoLayout.Size = New System.Drawing.Size(24, 24)
        Me.TlbWindowAutoLayout.Text = "自动调整子窗口位置与大小"
        '
        'TlbSep08
        '
        Me.TlbSep08.Name = "TlbSep08"
        Me.TlbSep08.Size = New System.Drawing.Size(6, 27)
        '
        'TlbSep09
        '
        Me.TlbSep09.Name = "TlbSep09"
        Me.TlbSep09.Size = New System.Drawing.Size(6, 27)
        '
        'TlbHelpAppAbout
        '
        Me.TlbHelpAppAbout.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbHelpAppAbout.Image = CType(resources.GetObject("TlbHelpAppAbout.Image"), System.Drawing.Image)
        Me.TlbHelpAppAbout.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbHelpAppAbout.Name = "TlbHelpAppAbout"
        Me.TlbHelpAppAbout.Size = New System.Drawing.Size(24, 24)
        Me.TlbHelpAppAbout.Text = "关于本程序"
        '
        'TlbHelpAppUsage
        '
        Me.TlbHelpAppUsage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbHelpAppUsage.Image = CType(resources.GetObject("TlbHelpAppUsage.Image"), System.Drawing.Image)
        Me.TlbHelpAppUsage.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbHelpAppUsage.Name = "TlbHelpAppUsage"
        Me.TlbHelpAppUsage.Size = New System.Drawing.Size(24, 24)
        Me.TlbHelpAppUsage.Text = "如何使用"
        '
        'MnusMain
        '
        Me.MnusMain.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MnusMain.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MnusMain.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MnusMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PadExec, Me.PadEdit, Me.MnuTool, Me.PadView, Me.PadWindow, Me.PadHelp})
        Me.MnusMain.Location = New System.Drawing.Point(0, 0)
        Me.MnusMain.Name = "MnusMain"
        Me.MnusMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MnusMain.Size = New System.Drawing.Size(592, 24)
        Me.MnusMain.TabIndex = 14
        '
        'PadExec
        '
        Me.PadExec.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuExecAddSrcFile, Me.MnuExecRemoveSrcFile, Me.MnuExecSep1, Me.MnuExecSetPos, Me.MnuExecDeletePos, Me.MnuExecViewPos, Me.MnuExecBackupPos, Me.MnuExecRestorePos, Me.MnuExecSep2, Me.MnuExecDoExtract, Me.MnuExecDoExport})
        Me.PadExec.Name = "PadExec"
        Me.PadExec.Size = New System.Drawing.Size(59, 20)
        Me.PadExec.Text = "功能(&F)"
        '
        'MnuExecAddSrcFile
        '
        Me.MnuExecAddSrcFile.Image = CType(resources.GetObject("MnuExecAddSrcFile.Image"), System.Drawing.Image)
        Me.MnuExecAddSrcFile.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MnuExecAddSrcFile.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuExecAddSrcFile.Name = "MnuExecAddSrcFile"
        Me.MnuExecAddSrcFile.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.MnuExecAddSrcFile.Size = New System.Drawing.Size(301, 26)
        Me.MnuExecAddSrcFile.Text = "添加源文件(&A)..."
        '
        'MnuExecRemoveSrcFile
        '
        Me.MnuExecRemoveSrcFile.Image = CType(resources.GetObject("MnuExecRemoveSrcFile.Image"), System.Drawing.Image)
        Me.MnuExecRemoveSrcFile.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MnuExecRemoveSrcFile.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuExecRemoveSrcFile.Name = "MnuExecRemoveSrcFile"
        Me.MnuExecRemoveSrcFile.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.MnuExecRemoveSrcFile.Size = New System.Drawing.Size(301, 26)
        Me.MnuExecRemoveSrcFile.Text = "排除选中的源文件(&V)"
        '
        'MnuExecSep1
        '
        Me.MnuExecSep1.Name = "MnuExecSep1"
        Me.MnuExecSep1.Size = New System.Drawing.Size(298, 6)
        '
        'MnuExecSetPos
        '
        Me.MnuExecSetPos.Image = CType(resources.GetObject("MnuExecSetPos.Image"), System.Drawing.Image)
        Me.MnuExecSetPos.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MnuExecSetPos.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuExecSetPos.Name = "MnuExecSetPos"
        Me.MnuExecSetPos.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.MnuExecSetPos.Size = New System.Drawing.Size(301, 26)
        Me.MnuExecSetPos.Text = "设定当前目标列的位置关系(&P)"
        '
        'MnuExecDeletePos
        '
        Me.MnuExecDeletePos.Image = CType(resources.GetObject("MnuExecDeletePos.Image"), System.Drawing.Image)
        Me.MnuExecDeletePos.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MnuExecDeletePos.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuExecDeletePos.Name = "MnuExecDeletePos"
        Me.MnuExecDeletePos.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.MnuExecDeletePos.Size = New System.Drawing.Size(301, 26)
        Me.MnuExecDeletePos.Text = "删除当前目标列的位置关系(&D)"
        '
        'MnuExecViewPos
        '
        Me.MnuExecViewPos.Image = CType(resources.GetObject("MnuExecViewPos.Image"), System.Drawing.Image)
        Me.MnuExecViewPos.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MnuExecViewPos.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuExecViewPos.Name = "MnuExecViewPos"
        Me.MnuExecViewPos.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.MnuExecViewPos.Size = New System.Drawing.Size(301, 26)
        Me.MnuExecViewPos.Text = "查看当前目标列的位置关系(&V)"
        '
        'MnuExecBackupPos
        '
        Me.MnuExecBackupPos.Image = CType(resources.GetObject("MnuExecBackupPos.Image"), System.Drawing.Image)
        Me.MnuExecBackupPos.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MnuExecBackupPos.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuExecBackupPos.Name = "MnuExecBackupPos"
        Me.MnuExecBackupPos.Size = New System.Drawing.Size(301, 26)
        Me.MnuExecBackupPos.Text = "备份当前源文件的位置关系到文件(&B)..."
        '
        'MnuExecRestorePos
        '
        Me.MnuExecRestorePos.Image = CType(resources.GetObject("MnuExecRestorePos.Image"), System.Drawing.Image)
        Me.MnuExecRestorePos.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MnuExecRestorePos.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuExecRestorePos.Name = "MnuExecRestorePos"
        Me.MnuExecRestorePos.Size = New System.Drawing.Size(301, 26)
        Me.MnuExecRestorePos.Text = "从位置关系文件恢复位置关系(&R)..."
        '
        'MnuExecSep2
        '
        Me.MnuExecSep2.Name = "MnuExecSep2"
        Me.MnuExecSep2.Size = New System.Drawing.Size(298, 6)
        '
        'MnuExecDoExtract
        '
        Me.MnuExecDoExtract.Image = CType(resources.GetObject("MnuExecDoExtract.Image"), System.Drawing.Image)
        Me.MnuExecDoExtract.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MnuExecDoExtract.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuExecDoExtract.Name = "MnuExecDoExtract"
        Me.MnuExecDoExtract.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.MnuExecDoExtract.Size = New System.Drawing.Size(301, 26)
        Me.MnuExecDoExtract.Text = "提取源文件数据到目标工作簿(&X)..."
        '
        'MnuExecDoExport
        '
        Me.MnuExecDoExport.Image = CType(resources.GetObject("MnuExecDoExport.Image"), System.Drawing.Image)
        Me.MnuExecDoExport.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MnuExecDoExport.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuExecDoExport.Name = "MnuExecDoExport"
        Me.MnuExecDoExport.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.MnuExecDoExport.Size = New System.Drawing.Size(301, 26)
        Me.MnuExecDoExport.Text = "导出目标工作簿到Excel文件(&O)..."
        '
        'PadEdit
        '
        Me.PadEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuEditCopy, Me.MnuEditPaste, Me.MnuEditClear})
        Me.PadEdit.Name = "PadEdit"
        Me.PadEdit.Size = New System.Drawing.Size(59, 20)
        Me.PadEdit.Text = "编辑(&E)"
        '
        'MnuEditCopy
        '
        Me.MnuEditCopy.Image = CType(resources.GetObject("MnuEditCopy.Image"), System.Drawing.Image)
        Me.MnuEditCopy.Name = "MnuEditCopy"
        Me.MnuEditCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.MnuEditCopy.Size = New System.Drawing.Size(157, 26)
        Me.MnuEditCopy.Text = "复制(&C)"
        '
        'MnuEditPaste
        '
        Me.MnuEditPaste.Image = CType(resources.GetObject("MnuEditPaste.Image"), System.Drawing.Image)
        Me.MnuEditPaste.Name = "MnuEditPaste"
        Me.MnuEditPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.MnuEditPaste.Size = New System.Drawing.Size(157, 26)
        Me.MnuEditPaste.Text = "粘贴(&P)"
        '
        'MnuEditClear
        '
        Me.MnuEditClear.Image = CType(resources.GetObject("MnuEditClear.Image"), System.Drawing.Image)
        Me.MnuEditClear.Name = "MnuEditClear"
        Me.MnuEditClear.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.MnuEditClear.Size = New System.Drawing.Size(157, 26)
        Me.MnuEditClear.Text = "清除(&R)"
        '
        'MnuTool
        '
        Me.MnuTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuToolBkFormat, Me.MnuToolTitlePos, Me.MnuToolTgtExpSheets, Me.ToolStripSeparator1, Me.MnuToolBkSrcAutoRC, Me.MnuToolSep2, Me.MnuToolFreeze, Me.MnuToolUnFreeze, Me.MnuToolSep1, Me.MnuToolBkSrcInsertRow, Me.MnuToolBkSrcInsertCol, Me.MnuToolBkSrcDeleteRow, Me.MnuToolBkSrcDeleteCol, Me.MnuToolBkSrcSave, Me.MnuToolBkSrcCancel, Me.MnuToolSep3, Me.MnuToolBkTgtCVal, Me.MnuToolBkTgtStat})
        Me.MnuTool.Name = "MnuTool"
        Me.MnuTool.Size = New System.Drawing.Size(59, 20)
        Me.MnuTool.Text = "工具(&T)"
        '
        'MnuToolBkFormat
        '
        Me.MnuToolBkFormat.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuToolBkFormatDiff, Me.MnuToolBkFormatSame})
        Me.MnuToolBkFormat.Image = CType(resources.GetObject("MnuToolBkFormat.Image"), System.Drawing.Image)
        Me.MnuToolBkFormat.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuToolBkFormat.Name = "MnuToolBkFormat"
        Me.MnuToolBkFormat.Size = New System.Drawing.Size(422, 26)
        Me.MnuToolBkFormat.Text = "同一工作簿各工作表格式是否相同(&Y)"
        '
        'MnuToolBkFormatDiff
        '
        Me.MnuToolBkFormatDiff.Checked = True
        Me.MnuToolBkFormatDiff.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MnuToolBkFormatDiff.Name = "MnuToolBkFormatDiff"
        Me.MnuToolBkFormatDiff.Size = New System.Drawing.Size(286, 22)
        Me.MnuToolBkFormatDiff.Text = "同一工作簿中的各工作表的格式互不相同"
        '
        'MnuToolBkFormatSame
        '
        Me.MnuToolBkFormatSame.Name = "MnuToolBkFormatSame"
        Me.MnuToolBkFormatSame.Size = New System.Drawing.Size(286, 22)
        Me.MnuToolBkFormatSame.Text = "同一工作簿中的各工作表的格式完全相同"
        '
        'MnuToolTitlePos
        '
        Me.MnuToolTitlePos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuToolTitlePosLeft, Me.MnuToolTitlePosTop, Me.MnuToolTitlePosNone})
        Me.MnuToolTitlePos.Image = CType(resources.GetObject("MnuToolTitlePos.Image"), System.Drawing.Image)
        Me.MnuToolTitlePos.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuToolTitlePos.Name = "MnuToolTitlePos"
        Me.MnuToolTitlePos.Size = New System.Drawing.Size(422, 26)
        Me.MnuToolTitlePos.Text = "携带『源』栏目标题到『目标』方法(&P)"
        '
        'MnuToolTitlePosLeft
        '
        Me.MnuToolTitlePosLeft.Checked = True
        Me.MnuToolTitlePosLeft.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MnuToolTitlePosLeft.Name = "MnuToolTitlePosLeft"
        Me.MnuToolTitlePosLeft.Size = New System.Drawing.Size(286, 22)
        Me.MnuToolTitlePosLeft.Text = "按『源』标题在左，内容在右携带到目标"
        '
        'MnuToolTitlePosTop
        '
        Me.MnuToolTitlePosTop.Name = "MnuToolTitlePosTop"
        Me.MnuToolTitlePosTop.Size = New System.Drawing.Size(286, 22)
        Me.MnuToolTitlePosTop.Text = "按『源』标题在上，内容在下携带到目标"
        '
        'MnuToolTitlePosNone
        '
        Me.MnuToolTitlePosNone.Name = "MnuToolTitlePosNone"
        Me.MnuToolTitlePosNone.Size = New System.Drawing.Size(286, 22)
        Me.MnuToolTitlePosNone.Text = "不要自动携带『源』栏目标题到『目标』"
        '
        'MnuToolTgtExpSheets
        '
        Me.MnuToolTgtExpSheets.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuToolTgtExpSheetsDataOnly, Me.MnuToolTgtExpSheetsDataAndStat})
        Me.MnuToolTgtExpSheets.Image = CType(resources.GetObject("MnuToolTgtExpSheets.Image"), System.Drawing.Image)
        Me.MnuToolTgtExpSheets.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuToolTgtExpSheets.Name = "MnuToolTgtExpSheets"
        Me.MnuToolTgtExpSheets.Size = New System.Drawing.Size(422, 26)
        Me.MnuToolTgtExpSheets.Text = "『目标工作簿』导出时需要导出的工作表(&S)"
        '
        'MnuToolTgtExpSheetsDataOnly
        '
        Me.MnuToolTgtExpSheetsDataOnly.Checked = True
        Me.MnuToolTgtExpSheetsDataOnly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MnuToolTgtExpSheetsDataOnly.Name = "MnuToolTgtExpSheetsDataOnly"
        Me.MnuToolTgtExpSheetsDataOnly.Size = New System.Drawing.Size(364, 22)
        Me.MnuToolTgtExpSheetsDataOnly.Text = "仅要『提取结果数据表』，不要『提取结果统计表』(&N)"
        '
        'MnuToolTgtExpSheetsDataAndStat
        '
        Me.MnuToolTgtExpSheetsDataAndStat.Name = "MnuToolTgtExpSheetsDataAndStat"
        Me.MnuToolTgtExpSheetsDataAndStat.Size = New System.Drawing.Size(364, 22)
        Me.MnuToolTgtExpSheetsDataAndStat.Text = "既要『提取结果数据表』，也要『提取结果统计表』(&B)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(419, 6)
        '
        'MnuToolBkSrcAutoRC
        '
        Me.MnuToolBkSrcAutoRC.Image = CType(resources.GetObject("MnuToolBkSrcAutoRC.Image"), System.Drawing.Image)
        Me.MnuToolBkSrcAutoRC.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuToolBkSrcAutoRC.Name = "MnuToolBkSrcAutoRC"
        Me.MnuToolBkSrcAutoRC.Size = New System.Drawing.Size(422, 26)
        Me.MnuToolBkSrcAutoRC.Text = "『源工作簿』行列错动智能校正(&A)..."
        '
        'MnuToolSep2
        '
        Me.MnuToolSep2.Name = "MnuToolSep2"
        Me.MnuToolSep2.Size = New System.Drawing.Size(419, 6)
        '
        'MnuToolFreeze
        '
        Me.MnuToolFreeze.Image = CType(resources.GetObject("MnuToolFreeze.Image"), System.Drawing.Image)
        Me.MnuToolFreeze.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuToolFreeze.Name = "MnuToolFreeze"
        Me.MnuToolFreeze.Size = New System.Drawing.Size(422, 26)
        Me.MnuToolFreeze.Text = "工作表行列冻结(&F)"
        '
        'MnuToolUnFreeze
        '
        Me.MnuToolUnFreeze.Image = CType(resources.GetObject("MnuToolUnFreeze.Image"), System.Drawing.Image)
        Me.MnuToolUnFreeze.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuToolUnFreeze.Name = "MnuToolUnFreeze"
        Me.MnuToolUnFreeze.Size = New System.Drawing.Size(422, 26)
        Me.MnuToolUnFreeze.Text = "工作表撤销行列冻结(&U)"
        '
        'MnuToolSep1
        '
        Me.MnuToolSep1.Name = "MnuToolSep1"
        Me.MnuToolSep1.Size = New System.Drawing.Size(419, 6)
        '
        'MnuToolBkSrcInsertRow
        '
        Me.MnuToolBkSrcInsertRow.Image = CType(resources.GetObject("MnuToolBkSrcInsertRow.Image"), System.Drawing.Image)
        Me.MnuToolBkSrcInsertRow.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuToolBkSrcInsertRow.Name = "MnuToolBkSrcInsertRow"
        Me.MnuToolBkSrcInsertRow.Size = New System.Drawing.Size(422, 26)
        Me.MnuToolBkSrcInsertRow.Text = "『源工作簿』工作表插行(&A)"
        '
        'MnuToolBkSrcInsertCol
        '
        Me.MnuToolBkSrcInsertCol.Image = CType(resources.GetObject("MnuToolBkSrcInsertCol.Image"), System.Drawing.Image)
        Me.MnuToolBkSrcInsertCol.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuToolBkSrcInsertCol.Name = "MnuToolBkSrcInsertCol"
        Me.MnuToolBkSrcInsertCol.Size = New System.Drawing.Size(422, 26)
        Me.MnuToolBkSrcInsertCol.Text = "『源工作簿』工作表插列(&B)"
        '
        'MnuToolBkSrcDeleteRow
        '
        Me.MnuToolBkSrcDeleteRow.Image = CType(resources.GetObject("MnuToolBkSrcDeleteRow.Image"), System.Drawing.Image)
        Me.MnuToolBkSrcDeleteRow.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuToolBkSrcDeleteRow.Name = "MnuToolBkSrcDeleteRow"
        Me.MnuToolBkSrcDeleteRow.Size = New System.Drawing.Size(422, 26)
        Me.MnuToolBkSrcDeleteRow.Text = "『源工作簿』工作表删行(&C)"
        '
        'MnuToolBkSrcDeleteCol
        '
        Me.MnuToolBkSrcDeleteCol.Image = CType(resources.GetObject("MnuToolBkSrcDeleteCol.Image"), System.Drawing.Image)
        Me.MnuToolBkSrcDeleteCol.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuToolBkSrcDeleteCol.Name = "MnuToolBkSrcDeleteCol"
        Me.MnuToolBkSrcDeleteCol.Size = New System.Drawing.Size(422, 26)
        Me.MnuToolBkSrcDeleteCol.Text = "『源工作簿』工作表删列(&D)"
        '
        'MnuToolBkSrcSave
        '
        Me.MnuToolBkSrcSave.Image = CType(resources.GetObject("MnuToolBkSrcSave.Image"), System.Drawing.Image)
        Me.MnuToolBkSrcSave.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuToolBkSrcSave.Name = "MnuToolBkSrcSave"
        Me.MnuToolBkSrcSave.Size = New System.Drawing.Size(422, 26)
        Me.MnuToolBkSrcSave.Text = "『源工作簿』保存更改(&S)"
        '
        'MnuToolBkSrcCancel
        '
        Me.MnuToolBkSrcCancel.Image = CType(resources.GetObject("MnuToolBkSrcCancel.Image"), System.Drawing.Image)
        Me.MnuToolBkSrcCancel.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuToolBkSrcCancel.Name = "MnuToolBkSrcCancel"
        Me.MnuToolBkSrcCancel.Size = New System.Drawing.Size(422, 26)
        Me.MnuToolBkSrcCancel.Text = "『源工作簿』撤销更改(&Q)"
        '
        'MnuToolSep3
        '
        Me.MnuToolSep3.Name = "MnuToolSep3"
        Me.MnuToolSep3.Size = New System.Drawing.Size(419, 6)
        '
        'MnuToolBkTgtCVal
        '
        Me.MnuToolBkTgtCVal.Image = CType(resources.GetObject("MnuToolBkTgtCVal.Image"), System.Drawing.Image)
        Me.MnuToolBkTgtCVal.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuToolBkTgtCVal.Name = "MnuToolBkTgtCVal"
        Me.MnuToolBkTgtCVal.Size = New System.Drawing.Size(422, 26)
        Me.MnuToolBkTgtCVal.Text = "『目标工作簿-提取结果数据表』选定区文本数字->可计算数值(&M)"
        '
        'MnuToolBkTgtStat
        '
        Me.MnuToolBkTgtStat.Image = CType(resources.GetObject("MnuToolBkTgtStat.Image"), System.Drawing.Image)
        Me.MnuToolBkTgtStat.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuToolBkTgtStat.Name = "MnuToolBkTgtStat"
        Me.MnuToolBkTgtStat.Size = New System.Drawing.Size(422, 26)
        Me.MnuToolBkTgtStat.Text = "『目标工作簿-提取结果数据表』选定区基本统计参数计算(&N)"
        '
        'PadView
        '
        Me.PadView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuViewStbsMain, Me.MnuViewTlbsMain})
        Me.PadView.Name = "PadView"
        Me.PadView.Size = New System.Drawing.Size(59, 20)
        Me.PadView.Text = "视图(&V)"
        '
        'MnuViewStbsMain
        '
        Me.MnuViewStbsMain.Checked = True
        Me.MnuViewStbsMain.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MnuViewStbsMain.Name = "MnuViewStbsMain"
        Me.MnuViewStbsMain.Size = New System.Drawing.Size(172, 22)
        Me.MnuViewStbsMain.Text = "是否显示状态栏(&S)"
        '
        'MnuViewTlbsMain
        '
        Me.MnuViewTlbsMain.Checked = True
        Me.MnuViewTlbsMain.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MnuViewTlbsMain.Name = "MnuViewTlbsMain"
        Me.MnuViewTlbsMain.Size = New System.Drawing.Size(172, 22)
        Me.MnuViewTlbsMain.Text = "是否显示工具栏(&T)"
        '
        'PadWindow
        '
        Me.PadWindow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuWindowFrmSrcFile, Me.MnuWindowFrmBkSrc, Me.MnuWindowFrmBkTgt, Me.MnuWindowSep1, Me.MnuWindowAutoLayout})
        Me.PadWindow.Name = "PadWindow"
        Me.PadWindow.Size = New System.Drawing.Size(59, 20)
        Me.PadWindow.Text = "窗口(&W)"
        '
        'MnuWindowFrmSrcFile
        '
        Me.MnuWindowFrmSrcFile.Name = "MnuWindowFrmSrcFile"
        Me.MnuWindowFrmSrcFile.Size = New System.Drawing.Size(277, 26)
        Me.MnuWindowFrmSrcFile.Text = "激活『源文件』窗口(&F)"
        '
        'MnuWindowFrmBkSrc
        '
        Me.MnuWindowFrmBkSrc.Name = "MnuWindowFrmBkSrc"
        Me.MnuWindowFrmBkSrc.Size = New System.Drawing.Size(277, 26)
        Me.MnuWindowFrmBkSrc.Text = "激活『源工作簿』窗口(&S)"
        '
        'MnuWindowFrmBkTgt
        '
        Me.MnuWindowFrmBkTgt.Name = "MnuWindowFrmBkTgt"
        Me.MnuWindowFrmBkTgt.Size = New System.Drawing.Size(277, 26)
        Me.MnuWindowFrmBkTgt.Text = "激活『目标工作簿』窗口(&T)"
        '
        'MnuWindowSep1
        '
        Me.MnuWindowSep1.Name = "MnuWindowSep1"
        Me.MnuWindowSep1.Size = New System.Drawing.Size(274, 6)
        '
        'MnuWindowAutoLayout
        '
        Me.MnuWindowAutoLayout.Image = CType(resources.GetObject("MnuWindowAutoLayout.Image"), System.Drawing.Image)
        Me.MnuWindowAutoLayout.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuWindowAutoLayout.Name = "MnuWindowAutoLayout"
        Me.MnuWindowAutoLayout.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.MnuWindowAutoLayout.Size = New System.Drawing.Size(277, 26)
        Me.MnuWindowAutoLayout.Text = "自动调整子窗口位置与大小(&W)"
        '
        'PadHelp
        '
        Me.PadHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuHelpAppAbout, Me.MnuHelpAppUsage, Me.MnuHelpSep1, Me.MnuHelpAppRegist})
        Me.PadHelp.Name = "PadHelp"
        Me.PadHelp.Size = New System.Drawing.Size(59, 20)
        Me.PadHelp.Text = "帮助(&H)"
        '
        'MnuHelpAppAbout
        '
        Me.MnuHelpAppAbout.Image = CType(resources.GetObject("MnuHelpAppAbout.Image"), System.Drawing.Image)
        Me.MnuHelpAppAbout.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuHelpAppAbout.Name = "MnuHelpAppAbout"
        Me.MnuHelpAppAbout.Size = New System.Drawing.Size(175, 26)
        Me.MnuHelpAppAbout.Text = "关于本程序(&A)..."
        '
        'MnuHelpAppUsage
        '
        Me.MnuHelpAppUsage.Image = CType(resources.GetObject("MnuHelpAppUsage.Image"), System.Drawing.Image)
        Me.MnuHelpAppUsage.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuHelpAppUsage.Name = "MnuHelpAppUsage"
        Me.MnuHelpAppUsage.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.MnuHelpAppUsage.Size = New System.Drawing.Size(175, 26)
        Me.MnuHelpAppUsage.Text = "如何使用(&U)..."
        '
        'MnuHelpSep1
        '
        Me.MnuHelpSep1.Name = "MnuHelpSep1"
        Me.MnuHelpSep1.Size = New System.Drawing.Size(172, 6)
        '
        'MnuHelpAppRegist
        '
        Me.MnuHelpAppRegist.Name = "MnuHelpAppRegist"
        Me.MnuHelpAppRegist.Size = New System.Drawing.Size(175, 26)
        Me.MnuHelpAppRegist.Text = "软件注册(&R)..."
        '
        'StbsMain
        '
        Me.StbsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StbMdbInfo, Me.StbRecInfo, Me.StbRCInfo})
        Me.StbsMain.Location = New System.Drawing.Point(0, 351)
        Me.StbsMain.Name = "StbsMain"
        Me.StbsMain.Size = New System.Drawing.Size(592, 22)
        Me.StbsMain.TabIndex = 16
        '
        'StbMdbInfo
        '
        Me.StbMdbInfo.AutoSize = False
        Me.StbMdbInfo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StbMdbInfo.Name = "StbMdbInfo"
        Me.StbMdbInfo.Size = New System.Drawing.Size(297, 17)
        Me.StbMdbInfo.Spring = True
        Me.StbMdbInfo.Text = "就绪"
        Me.StbMdbInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StbRecInfo
        '
        Me.StbRecInfo.AutoSize = False
        Me.StbRecInfo.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.StbRecInfo.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.StbRecInfo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StbRecInfo.Name = "StbRecInfo"
        Me.StbRecInfo.Size = New System.Drawing.Size(140, 17)
        Me.StbRecInfo.Text = "浏览:[5555/9999]"
        '
        'StbRCInfo
        '
        Me.StbRCInfo.AutoSize = False
        Me.StbRCInfo.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.StbRCInfo.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.StbRCInfo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StbRCInfo.Name = "StbRCInfo"
        Me.StbRCInfo.Size = New System.Drawing.Size(140, 17)
        Me.StbRCInfo.Text = "R55C55"
        '
        'TlbToolTgtExpSheets
        '
        Me.TlbToolTgtExpSheets.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TlbToolTgtExpSheets.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TlbToolTgtExpSheetsDataOnly, Me.TlbToolTgtExpSheetsDataAndStat})
        Me.TlbToolTgtExpSheets.Image = CType(resources.GetObject("TlbToolTgtExpSheets.Image"), System.Drawing.Image)
        Me.TlbToolTgtExpSheets.ImageTransparentColor = System.Drawing.Color.White
        Me.TlbToolTgtExpSheets.Name = "TlbToolTgtExpSheets"
        Me.TlbToolTgtExpSheets.Size = New System.Drawing.Size(33, 24)
        Me.TlbToolTgtExpSheets.Text = "『目标工作簿』导出时需要导出的工作表"
        '
        'TlbToolTgtExpSheetsDataOnly
        '
        Me.TlbToolTgtExpSheetsDataOnly.Checked = True
        Me.TlbToolTgtExpSheetsDataOnly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TlbToolTgtExpSheetsDataOnly.Name = "TlbToolTgtExpSheetsDataOnly"
        Me.TlbToolTgtExpSheetsDataOnly.Size = New System.Drawing.Size(346, 22)
        Me.TlbToolTgtExpSheetsDataOnly.Text = "仅要『提取结果数据表』，不要『提取结果统计表』"
        '
        'TlbToolTgtExpSheetsDataAndStat
        '
        Me.TlbToolTgtExpSheetsDataAndStat.Name = "TlbToolTgtExpSheetsDataAndStat"
        Me.TlbToolTgtExpSheetsDataAndStat.Size = New System.Drawing.Size(346, 22)
        Me.TlbToolTgtExpSheetsDataAndStat.Text = "既要『提取结果数据表』，也要『提取结果统计表』"
        '
        'MdiMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(592, 373)
        Me.Controls.Add(Me.StbsMain)
        Me.Controls.Add(Me.TlbsMain)
        Me.Controls.Add(Me.MnusMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MnusMain
        Me.MinimumSize = New System.Drawing.Size(600, 400)
        Me.Name = "MdiMain"
        Me.Text = "MdiMain"
        Me.TlbsMain.ResumeLayout(False)
        Me.TlbsMain.PerformLayout()
        Me.MnusMain.ResumeLayout(False)
        Me.MnusMain.PerformLayout()
        Me.StbsMain.ResumeLayout(False)
        Me.StbsMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
