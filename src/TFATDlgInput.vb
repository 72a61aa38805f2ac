' A prompt-and-text-box input dialog. The caller sets InputStr, DlgTitle, MsgPrompt and MsgIcon
' before showing it, and the Load handler copies them into the controls through InitMe. InitMe
' then sizes and centres the form to fit the prompt with FitToDisplay, and only after that adds
' the OK and Cancel buttons with CreateMsgButtons. Those buttons are centred on PnlButtons as it
' is sized at that moment. Leaving through Esc, Enter or a button copies the text box back into
' InputStr and sets ExitCode, which the caller reads after the form closes.
Option Explicit On

Friend Class TFATDlgInput
    Public InputStr As String = ""
    Public DlgTitle As String = ""
    Public MsgPrompt As String = ""
    Public MsgIcon As ClsMain.EnumMsgIcon = ClsMain.EnumMsgIcon.IconNone '图标

    ''' <summary>
    ''' Only the key and button handlers change this field, so closing the window any other way
    ''' leaves ExitByCancel and leaves InputStr as the caller set it.
    ''' </summary>
    Public ExitCode As ClsMain.EnumDlgExitCode = ClsMain.EnumDlgExitCode.ExitByCancel '退出码
    '消息按钮尺寸，长宽
    Private Const CBtnW As Integer = 80
    Private Const CBtnH As Integer = 26
    ''' <summary>
    ''' This gap is used both when working out the buttons' total width and as the step between one
    ''' button and the next.
    ''' </summary>
    Private Const CBtnSep As Integer = 2 '消息按钮间隔: 2象素

    '窗口初始化
    Private Sub InitMe()
        Me.Text = DlgTitle
        TxtInputStr.Text = InputStr

        Select Case MsgIcon
            Case ClsMain.EnumMsgIcon.IconNone
                PnlMsgIcon.Visible = False
                PicMsgIcon.Image = Nothing
            Case Else
                PnlMsgIcon.Visible = True
                ' The enum's integer value is used directly as the image list index, so ImglIcons
                ' needs an image at that index for every icon other than IconNone.
                PicMsgIcon.Image = ImglIcons.Images.Item(CInt(MsgIcon))
        End Select
        PnlVirtualIcon.Visible = PnlMsgIcon.Visible '虚拟图标

        LblMsgPrompt.Text = MsgPrompt

        ' Selecting the preset text lets the user replace it by just typing.
        TxtInputStr.SelectAll()

        FitToDisplay() '根据图片、文本调整窗体大小
        CreateMsgButtons()

        ClsMain.p0VBBeep("")
    End Sub
    '反初始化
    Private Sub DeInitMe()
    End Sub

    '窗体载入
    Private Sub TFATDlgInput_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '界面初始化
        InitMe()
    End Sub


    '窗口释放
    Private Sub TFATDlgInput_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        '界面反初始化
        DeInitMe()
    End Sub

    '处理ESC按键
    Private Sub TFATDlgInput_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Select Case e.KeyChar
            ' Esc and Enter both copy the typed text back; they differ only in the exit code.
            ' Setting Handled keeps the character from being processed further.
            Case ChrW(27) '处理ESC事件
                e.Handled = True
                InputStr = TxtInputStr.Text
                ExitCode = ClsMain.EnumDlgExitCode.ExitByCancel
                Me.Close()
            Case ChrW(13) '处理CR事件
                e.Handled = True
                InputStr = TxtInputStr.Text
                ExitCode = ClsMain.EnumDlgExitCode.ExitByOk
                Me.Close()
        End Select
    End Sub


    '设置窗体大小，最大化充分显示
    Private Sub FitToDisplay()
        Dim VTextLines() As String = Nothing
        Dim VI As Integer = 0
        Dim VSize As SizeF
        Dim VLeft As Integer = 0
        Dim VTop As Integer = 0
        Dim VG As Graphics = Nothing
        Dim VMaxLineWidth As Integer
        Dim VMaxWorkAreaWidth As Integer
        Dim VWidth1, VHeight1 As Integer
        Dim VMaxWorkAreaHeight As Integer
        Dim VNeedHeight As Integer
        Dim VStringFormat As StringFormat = Nothing
        Dim VCharsFitted As Integer
        Dim VLinesFilled As Integer

        '计算文本中最长的行高度、宽度
        VG = LblMsgPrompt.CreateGraphics '创建临时的图形上下文
        ' Split always returns at least one element, even for empty text, so VTextLines(0) below
        ' is valid. Lines broken by a bare LF stay as one line here.
        VTextLines = Split(LblMsgPrompt.Text, vbCrLf) '解析行
        '第一行
        VSize = VG.MeasureString(VTextLines(0), LblMsgPrompt.Font) '行的大小
        VMaxLineWidth = CInt(VSize.Width) '最大宽度
        For VI = 0 To VTextLines.Length - 1
            VSize = VG.MeasureString(VTextLines(VI), LblMsgPrompt.Font) '行的大小
            If VSize.Width > VMaxLineWidth Then
                VMaxLineWidth = CInt(VSize.Width)
            End If
        Next
        VG.Dispose() '释放临时的图形上下文
        VG = Nothing

        '获得工作区域大小
        '宽度
        VMaxWorkAreaWidth = CInt(Screen.PrimaryScreen.WorkingArea.Width * 2 / 3) '不能大于屏幕工作区域的2/3
        VMaxWorkAreaWidth = CInt(VMaxWorkAreaWidth - TbpMain.ColumnStyles.Item(0).Width) '减去列0宽度
        VMaxWorkAreaWidth = CInt(VMaxWorkAreaWidth - TbpMain.ColumnStyles.Item(2).Width) '减去列2宽度
        VMaxWorkAreaWidth = VMaxWorkAreaWidth - CInt(IIf(PicMsgIcon.Image IsNot Nothing, PnlMsgIcon.Width, 0)) + 20 '减去图标宽度，余量

        '根据最长行与工作区域大小，计算需要的大小
        Select Case VMaxLineWidth <= LblMsgPrompt.Width '不需要调整大小
            Case True
                If InStr(LblMsgPrompt.Text, vbCrLf) > 0 Then
                    LblMsgPrompt.TextAlign = ContentAlignment.MiddleLeft
                Else
                    LblMsgPrompt.TextAlign = ContentAlignment.MiddleCenter
                End If
            Case Else
                Select Case VMaxLineWidth <= VMaxWorkAreaWidth '可以调整宽度，大小不应超过最大工作区域
                    Case True
                        VWidth1 = VMaxLineWidth
                        VWidth1 = CInt(VWidth1 + TbpMain.ColumnStyles.Item(0).Width)
                        VWidth1 = CInt(VWidth1 + TbpMain.ColumnStyles.Item(2).Width)
                        VWidth1 = VWidth1 + CInt(IIf(PicMsgIcon.Image IsNot Nothing, PnlMsgIcon.Width, 0)) + 20
                        Me.ClientSize = New System.Drawing.Size(VWidth1, Me.ClientSize.Height)
                    Case Else
                        Me.Width = VMaxWorkAreaWidth
                End Select
                LblMsgPrompt.TextAlign = ContentAlignment.MiddleLeft
        End Select

        '设置每行的对齐方式，如果是左对齐，则在行首增加空白
        Select Case LblMsgPrompt.TextAlign
            Case ContentAlignment.MiddleLeft
                For VI = 0 To VTextLines.Length - 1
                    ' Each line is trimmed first. Left-aligned lines then get four leading spaces,
                    ' so the text measured below is the padded text.
                    VTextLines(VI) = Space(4) + Trim(VTextLines(VI))
                Next
                LblMsgPrompt.Text = Join(VTextLines, vbCrLf)
            Case Else
                For VI = 0 To VTextLines.Length - 1
                    VTextLines(VI) = Trim(VTextLines(VI))
                Next
                LblMsgPrompt.Text = Join(VTextLines, vbCrLf)
        End Select
        VTextLines = Nothing

        '计算文本的行数，与行高度，是否需要调整高度
        '获得工作区域大小
        '高度
        VMaxWorkAreaHeight = CInt(Screen.PrimaryScreen.WorkingArea.Height * 2 / 3) '不能大于屏幕工作区域的2/3
        '根据文本的行数、行高，与工作区域大小，计算需要大小
        '计算文本的行数，行高
        VG = LblMsgPrompt.CreateGraphics '创建临时的图形上下文
        VTextLines = Split(LblMsgPrompt.Text, vbCrLf) '解析行
        '最大行高度
        For VI = 0 To VTextLines.Length - 1
            If Trim(VTextLines(VI)) <> "" Then
                VSize = VG.MeasureString(VTextLines(VI), LblMsgPrompt.Font) '行的大小
                VHeight1 = CInt(VSize.Height + 2)
                Exit For
            End If
        Next VI
        '文本总共占用行数
        VNeedHeight = 0
        For VI = 0 To VTextLines.Length - 1
            VSize = New SizeF(LblMsgPrompt.Width, VMaxWorkAreaHeight)
            ' Each line is measured inside the label's current width to learn how many wrapped
            ' lines it fills. A line that reports zero lines filled is still counted as one. For
            ' example, 3 wrapped lines at height 20 add 3*(20+2)=66.
            VSize = VG.MeasureString(VTextLines(VI), LblMsgPrompt.Font, VSize, VStringFormat, VCharsFitted, VLinesFilled)
            VNeedHeight = VNeedHeight + IIf(VLinesFilled <= 0, 1, VLinesFilled) * (VHeight1 + 2) '行高
        Next
        VG.Dispose() '释放临时的图形上下文
        VG = Nothing
        VTextLines = Nothing

        ' The form only grows here; it is never shrunk when the text needs less height than the
        ' label has.
        Select Case VNeedHeight <= LblMsgPrompt.Height '不需要调整大小
            Case True
            Case Else
                '根据行数、行高，计算需要高度
                VHeight1 = VNeedHeight
                ' To get the outer height, the fixed heights of rows 0, 2, 3, 4 and 5 are added,
                ' then the non-client border (Height minus ClientSize.Height). The result is
                ' capped at two thirds of the working-area height.
                VHeight1 = CInt(VHeight1 + TbpMain.RowStyles.Item(0).Height)
                VHeight1 = CInt(VHeight1 + TbpMain.RowStyles.Item(2).Height)
                VHeight1 = CInt(VHeight1 + TbpMain.RowStyles.Item(3).Height)
                VHeight1 = CInt(VHeight1 + TbpMain.RowStyles.Item(4).Height)
                VHeight1 = CInt(VHeight1 + TbpMain.RowStyles.Item(5).Height)
                VHeight1 = VHeight1 + Me.Height - Me.ClientSize.Height
                Me.Height = CInt(IIf(VHeight1 >= VMaxWorkAreaHeight, VMaxWorkAreaHeight, VHeight1))
        End Select

        '设置窗体的位置，左右居中
        VLeft = CInt(Screen.PrimaryScreen.WorkingArea.Left + (Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2)
        Me.Left = VLeft

        '设置窗体的位置，上下居中
        VTop = CInt(Screen.PrimaryScreen.WorkingArea.Top + (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 2)
        Me.Top = VTop
    End Sub

    '创建消息窗口的按钮
    Private Sub CreateMsgButtons()
        Dim VI As Integer = 0
        '每个消息按钮的文字
        Dim VBBtnText As String = ""
        Dim VBBtnTexts() As String = Nothing
        Dim VBBtn As Windows.Forms.Button = Nothing
        Dim VBtnLeft As Integer = 0
        Dim VBtnTop As Integer = 0

        '设置变量的初始值
        VBBtnText = "确定(&O);取消(&C)" '消息的按钮
        VBBtnTexts = Split(VBBtnText, ";")

        ' The buttons sit at the bottom of PnlButtons.
        VBtnTop = PnlButtons.Height - CBtnH '垂直方向，上对齐
        ' For example, with a panel width of 300 the row is 2*80+1*2=162 wide, so it starts at
        ' (300-162)/2=69, and the second button starts at 69+82=151.
        VBtnLeft = CInt((PnlButtons.Width - (VBBtnTexts.Length * CBtnW + (VBBtnTexts.Length - 1) * CBtnSep)) / 2) '水平方向，水平居中，按钮的起始位置
        For VI = 0 To VBBtnTexts.Length - 1
            VBBtn = New Windows.Forms.Button '新建按钮
            VBBtn.Visible = True
            VBBtn.Left = VBtnLeft
            VBBtn.Top = VBtnTop
            VBBtn.Text = Trim(VBBtnTexts(VI)) '按钮文字
            VBBtn.Tag = Choose(VI + 1, ClsMain.EnumDlgExitCode.ExitByOk, ClsMain.EnumDlgExitCode.ExitByCancel) '按钮标记
            PnlButtons.Controls.Add(VBBtn) '添加按钮
            '设置按钮事件处理
            AddHandler VBBtn.Click, AddressOf MsgButtonClick
            VBBtn = Nothing

            VBtnLeft = VBtnLeft + CBtnW + CBtnSep
        Next
    End Sub

    '消息对话框按钮处理
    Private Sub MsgButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        InputStr = TxtInputStr.Text

        ' The Tag holds the exit code set in CreateMsgButtons; it is turned back into an integer
        ' here before being assigned.
        ExitCode = CInt(Val((CType(sender, Windows.Forms.Button)).Tag))
        Me.Close()
    End Sub
End Class
