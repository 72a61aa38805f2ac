Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TFATDlgInput
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TFATDlgInput))
        Me.ImglIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.TbpMain = New System.Windows.Forms.TableLayoutPanel
        Me.PnlMsg = New System.Windows.Forms.Panel
        Me.PnlMsgPrompt = New System.Windows.Forms.Panel
        Me.LblMsgPrompt = New System.Windows.Forms.Label
        Me.PnlMsgIcon = New System.Windows.Forms.Panel
        Me.PicMsgIcon = New System.Windows.Forms.PictureBox
        Me.PnlButtons = New System.Windows.Forms.Panel
        Me.PnlInputStr = New System.Windows.Forms.Panel
        Me.TxtInputStr = New System.Windows.Forms.TextBox
        Me.PnlVirtualIcon = New System.Windows.Forms.Panel
        Me.TbpMain.SuspendLayout()
        Me.PnlMsg.SuspendLayout()
        Me.PnlMsgPrompt.SuspendLayout()
        Me.PnlMsgIcon.SuspendLayout()
        CType(Me.PicMsgIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlInputStr.SuspendLayout()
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
        Me.TbpMain.Controls.Add(Me.PnlButtons, 1, 4)
        Me.TbpMain.Controls.Add(Me.PnlInputStr, 1, 2)
        Me.TbpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TbpMain.Location = New System.Drawing.Point(0, 0)
        Me.TbpMain.Name = "TbpMain"
        Me.TbpMain.RowCount = 6
        Me.TbpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TbpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TbpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TbpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TbpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TbpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TbpMain.Size = New System.Drawing.Size(407, 171)
        Me.TbpMain.TabIndex = 0
        '
        'PnlMsg
        '
        Me.PnlMsg.Controls.Add(Me.PnlMsgPrompt)
        Me.PnlMsg.Controls.Add(Me.PnlMsgIcon)
        Me.PnlMsg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlMsg.Location = New System.Drawing.Point(13, 8)
        Me.PnlMsg.Name = "PnlMsg"
        Me.PnlMsg.Size = New System.Drawing.Size(381, 86)
        Me.PnlMsg.TabIndex = 0
        '
        'PnlMsgPrompt
        '
        Me.PnlMsgPrompt.Controls.Add(Me.LblMsgPrompt)
        Me.PnlMsgPrompt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlMsgPrompt.Location = New System.Drawing.Point(38, 0)
        Me.PnlMsgPrompt.Name = "PnlMsgPrompt"
        Me.PnlMsgPrompt.Size = New System.Drawing.Size(343, 86)
        Me.PnlMsgPrompt.TabIndex = 1
        '
        'LblMsgPrompt
        '
        Me.LblMsgPrompt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblMsgPrompt.Location = New System.Drawing.Point(0, 0)
        Me.LblMsgPrompt.Name = "LblMsgPrompt"
        Me.LblMsgPrompt.Size = New System.Drawing.Size(343, 86)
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
        Me.PnlMsgIcon.Size = New System.Drawing.Size(38, 86)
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
        Me.PnlButtons.Location = New System.Drawing.Point(13, 137)
        Me.PnlButtons.Name = "PnlButtons"
        Me.PnlButtons.Size = New System.Drawing.Size(381, 26)
        Me.PnlButtons.TabIndex = 1
        '
        'PnlInputStr
        '
        Me.PnlInputStr.Controls.Add(Me.TxtInputStr)
        Me.PnlInputStr.Controls.Add(Me.PnlVirtualIcon)
        Me.PnlInputStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlInputStr.Location = New System.Drawing.Point(13, 100)
        Me.PnlInputStr.Name = "PnlInputStr"
        Me.PnlInputStr.Size = New System.Drawing.Size(381, 26)
        Me.PnlInputStr.TabIndex = 0
        '
        'TxtInputStr
        '
        Me.TxtInputStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtInputStr.Location = New System.Drawing.Point(38, 0)
        Me.TxtInputStr.Name = "TxtInputStr"
        Me.TxtInputStr.Size = New System.Drawing.Size(343, 21)
        Me.TxtInputStr.TabIndex = 0
        '
        'PnlVirtualIcon
        '
        Me.PnlVirtualIcon.Dock = System.Windows.Forms.DockStyle.Left
        Me.PnlVirtualIcon.Location = New System.Drawing.Point(0, 0)
        Me.PnlVirtualIcon.Name = "PnlVirtualIcon"
        Me.PnlVirtualIcon.Size = New System.Drawing.Size(38, 26)
        Me.PnlVirtualIcon.TabIndex = 1
        '
        'TFATDlgInput
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(407, 171)
        Me.Controls.Add(Me.TbpMain)
        Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TFATDlgInput"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "请输入"
        Me.TbpMain.ResumeLayout(False)
        Me.PnlMsg.ResumeLayout(False)
        Me.PnlMsgPrompt.ResumeLayout(False)
        Me.PnlMsgIcon.ResumeLayout(False)
        CType(Me.PicMsgIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlInputStr.ResumeLayout(False)
        Me.PnlInputStr.PerformLayout()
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
    Public WithEvents PnlInputStr As System.Windows.Forms.Panel
    Public WithEvents TxtInputStr As System.Windows.Forms.TextBox
    Public WithEvents PnlVirtualIcon As System.Windows.Forms.Panel
End Class
