''' <summary>
''' A grid window for source files whose events are forwarded to MdiMain: activation refreshes
''' status, selection changes call ShowStatus and ShowBkSrc, and the context-menu items call the
''' shared edit routines. The ResizeEndIf flag skips layout while the user drags a border, so
''' WindowAutoLayoutGrdSrcFile runs once at ResizeEnd, yet still runs on other resizes such as
''' minimizing or maximizing. A user close only minimizes the window, so the form and its grid stay
''' alive.
''' </summary>
Public Class FrmSrcFile
    Dim ResizeEndIf As Boolean = False
    Private Sub FrmSrcFile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The flag starts False, so Resize events raised before Load do not run the layout.
        ResizeEndIf = True
    End Sub

    Private Sub FrmSrcFile_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        MdiMain.SetStatus()
    End Sub

    Private Sub FrmSrcFile_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

    End Sub

    Private Sub FrmSrcFile_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a user close is cancelled; other close reasons, such as application exit, close the
        ' form normally.
        If e.CloseReason = CloseReason.UserClosing Then
            Me.WindowState = FormWindowState.Minimized
            e.Cancel = True
        End If
    End Sub

    Private Sub FrmSrcFile_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        ResizeEndIf = False
    End Sub

    Private Sub FrmSrcFile_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' While a border is being dragged the flag is False, so the many Resize events skip the
        ' layout.
        If ResizeEndIf = True Then
            MdiMain.WindowAutoLayoutGrdSrcFile()
        End If
    End Sub

    Private Sub FrmSrcFile_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        ResizeEndIf = True
        MdiMain.WindowAutoLayoutGrdSrcFile()
    End Sub

    Private Sub GrdSrcFile_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GrdSrcFile.MouseDown
        ' Clicking the grid activates this form, which raises Activated and refreshes status.
        Me.Activate()
    End Sub

    Private Sub GrdSrcFile_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrdSrcFile.SelectionChanged
        MdiMain.ShowStatus()
        MdiMain.ShowBkSrc()
    End Sub
    Private Sub MnuEditCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEditCopy.Click
        MdiMain.EditCopy()
    End Sub
    Private Sub MnuEditPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEditPaste.Click
        MdiMain.EditPaste()
    End Sub
    Private Sub MnuEditClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEditClear.Click
        MdiMain.EditClear()
    End Sub
    ''' <summary>
    ''' Menu states are recomputed each time the menu opens; Copy and Clear need a selected row, and
    ''' Paste also needs non-empty clipboard text. The clipboard is read even when no row is
    ''' selected, because And does not short-circuit.
    ''' </summary>
    Private Sub PopsEdit_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PopsEdit.Opening
        Dim bln As Boolean = False
        bln = False
        If GrdSrcFile.SelectedRows.Count > 0 Then
            bln = True
        End If
        MnuEditCopy.Enabled = bln
        bln = False
        If My.Computer.Clipboard.GetText <> "" And GrdSrcFile.SelectedRows.Count > 0 Then
            bln = True
        End If
        MnuEditPaste.Enabled = bln
        bln = False
        If GrdSrcFile.SelectedRows.Count > 0 Then
            bln = True
        End If
        MnuEditClear.Enabled = bln
    End Sub
End Class
