<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TFATDlgAlert
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TFATDlgAlert))
        Me.ImglIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.TbpMain = New System.Windows.Forms.TableLayoutPanel
        Me.PnlMsg = New System.Windows.Forms.Panel
        Me.PnlMsgPrompt = New System.Windows.Forms.Panel
        Me.LblMsgPrompt = New System.Windows.Forms.Label
        Me.PnlMsgIcon = New System.Windows.Forms.Panel
        Me.PicMsgIcon = New System.Windows.Forms.PictureBox
        Me.PnlButtons = New System.Windows.Forms.Panel
        Me.TbpMain.SuspendLayout()
        Me.PnlMsg.SuspendLayout()
        Me.PnlMsgPrompt.SuspendLayout()
        Me.PnlMsgIcon.SuspendLayout()
        CType(Me.PicMsgIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImglIcons
        '
        Me.ImglIcons.ImageStream = CType(resources.GetObject("ImglIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImglIcons.TransparentColor = System.Drawing.Color.White
        Me.ImglIcons.Images.SetKeyName(0, "2.bmp")
        Me.ImglIcons.Images.SetKeyName(1, "4.bmp")
        Me.ImglIcons.Images.SetKeyName(2, "1.bmp")
        Me.ImglIcons.Images.SetKeyName(3, "3.bmp")
        '
        'TbpMain
        '
        Me.TbpMain.ColumnCount = 3
        Me.TbpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TbpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TbpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TbpMain.Controls.Add(Me.PnlMsg, 1, 1)
        Me.TbpMain.Controls.Add(Me.PnlButtons, 1, 2)
        Me.TbpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TbpMain.Location = New System.Drawing.Point(0, 0)
        Me.TbpMain.Name = "TbpMain"
        Me.TbpMain.RowCount = 4
        Me.TbpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TbpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TbpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TbpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TbpMain.Size = New System.Drawing.Size(467, 145)
        Me.TbpMain.TabIndex = 0
        '
        'PnlMsg
        '
        Me.PnlMsg.Controls.Add(Me.PnlMsgPrompt)
        Me.PnlMsg.Controls.Add(Me.PnlMsgIcon)
        Me.PnlMsg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlMsg.Location = New System.Drawing.Point(13, 8)
        Me.PnlMsg.Name = "PnlMsg"
        Me.PnlMsg.Size = New System.Drawing.Size(441, 97)
        Me.PnlMsg.TabIndex = 0
        '
        'PnlMsgPrompt
        '
        Me.PnlMsgPrompt.Controls.Add(Me.LblMsgPrompt)
        Me.PnlMsgPrompt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlMsgPrompt.Location = New System.Drawing.Point(38, 0)
        Me.PnlMsgPrompt.Name = "PnlMsgPrompt"
        Me.PnlMsgPrompt.Size = New System.Drawing.Size(403, 97)
        Me.PnlMsgPrompt.TabIndex = 1
        '
        'LblMsgPrompt
        '
        Me.LblMsgPrompt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblMsgPrompt.Location = New System.Drawing.Point(0, 0)
        Me.LblMsgPrompt.Name = "LblMsgPrompt"
        Me.LblMsgPrompt.Size = New System.Drawing.Size(403, 97)
        Me.LblMsgPrompt.TabIndex = 0
        Me.LblMsgPrompt.Text = "Prompt Message!"
        Me.LblMsgPrompt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PnlMsgIcon
        '
        Me.PnlMsgIcon.Controls.Add(Me.PicMsgIcon)
        Me.PnlMsgIcon.Dock = System.Windows.Forms.DockStyle.Left
        Me.PnlMsgIcon.Location = New System.Drawing.Point(0, 0)
        Me.PnlMsgIcon.Name = "PnlMsgIcon"
        Me.PnlMsgIcon.Size = New System.Drawing.Size(38, 97)
        Me.PnlMsgIcon.TabIndex = 0
        '
        'PicMsgIcon
        '
        Me.PicMsgIcon.Location = New System.Drawing.Point(0, 5)
        Me.PicMsgIcon.Name = "PicMsgIcon"
        Me.PicMsgIcon.Size = New System.Drawing.Size(38, 47)
        Me.PicMsgIcon.TabIndex = 0
        Me.PicMsgIcon.TabStop = False
        '
        'PnlButtons
        '
        Me.PnlButtons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlButtons.Location = New System.Drawing.Point(13, 111)
        Me.PnlButtons.Name = "PnlButtons"
        Me.PnlButtons.Size = New System.Drawing.Size(441, 26)
        Me.PnlButtons.TabIndex = 1
        '
        'TFATDlgAlert
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(467, 145)
        Me.Controls.Add(Me.TbpMain)
        Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TFATDlgAlert"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "提示"
        Me.TbpMain.ResumeLayout(False)
        Me.PnlMsg.ResumeLayout(False)
        Me.PnlMsgPrompt.ResumeLayout(False)
        Me.PnlMsgIcon.ResumeLayout(False)
        CType(Me.PicMsgIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents ImglIcons As System.Windows.Forms.ImageList
    Public WithEvents TbpMain As System.Windows.Forms.TableLayoutPanel
    Public WithEvents PnlMsg As System.Windows.Forms.Panel
    Public WithEvents PnlMsgPrompt As System.Windows.Forms.Panel
    Public WithEvents LblMsgPrompt As System.Windows.Forms.Label
    Public WithEvents PnlMsgIcon As System.Windows.Forms.Panel
    Public WithEvents PicMsgIcon As System.Windows.Forms.PictureBox
    Public WithEvents PnlButtons As System.Windows.Forms.Panel
End Class
