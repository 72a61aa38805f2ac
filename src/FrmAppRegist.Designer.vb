<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAppRegist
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAppRegist))
        Me.CmdReturn = New System.Windows.Forms.Button
        Me.PicValnoDor = New System.Windows.Forms.PictureBox
        Me.PnlLine1 = New System.Windows.Forms.Panel
        Me.PnlLine2 = New System.Windows.Forms.Panel
        Me.TxtAppHardKey = New System.Windows.Forms.TextBox
        Me.LblAppRegistNo = New System.Windows.Forms.Label
        Me.TxtAppRegistCode = New System.Windows.Forms.TextBox
        Me.LblAppRegistCode = New System.Windows.Forms.Label
        Me.TxtAppNotes = New System.Windows.Forms.TextBox
        Me.CmdRegist = New System.Windows.Forms.Button
        Me.LblMsg = New System.Windows.Forms.Label
        Me.LblReadMe = New System.Windows.Forms.Label
        CType(Me.PicValnoDor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CmdReturn
        '
        Me.CmdReturn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdReturn.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CmdReturn.Location = New System.Drawing.Point(544, 290)
        Me.CmdReturn.Name = "CmdReturn"
        Me.CmdReturn.Size = New System.Drawing.Size(83, 29)
        Me.CmdReturn.TabIndex = 8
        Me.CmdReturn.Text = "返回(&X)"
        Me.CmdReturn.UseVisualStyleBackColor = True
        '
        'PicValnoDor
        '
        Me.PicValnoDor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicValnoDor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicValnoDor.Image = CType(resources.GetObject("PicValnoDor.Image"), System.Drawing.Image)
        Me.PicValnoDor.Location = New System.Drawing.Point(12, 11)
        Me.PicValnoDor.Name = "PicValnoDor"
        Me.PicValnoDor.Size = New System.Drawing.Size(214, 203)
        Me.PicValnoDor.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicValnoDor.TabIndex = 4
        Me.PicValnoDor.TabStop = False
        '
        'PnlLine1
        '
        Me.PnlLine1.BackColor = System.Drawing.Color.Black
        Me.PnlLine1.Location = New System.Drawing.Point(16, 282)
        Me.PnlLine1.Name = "PnlLine1"
        Me.PnlLine1.Size = New System.Drawing.Size(610, 1)
        Me.PnlLine1.TabIndex = 6
        '
        'PnlLine2
        '
        Me.PnlLine2.BackColor = System.Drawing.Color.White
        Me.PnlLine2.Location = New System.Drawing.Point(17, 283)
        Me.PnlLine2.Name = "PnlLine2"
        Me.PnlLine2.Size = New System.Drawing.Size(610, 1)
        Me.PnlLine2.TabIndex = 7
        '
        'TxtAppHardKey
        '
        Me.TxtAppHardKey.ForeColor = System.Drawing.Color.Red
        Me.TxtAppHardKey.Location = New System.Drawing.Point(436, 223)
        Me.TxtAppHardKey.Name = "TxtAppHardKey"
        Me.TxtAppHardKey.ReadOnly = True
        Me.TxtAppHardKey.Size = New System.Drawing.Size(190, 21)
        Me.TxtAppHardKey.TabIndex = 3
        Me.TxtAppHardKey.Text = "3601-4538-2495-1578"
        '
        'LblAppRegistNo
        '
        Me.LblAppRegistNo.AutoSize = True
        Me.LblAppRegistNo.Location = New System.Drawing.Point(15, 227)
        Me.LblAppRegistNo.Name = "LblAppRegistNo"
        Me.LblAppRegistNo.Size = New System.Drawing.Size(257, 12)
        Me.LblAppRegistNo.TabIndex = 2
        Me.LblAppRegistNo.Text = "软件注册标识号(此号发给［AppCopyrighter］)"
        '
        'TxtAppRegistCode
        '
        Me.TxtAppRegistCode.Location = New System.Drawing.Point(436, 250)
        Me.TxtAppRegistCode.Name = "TxtAppRegistCode"
        Me.TxtAppRegistCode.Size = New System.Drawing.Size(190, 21)
        Me.TxtAppRegistCode.TabIndex = 5
        '
        'LblAppRegistCode
        '
        Me.LblAppRegistCode.AutoSize = True
        Me.LblAppRegistCode.Location = New System.Drawing.Point(15, 254)
        Me.LblAppRegistCode.Name = "LblAppRegistCode"
        Me.LblAppRegistCode.Size = New System.Drawing.Size(269, 12)
        Me.LblAppRegistCode.TabIndex = 4
        Me.LblAppRegistCode.Text = "软件注册系列号(此号从［AppCopyrighter］获得)"
        '
        'TxtAppNotes
        '
        Me.TxtAppNotes.BackColor = System.Drawing.Color.White
        Me.TxtAppNotes.Location = New System.Drawing.Point(232, 28)
        Me.TxtAppNotes.Multiline = True
        Me.TxtAppNotes.Name = "TxtAppNotes"
        Me.TxtAppNotes.ReadOnly = True
        Me.TxtAppNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtAppNotes.Size = New System.Drawing.Size(396, 186)
        Me.TxtAppNotes.TabIndex = 1
        '
        'CmdRegist
        '
        Me.CmdRegist.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CmdRegist.Location = New System.Drawing.Point(457, 290)
        Me.CmdRegist.Name = "CmdRegist"
        Me.CmdRegist.Size = New System.Drawing.Size(83, 29)
        Me.CmdRegist.TabIndex = 7
        Me.CmdRegist.Text = "注册(&R)"
        Me.CmdRegist.UseVisualStyleBackColor = True
        '
        'LblMsg
        '
        Me.LblMsg.AutoSize = True
        Me.LblMsg.ForeColor = System.Drawing.Color.Red
        Me.LblMsg.Location = New System.Drawing.Point(13, 298)
        Me.LblMsg.Name = "LblMsg"
        Me.LblMsg.Size = New System.Drawing.Size(443, 12)
        Me.LblMsg.TabIndex = 9
        Me.LblMsg.Text = "说明：『软件注册标识号』、『软件注册系列号』请用手机短信、QQ、Email互通。"
        '
        'LblReadMe
        '
        Me.LblReadMe.BackColor = System.Drawing.Color.White
        Me.LblReadMe.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblReadMe.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LblReadMe.ForeColor = System.Drawing.Color.Red
        Me.LblReadMe.Location = New System.Drawing.Point(232, 11)
        Me.LblReadMe.Name = "LblReadMe"
        Me.LblReadMe.Size = New System.Drawing.Size(396, 16)
        Me.LblReadMe.TabIndex = 10
        Me.LblReadMe.Text = "◆◆◆ 请仔细阅读以下内容 ◆◆◆"
        Me.LblReadMe.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrmAppRegist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CmdReturn
        Me.ClientSize = New System.Drawing.Size(640, 330)
        Me.Controls.Add(Me.LblReadMe)
        Me.Controls.Add(Me.TxtAppNotes)
        Me.Controls.Add(Me.LblAppRegistCode)
        Me.Controls.Add(Me.TxtAppRegistCode)
        Me.Controls.Add(Me.LblAppRegistNo)
        Me.Controls.Add(Me.TxtAppHardKey)
        Me.Controls.Add(Me.PnlLine2)
        Me.Controls.Add(Me.PnlLine1)
        Me.Controls.Add(Me.PicValnoDor)
        Me.Controls.Add(Me.CmdReturn)
        Me.Controls.Add(Me.CmdRegist)
        Me.Controls.Add(Me.LblMsg)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAppRegist"
        Me.Padding = New System.Windows.Forms.Padding(9, 8, 9, 8)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "软件注册"
        CType(Me.PicValnoDor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents CmdReturn As System.Windows.Forms.Button
    Public WithEvents PicValnoDor As System.Windows.Forms.PictureBox
    Public WithEvents PnlLine1 As System.Windows.Forms.Panel
    Public WithEvents PnlLine2 As System.Windows.Forms.Panel
    Public WithEvents TxtAppHardKey As System.Windows.Forms.TextBox
    Public WithEvents LblAppRegistNo As System.Windows.Forms.Label
    Public WithEvents TxtAppRegistCode As System.Windows.Forms.TextBox
    Public WithEvents LblAppRegistCode As System.Windows.Forms.Label
    Public WithEvents TxtAppNotes As System.Windows.Forms.TextBox
    Public WithEvents CmdRegist As System.Windows.Forms.Button
    Public WithEvents LblMsg As System.Windows.Forms.Label
    Public WithEvents LblReadMe As System.Windows.Forms.Label
End Class
