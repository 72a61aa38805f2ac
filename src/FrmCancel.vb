''' <summary>
''' A cancel dialog that records whether the user asked to stop, by the button or the Escape key,
''' and hides itself instead of closing so the caller can still read CancelClicked afterwards.
''' FitToDisplay sizes the window to the message text, then centres the button in the window and the
''' window on the primary screen.
''' </summary>
Public Class FrmCancel
    Public CancelClicked As Boolean = False
    Private Sub FrmCancel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Resetting on Load clears a stale value left from an earlier time the form was shown.
        CancelClicked = False
    End Sub

    Private Sub FrmCancel_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Chr(27) is the Escape character.
        If e.KeyChar = Chr(27) Then
            CancelClicked = True
            Me.Hide()
        End If
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        CancelClicked = True
        Me.Hide()
    End Sub
    Public Sub FitToDisplay()
        Dim iWidth As Integer = 0
        Dim iLeft As Integer = 0
        Dim iTop As Integer = 0
        Dim MaxWidth As Integer
        Dim DrawG As Graphics = LblCancelMsg.CreateGraphics()
        MaxWidth = 0
        MaxWidth = (System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width) * 2 / 3
        iWidth = DrawG.MeasureString(LblCancelMsg.Text, LblCancelMsg.Font).Width + Me.PnlL.Width + PnlR.Width
        DrawG.Dispose()
        ' Clamp the width to at least 360 and at most two thirds of the working area; with a
        ' 1920-wide area, 500 of text plus 40 of panels stays 540, while 100 of text becomes 360.
        iWidth = IIf(iWidth <= 360, 360, iWidth)
        iWidth = IIf(iWidth >= MaxWidth, MaxWidth, iWidth)
        With Me
            .ClientSize = New System.Drawing.Size(iWidth, .ClientSize.Height)
            '处理按钮的位置
            iLeft = (Me.Width - Me.CmdCancel.Width) / 2
            CmdCancel.Left = iLeft
            '处理窗体的位置
            iLeft = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Left + (System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2
            Me.Left = iLeft
            iTop = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Top + (System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 2
            Me.Top = iTop
        End With
    End Sub
End Class
