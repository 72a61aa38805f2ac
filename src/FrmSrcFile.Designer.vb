<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSrcFile
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSrcFile))
        Me.GrdSrcFile = New System.Windows.Forms.DataGridView
        Me.ClFileNo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ClFileName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ClFilePos = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ClFileMsg = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PopsEdit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MnuEditCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuEditPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuEditClear = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.GrdSrcFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PopsEdit.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrdSrcFile
        '
        Me.GrdSrcFile.AllowUserToAddRows = False
        Me.GrdSrcFile.AllowUserToDeleteRows = False
        Me.GrdSrcFile.AllowUserToOrderColumns = True
        Me.GrdSrcFile.AllowUserToResizeRows = False
        Me.GrdSrcFile.BackgroundColor = System.Drawing.Color.White
        Me.GrdSrcFile.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GrdSrcFile.ColumnHeadersHeight = 24
        Me.GrdSrcFile.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GrdSrcFile.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ClFileNo, Me.ClFileName, Me.ClFilePos, Me.ClFileMsg})
        Me.GrdSrcFile.ContextMenuStrip = Me.PopsEdit
        Me.GrdSrcFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GrdSrcFile.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.GrdSrcFile.Location = New System.Drawing.Point(0, 0)
        Me.GrdSrcFile.Name = "GrdSrcFile"
        Me.GrdSrcFile.ReadOnly = True
        Me.GrdSrcFile.RowHeadersVisible = False
        Me.GrdSrcFile.RowTemplate.Height = 23
        Me.GrdSrcFile.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GrdSrcFile.ShowCellErrors = False
        Me.GrdSrcFile.ShowEditingIcon = False
        Me.GrdSrcFile.ShowRowErrors = False
        Me.GrdSrcFile.Size = New System.Drawing.Size(192, 173)
        Me.GrdSrcFile.TabIndex = 1
        '
        'ClFileNo
        '
        Me.ClFileNo.DataPropertyName = "FileNo"
        Me.ClFileNo.Frozen = True
        Me.ClFileNo.HeaderText = "序号"
        Me.ClFileNo.Name = "ClFileNo"
        Me.ClFileNo.ReadOnly = True
        '
        'ClFileName
        '
        Me.ClFileName.DataPropertyName = "FileName"
        Me.ClFileName.HeaderText = "文件名称"
        Me.ClFileName.Name = "ClFileName"
        Me.ClFileName.ReadOnly = True
        '
        'ClFilePos
        '
        Me.ClFilePos.DataPropertyName = "FilePos"
        Me.ClFilePos.HeaderText = "位置关系"
        Me.ClFilePos.Name = "ClFilePos"
        Me.ClFilePos.ReadOnly = True
        '
        'ClFileMsg
        '
        Me.ClFileMsg.DataPropertyName = "FileMsg"
        Me.ClFileMsg.HeaderText = "说明"
        Me.ClFileMsg.Name = "ClFileMsg"
        Me.ClFileMsg.ReadOnly = True
        '
        'PopsEdit
        '
        Me.PopsEdit.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.PopsEdit.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PopsEdit.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.PopsEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuEditCopy, Me.MnuEditPaste, Me.MnuEditClear})
        Me.PopsEdit.Name = "MnuBkEdit"
        Me.PopsEdit.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.PopsEdit.Size = New System.Drawing.Size(249, 104)
        '
        'MnuEditCopy
        '
        Me.MnuEditCopy.Image = CType(resources.GetObject("MnuEditCopy.Image"), System.Drawing.Image)
        Me.MnuEditCopy.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MnuEditCopy.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuEditCopy.Name = "MnuEditCopy"
        Me.MnuEditCopy.Size = New System.Drawing.Size(248, 26)
        Me.MnuEditCopy.Text = "复制当前源文件位置关系(&C)"
        '
        'MnuEditPaste
        '
        Me.MnuEditPaste.Image = CType(resources.GetObject("MnuEditPaste.Image"), System.Drawing.Image)
        Me.MnuEditPaste.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MnuEditPaste.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuEditPaste.Name = "MnuEditPaste"
        Me.MnuEditPaste.Size = New System.Drawing.Size(248, 26)
        Me.MnuEditPaste.Text = "粘贴位置关系到选中的源文件(&P)"
        '
        'MnuEditClear
        '
        Me.MnuEditClear.Image = CType(resources.GetObject("MnuEditClear.Image"), System.Drawing.Image)
        Me.MnuEditClear.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MnuEditClear.ImageTransparentColor = System.Drawing.Color.White
        Me.MnuEditClear.Name = "MnuEditClear"
        Me.MnuEditClear.Size = New System.Drawing.Size(248, 26)
        Me.MnuEditClear.Text = "清除选中的源文件的位置关系(&T)"
        '
        'FrmSrcFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(192, 173)
        Me.Controls.Add(Me.GrdSrcFile)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(200, 200)
        Me.Name = "FrmSrcFile"
        Me.ShowInTaskbar = False
        Me.Text = "源文件"
        CType(Me.GrdSrcFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PopsEdit.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents GrdSrcFile As System.Windows.Forms.DataGridView
    Public WithEvents PopsEdit As System.Windows.Forms.ContextMenuStrip
    Public WithEvents MnuEditClear As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuEditCopy As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuEditPaste As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ClFileNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents ClFileName As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents ClFilePos As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents ClFileMsg As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
