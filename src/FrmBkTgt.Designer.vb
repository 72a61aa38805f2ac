<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBkTgt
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
      Me.components = New System.ComponentModel.Container()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBkTgt))
      Me.BkMain = New SpreadsheetGear.Windows.Forms.WorkbookView()
      Me.PopsEdit = New System.Windows.Forms.ContextMenuStrip(Me.components)
      Me.MnuEditCopy = New System.Windows.Forms.ToolStripMenuItem()
      Me.MnuEditPaste = New System.Windows.Forms.ToolStripMenuItem()
      Me.MnuEditClear = New System.Windows.Forms.ToolStripMenuItem()
      Me.BkfMain = New SpreadsheetGear.Windows.Forms.FormulaBar()
      Me.PopsEdit.SuspendLayout()
      Me.SuspendLayout()
      '
      'BkMain
      '
      Me.BkMain.AllowEditCommands = False
      Me.BkMain.AllowRangeExplorer = False
      Me.BkMain.AllowShapeExplorer = False
      Me.BkMain.AllowWorkbookDesigner = False
      Me.BkMain.AllowWorkbookExplorer = False
      Me.BkMain.ContextMenuStrip = Me.PopsEdit
      Me.BkMain.Dock = System.Windows.Forms.DockStyle.Fill
      Me.BkMain.Location = New System.Drawing.Point(0, 26)
      Me.BkMain.Name = "BkMain"
      Me.BkMain.Size = New System.Drawing.Size(292, 147)
      Me.BkMain.TabIndex = 2
      Me.BkMain.WorkbookSetState = resources.GetString("BkMain.WorkbookSetState")
      '
      'PopsEdit
      '
      Me.PopsEdit.BackColor = System.Drawing.SystemColors.ButtonFace
      Me.PopsEdit.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.PopsEdit.ImageScalingSize = New System.Drawing.Size(20, 20)
      Me.PopsEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuEditCopy, Me.MnuEditPaste, Me.MnuEditClear})
      Me.PopsEdit.Name = "MnuBkEdit"
      Me.PopsEdit.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
      Me.PopsEdit.Size = New System.Drawing.Size(177, 104)
      '
      'MnuEditCopy
      '
      Me.MnuEditCopy.Image = CType(resources.GetObject("MnuEditCopy.Image"), System.Drawing.Image)
      Me.MnuEditCopy.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
      Me.MnuEditCopy.ImageTransparentColor = System.Drawing.Color.White
      Me.MnuEditCopy.Name = "MnuEditCopy"
      Me.MnuEditCopy.Size = New System.Drawing.Size(176, 26)
      Me.MnuEditCopy.Text = "复制单元格内容(&C)"
      '
      'MnuEditPaste
      '
      Me.MnuEditPaste.Image = CType(resources.GetObject("MnuEditPaste.Image"), System.Drawing.Image)
      Me.MnuEditPaste.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
      Me.MnuEditPaste.ImageTransparentColor = System.Drawing.Color.White
      Me.MnuEditPaste.Name = "MnuEditPaste"
      Me.MnuEditPaste.Size = New System.Drawing.Size(176, 26)
      Me.MnuEditPaste.Text = "粘贴单元格内容(&P)"
      '
      'MnuEditClear
      '
      Me.MnuEditClear.Image = CType(resources.GetObject("MnuEditClear.Image"), System.Drawing.Image)
      Me.MnuEditClear.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
      Me.MnuEditClear.ImageTransparentColor = System.Drawing.Color.White
      Me.MnuEditClear.Name = "MnuEditClear"
      Me.MnuEditClear.Size = New System.Drawing.Size(176, 26)
      Me.MnuEditClear.Text = "清除单元格内容(&T)"
      '
      'BkfMain
      '
      Me.BkfMain.Dock = System.Windows.Forms.DockStyle.Top
      Me.BkfMain.Location = New System.Drawing.Point(0, 0)
      Me.BkfMain.Name = "BkfMain"
      Me.BkfMain.Size = New System.Drawing.Size(292, 26)
      Me.BkfMain.TabIndex = 1
      Me.BkfMain.TabStop = False
      '
      'FrmBkTgt
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(292, 173)
      Me.Controls.Add(Me.BkMain)
      Me.Controls.Add(Me.BkfMain)
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.MinimumSize = New System.Drawing.Size(300, 200)
      Me.Name = "FrmBkTgt"
      Me.ShowInTaskbar = False
      Me.Text = "目标工作簿"
      Me.PopsEdit.ResumeLayout(False)
      Me.ResumeLayout(False)

   End Sub

   Public WithEvents BkMain As SpreadsheetGear.Windows.Forms.WorkbookView
   Public WithEvents BkfMain As SpreadsheetGear.Windows.Forms.FormulaBar
   Public WithEvents PopsEdit As System.Windows.Forms.ContextMenuStrip
   Public WithEvents MnuEditClear As System.Windows.Forms.ToolStripMenuItem
   Public WithEvents MnuEditCopy As System.Windows.Forms.ToolStripMenuItem
   Public WithEvents MnuEditPaste As System.Windows.Forms.ToolStripMenuItem
End Class
