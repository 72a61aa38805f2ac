''' <summary>
''' Modal alert dialog. The caller fills the public fields, then shows the form. On Load, InitMe
''' applies the title, icon and prompt and calls FitToDisplay to resize and center the form around
''' the prompt. It then builds one button per semicolon-separated caption, beeps and moves the
''' default button to the front of the tab order. Clicking a button stores that button's 1-based
''' position in ExitCode and closes the form. Pressing Escape stores 0 and closes.
''' </summary>
Friend Class TFATDlgAlert
    Public DlgTitle As String = ""
    Public MsgPrompt As String = ""
    Public MsgButtons As String = ""
    Public MsgIcon As ClsMain.EnumMsgIcon = ClsMain.EnumMsgIcon.IconNone
    ''' <summary>
    ''' 1-based button position that SetButtonsTabIndex compares against each button's Tag to pick
    ''' the button that comes first in the tab order.
    ''' </summary>
    Public DefFocusIndex As Integer = 1
    ''' <summary>
    ''' Result read after the dialog closes: 0 when Escape closed it, otherwise the 1-based position
    ''' of the clicked button.
    ''' </summary>
    Public ExitCode As Integer = 0

    ''' <summary>
    ''' Button width, height and horizontal gap in pixels, used by CreateMsgButtons to place and
    ''' center the row of buttons.
    ''' </summary>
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
                ' The enum value itself is the index into ImglIcons.
                PicMsgIcon.Image = ImglIcons.Images(MsgIcon)
            End If
        End With

        LblMsgPrompt.Text = MsgPrompt

        ' Runs before CreateMsgButtons, so the buttons are centered on the PnlButtons width as it
        ' stands after any resize.
        FitToDisplay()

        CreateMsgButtons()

        ClsMain.p0VBBeep("")

        ' Must follow CreateMsgButtons because it walks the buttons that method adds.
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
        ' ChrW(27) is Escape, which closes the dialog with the same ExitCode 0 a caller gets when
        ' no button was chosen.
        If e.KeyChar = ChrW(27) Then
            e.Handled = False

            Me.ExitCode = 0
            Me.Close()
        End If
    End Sub

    Private Sub FitToDisplay()
        Dim TextLines() As String = Nothing
        Dim CharsFitted, LinesFilled As Integer
        Dim i, MaxWidth, MaxHeight, Height1, MaxLineWidth, Width1 As Integer
        Dim GX As Graphics
        Dim SZ As SizeF
        Dim StrFormat As StringFormat
        Dim iPos As Integer = 0
        Dim NeedHeight As Integer = 0

        i = 0
        GX = Nothing

        MaxWidth = 0
        MaxHeight = 0
        Height1 = 0
        MaxLineWidth = 0
        Width1 = 0
        StrFormat = Nothing
        CharsFitted = 0
        LinesFilled = 0

        GX = LblMsgPrompt.CreateGraphics

        TextLines = Split(LblMsgPrompt.Text, vbNewLine)

        ' Split always returns at least one element, so TextLines(0) exists even for an empty prompt.
        SZ = GX.MeasureString(TextLines(0), LblMsgPrompt.Font)
        MaxLineWidth = SZ.Width
        For i = 0 To TextLines.Length - 1 Step 1
            SZ = GX.MeasureString(TextLines(i), LblMsgPrompt.Font)
            If SZ.Width > MaxLineWidth Then
                MaxLineWidth = SZ.Width
            End If
        Next i

        GX.Dispose()
        GX = Nothing

        ' The form may be at most two thirds of the working area, for example 1280 on a 1920-wide
        ' screen, less the two side columns and the icon panel when an icon is shown, plus 20.
        MaxWidth = Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width * 2 / 3

        MaxWidth = MaxWidth - TbpMain.ColumnStyles(0).Width
        MaxWidth = MaxWidth - TbpMain.ColumnStyles(2).Width

        MaxWidth = MaxWidth - IIf(Not PicMsgIcon.Image Is Nothing, PnlMsgIcon.Width, 0) + 20

        ' If the widest line already fits the label, the form keeps its size; a multi-line prompt
        ' is left-aligned and a single line is centered.
        Select Case MaxLineWidth <= LblMsgPrompt.Width
            Case True
                If InStr(LblMsgPrompt.Text, vbNewLine) > 0 Then
                    LblMsgPrompt.TextAlign = ContentAlignment.MiddleLeft
                Else
                    LblMsgPrompt.TextAlign = ContentAlignment.MiddleCenter
                End If

            Case Else
                ' Otherwise the client area widens to fit the widest line exactly, or the form
                ' width is capped at MaxWidth, where long lines then wrap.
                Select Case MaxLineWidth <= MaxWidth
                    Case True
                        Width1 = MaxLineWidth
                        Width1 = Width1 + TbpMain.ColumnStyles(0).Width
                        Width1 = Width1 + TbpMain.ColumnStyles(2).Width

                        Width1 = Width1 + IIf(Not PicMsgIcon.Image Is Nothing, PnlMsgIcon.Width, 0) + 20

                        Me.ClientSize = New Size(Width1, ClientSize.Height)
                    Case Else
                        Me.Width = MaxWidth
                End Select

                LblMsgPrompt.TextAlign = ContentAlignment.MiddleLeft
        End Select

        Select Case LblMsgPrompt.TextAlign
            Case ContentAlignment.MiddleLeft
                For i = 0 To TextLines.Length - 1 Step 1
                    ' Left-aligned text is trimmed and then indented by four spaces.
                    TextLines(i) = Space(4) & Trim(TextLines(i))
                Next i

                LblMsgPrompt.Text = Join(TextLines, vbNewLine)
            Case Else
                For i = 0 To TextLines.Length - 1 Step 1
                    TextLines(i) = Trim(TextLines(i))
                Next i

                LblMsgPrompt.Text = Join(TextLines, vbNewLine)
        End Select

        TextLines = Nothing

        MaxHeight = Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height * 2 / 3

        GX = LblMsgPrompt.CreateGraphics

        ' Re-split because the lines were re-joined with new padding above.
        TextLines = Split(LblMsgPrompt.Text, vbNewLine)

        For i = 0 To TextLines.Length - 1 Step 1
            Select Case Trim(TextLines(i)).Equals("")
                Case False
                    SZ = GX.MeasureString(TextLines(i), LblMsgPrompt.Font)
                    ' Line height comes from the first non-blank line. If every line is blank, Height1
                    ' stays 0.
                    Height1 = SZ.Height + 2
                    Exit For
                Case Else
            End Select

        Next i

        NeedHeight = 0
        For i = 0 To TextLines.Length - 1 Step 1
            ' Measuring against the label width makes LinesFilled count wrapped rows, and a blank
            ' line still counts as one row.
            SZ = New SizeF(LblMsgPrompt.Width, MaxHeight)
            SZ = GX.MeasureString(TextLines(i), LblMsgPrompt.Font, SZ, StrFormat, _
            CharsFitted, LinesFilled)

            ' Example: with three lines, the second wrapping to two rows, and Height1 = 18,
            ' NeedHeight = (1+2+1)*(18+2) = 80.
            NeedHeight = NeedHeight + IIf((LinesFilled <= 0), 1, LinesFilled) * (Height1 + 2)
        Next i

        GX.Dispose()
        GX = Nothing

        TextLines = Nothing

        ' The form only grows. Its height adds rows 0, 2 and 3 and the non-client border to the
        ' text height, capped at MaxHeight.
        Select Case NeedHeight <= LblMsgPrompt.Height
            Case True
            Case Else
                Height1 = NeedHeight
                Height1 = Height1 + TbpMain.RowStyles(0).Height
                Height1 = Height1 + TbpMain.RowStyles(2).Height
                Height1 = Height1 + TbpMain.RowStyles(3).Height
                Height1 = Height1 + Me.Height - Me.ClientSize.Height

                Me.Height = IIf(Height1 >= MaxHeight, MaxHeight, Height1)
        End Select

        ' Centers the form in the primary screen's working area after both resizes.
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

        ' An empty MsgButtons yields a single default caption.
        BtnText = IIf(BtnText = "", "确定", BtnText)

        ArrBtns = Split(BtnText, ";")

        T = PnlButtons.Height - CBtnH
        ' Centers the row: for a 300-wide panel and two buttons, the total is 2*80+2 = 162, so L =
        ' (300-162)/2 = 69.
        L = (PnlButtons.Width - (ArrBtns.Length * CBtnW + (ArrBtns.Length - 1) * CBtnSep)) / 2
        For i = 0 To ArrBtns.Length - 1 Step 1
            NewBtn = New System.Windows.Forms.Button()

            NewBtn.Visible = True
            NewBtn.Left = L
            NewBtn.Top = T
            ' The 1-based Tag is read back by MsgButtonClick as ExitCode and by SetButtonsTabIndex
            ' to find the default button.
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
            ' The matching button gets TabIndex 11 and every other button gets 101, so the default
            ' button sorts first in tab order.
            If Val(MyButton.Tag) = Me.DefFocusIndex Then
                MyButton.TabIndex = 10 + i
            Else
                MyButton.TabIndex = 100 + i
            End If
        Next
    End Sub
End Class
