Friend Class TFATDlgAlert
    Public DlgTitle As String = ""
    Public MsgPrompt As String = ""
    Public MsgButtons As String = ""
    Public MsgIcon As ClsMain.EnumMsgIcon = ClsMain.EnumMsgIcon.IconNone
    Public DefFocusIndex As Integer = 1
    Public ExitCode As Integer = 0

    Private Const CBtnW As Integer = 80
    Private Const CBtnH As Integer = 26
    Private Const CBtnSep As Integer = 2

    Private Sub InitMe()
        Me.Text = DlgTitle

        With MsgIcon
            If .Equals(ClsMain.EnumMsgIcon.IconNone) Then
                PnlMsgIcon.Visible = False
                PicMsgIcon.Image = Nothing
            Else
                PnlMsgIcon.Visible = True
                ' The enum value is used directly as the image list index, so its values must
                ' follow the order of the four images in ImglIcons.
                PicMsgIcon.Image = ImglIcons.Images(MsgIcon)
            End If
        End With

        LblMsgPrompt.Text = MsgPrompt

        FitToDisplay()

        ' Buttons are centred on the PnlButtons width, so they must be created after FitToDisplay
        ' has resized the form.
        CreateMsgButtons()

        ClsMain.p0VBBeep("")

        ' The button whose Tag equals DefFocusIndex gets TabIndex 10 + i and the others get 100 +
        ' i, so it comes first in the tab order.
        SetButtonsTabIndex()
    End Sub

    Private Sub DeInitMe()
    End Sub

    Private Sub TFATDlgAlert_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        DeInitMe()
    End Sub

    Private Sub TFATDlgAlert_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        InitMe()
    End Sub

    Private Sub TFATDlgAlert_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' KeyPreview lets the form see Escape before the focused button. Escape returns 0, which
        ' no button uses because button numbers start at 1.
        If e.KeyChar = ChrW(27) Then
            e.Handled = False

            Me.ExitCode = 0
            Me.Close()
        End If
    End Sub

    Private Sub FitToDisplay()
        Dim arrS() As String = Nothing
        Dim CH, CW As Integer
        Dim i, m, n, o, p, q As Integer
        Dim GX As Graphics
        Dim SZ As SizeF
        Dim TF As StringFormat
        Dim iPos As Integer = 0
        Dim iTmp As Integer = 0

        i = 0
        GX = Nothing

        m = 0
        n = 0
        o = 0
        p = 0
        q = 0
        TF = Nothing
        CH = 0
        CW = 0

        GX = LblMsgPrompt.CreateGraphics

        arrS = Split(LblMsgPrompt.Text, vbNewLine)

        ' Split always returns at least one element, so arrS(0) exists even for an empty prompt.
        SZ = GX.MeasureString(arrS(0), LblMsgPrompt.Font)
        p = SZ.Width
        For i = 0 To arrS.Length - 1 Step 1
            SZ = GX.MeasureString(arrS(i), LblMsgPrompt.Font)
            If SZ.Width > p Then
                p = SZ.Width
            End If
        Next i

        GX.Dispose()
        GX = Nothing

        ' Width limit example: a 1920-wide work area gives 1280 - 10 - 10 - 38 + 20 = 1242 with an
        ' icon.
        m = Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width * 2 / 3

        m = m - TbpMain.ColumnStyles(0).Width
        m = m - TbpMain.ColumnStyles(2).Width

        m = m - IIf(Not PicMsgIcon.Image Is Nothing, PnlMsgIcon.Width, 0) + 20

        Select Case p <= LblMsgPrompt.Width
            Case True
                If InStr(LblMsgPrompt.Text, vbNewLine) > 0 Then
                    LblMsgPrompt.TextAlign = ContentAlignment.MiddleLeft
                Else
                    LblMsgPrompt.TextAlign = ContentAlignment.MiddleCenter
                End If

            Case Else
                Select Case p <= m
                    Case True
                        q = p
                        q = q + TbpMain.ColumnStyles(0).Width
                        q = q + TbpMain.ColumnStyles(2).Width

                        q = q + IIf(Not PicMsgIcon.Image Is Nothing, PnlMsgIcon.Width, 0) + 20

                        Me.ClientSize = New Size(q, ClientSize.Height)
                    Case Else
                        ' Text wider than the limit is capped here and wraps. Me.Width includes
                        ' the border, while the branch above sets ClientSize.
                        Me.Width = m
                End Select

                LblMsgPrompt.TextAlign = ContentAlignment.MiddleLeft
        End Select

        Select Case LblMsgPrompt.TextAlign
            Case ContentAlignment.MiddleLeft
                For i = 0 To arrS.Length - 1 Step 1
                    arrS(i) = Space(4) & Trim(arrS(i))
                Next i

                LblMsgPrompt.Text = Join(arrS, vbNewLine)
            Case Else
                For i = 0 To arrS.Length - 1 Step 1
                    arrS(i) = Trim(arrS(i))
                Next i

                LblMsgPrompt.Text = Join(arrS, vbNewLine)
        End Select

        arrS = Nothing

        n = Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height * 2 / 3

        GX = LblMsgPrompt.CreateGraphics

        arrS = Split(LblMsgPrompt.Text, vbNewLine)

        For i = 0 To arrS.Length - 1 Step 1
            Select Case Trim(arrS(i)).Equals("")
                Case False
                    SZ = GX.MeasureString(arrS(i), LblMsgPrompt.Font)
                    ' Line height comes from the first non-blank line. If every line is blank, o
                    ' stays 0.
                    o = SZ.Height + 2
                    Exit For
                Case Else
            End Select

        Next i

        iTmp = 0
        For i = 0 To arrS.Length - 1 Step 1
            SZ = New SizeF(LblMsgPrompt.Width, n)
            SZ = GX.MeasureString(arrS(i), LblMsgPrompt.Font, SZ, TF, _
            CH, CW)

            iTmp = iTmp + IIf((CW <= 0), 1, CW) * (o + 2)
        Next i

        GX.Dispose()
        GX = Nothing

        arrS = Nothing

        ' The height only grows. Rows 0, 2 and 3 add 42, and the result is capped at two thirds of
        ' the work-area height.
        Select Case iTmp <= LblMsgPrompt.Height
            Case True
            Case Else
                o = iTmp
                o = o + TbpMain.RowStyles(0).Height
                o = o + TbpMain.RowStyles(2).Height
                o = o + TbpMain.RowStyles(3).Height
                o = o + Me.Height - Me.ClientSize.Height

                Me.Height = IIf(o >= n, n, o)
        End Select

        iPos = Screen.PrimaryScreen.WorkingArea.Left + (Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2
        Me.Left = iPos
        iPos = Screen.PrimaryScreen.WorkingArea.Top + (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 2
        Me.Top = iPos
    End Sub

    Private Sub CreateMsgButtons()
        Dim ArrBtns() As String
        Dim i As Integer = 0
        Dim L, T As Integer
        Dim NewBtn As System.Windows.Forms.Button
        Dim BtnText As String = ""

        ArrBtns = Nothing
        NewBtn = Nothing

        L = 0
        T = 0

        BtnText = MsgButtons

        ' Each ";" segment becomes a button, including empty ones. An empty MsgButtons gives one
        ' default button.
        BtnText = IIf(BtnText = "", "确定", BtnText)

        ArrBtns = Split(BtnText, ";")

        T = PnlButtons.Height - CBtnH
        ' For example, two buttons on a 441-wide panel: (441 - 162) / 2 = 139.5, which is stored
        ' as 140.
        L = (PnlButtons.Width - (ArrBtns.Length * CBtnW + (ArrBtns.Length - 1) * CBtnSep)) / 2
        For i = 0 To ArrBtns.Length - 1 Step 1
            NewBtn = New System.Windows.Forms.Button()

            NewBtn.Visible = True
            NewBtn.Left = L
            NewBtn.Top = T
            NewBtn.Tag = i + 1
            NewBtn.Text = Trim(ArrBtns(i))

            PnlButtons.Controls.Add(NewBtn)
            AddHandler NewBtn.Click, AddressOf MsgButtonClick
            NewBtn = Nothing

            L = L + CBtnW + CBtnSep
        Next i
    End Sub

    Private Sub MsgButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ExitCode = Val(CType(sender, System.Windows.Forms.Button).Tag)

        Me.Close()
    End Sub

    Private Sub SetButtonsTabIndex()
        Dim MyButton As System.Windows.Forms.Button = Nothing
        Dim i As Integer
        i = 0

        i = 1

        For Each MyButton In PnlButtons.Controls
            If Val(MyButton.Tag) = Me.DefFocusIndex Then
                MyButton.TabIndex = 10 + i
            Else
                MyButton.TabIndex = 100 + i
            End If
        Next
    End Sub
End Class
