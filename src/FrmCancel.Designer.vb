<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCancel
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCancel))
        Me.PnlT = New System.Windows.Forms.Panel
        Me.PnlL = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PnlR = New System.Windows.Forms.Panel
        Me.LblCancelMsg = New System.Windows.Forms.Label
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.PnlL.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PnlT
        '
        Me.PnlT.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlT.Location = New System.Drawing.Point(0, 0)
        Me.PnlT.Name = "PnlT"
        Me.PnlT.Size = New System.Drawing.Size(403, 20)
        Me.PnlT.TabIndex = 0
        '
        'PnlL
        '
        Me.PnlL.Controls.Add(Me.PictureBox1)
        Me.PnlL.Dock = System.Windows.Forms.DockStyle.Left
        Me.PnlL.Location = New System.Drawing.Point(0, 20)
        Me.PnlL.Name = "PnlL"
        Me.PnlL.Size = New System.Drawing.Size(50, 142)
        Me.PnlL.TabIndex = 1
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(3, 6)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(42, 41)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'PnlR
        '
        Me.PnlR.Dock = System.Windows.Forms.DockStyle.Right
        Me.PnlR.Location = New System.Drawing.Point(403, 0)
        Me.PnlR.Name = "PnlR"
        Me.PnlR.Size = New System.Drawing.Size(10, 162)
        Me.PnlR.TabIndex = 3
        '
        'LblCancelMsg
        '
        Me.LblCancelMsg.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblCancelMsg.Location = New System.Drawing.Point(50, 20)
        Me.LblCancelMsg.Name = "LblCancelMsg"
        Me.LblCancelMsg.Size = New System.Drawing.Size(353, 99)
        Me.LblCancelMsg.TabIndex = 4
        Me.LblCancelMsg.Text = "正在处理数据，请按[Esc]键活点击『中断』按钮中断操作！"
        Me.LblCancelMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CmdCancel.Location = New System.Drawing.Point(162, 122)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(100, 28)
        Me.CmdCancel.TabIndex = 5
        Me.CmdCancel.Text = "中断(&I)"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'TFBTFrmCancel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(413, 162)
        Me.ControlBox = False
        Me.Controls.Add(Me.LblCancelMsg)
        Me.Controls.Add(Me.PnlL)
        Me.Controls.Add(Me.PnlT)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.PnlR)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TFBTFrmCancel"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "中断"
        Me.TopMost = True
        Me.PnlL.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents PnlT As System.Windows.Forms.Panel
    Public WithEvents PnlL As System.Windows.Forms.Panel
    Public WithEvents PnlR As System.Windows.Forms.Panel
    Public WithEvents LblCancelMsg As System.Windows.Forms.Label
    Public WithEvents CmdCancel As System.Windows.Forms.Button
    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
