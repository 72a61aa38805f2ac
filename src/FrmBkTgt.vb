' Provides a second document window with the same shape as the source form, hosting the
' spreadsheet view BkMain and forwarding edit actions to MdiMain. It also calls MdiMain.SetStatus
' when the active worksheet tab changes. Range selections call MdiMain.ShowStatus unless
' MdiMain.ProgRnChgIf is set. A user close minimizes the window instead of closing it. View errors
' are suppressed in favour of p0VBBeep, and Paste is enabled only when the clipboard holds text.
Option Explicit On

Imports System.ComponentModel
Imports SpreadsheetGear.Windows.Forms

Public Class FrmBkTgt
   Private Sub FrmBkTgt_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
      '============================================================
      '本程序将在当前文档窗口激活时被框架调用
      '============================================================

      MdiMain.SetStatus()                                                    'Show status
   End Sub

   Private Sub FrmBkTgt_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
      '============================================================
      '本程序将在用户关闭当前文档窗口时被框架调用

      'e            以供返回值的方式返回，True表示不关闭窗口，False表示关闭窗口
      '============================================================

      If e.CloseReason = CloseReason.UserClosing Then
         ' Cancelling only for UserClosing keeps the window alive when the user closes it. A close
         ' from the MDI parent or from application exit still goes through.
         Me.WindowState = FormWindowState.Minimized
         e.Cancel = True
      End If
   End Sub

   ''' <summary>
   ''' A worksheet switch is handled like window activation and calls SetStatus. Unlike the range
   ''' handler, it is not gated on ProgRnChgIf, so programmatic tab changes also refresh the status.
   ''' </summary>
   Private Sub BkMain_ActiveTabChanged(sender As Object, e As SpreadsheetGear.Windows.Forms.ActiveTabChangedEventArgs) Handles BkMain.ActiveTabChanged
      '============================================================
      '本程序将在用户完成工作表选择时被框架调用

      'SpreadsheetGear.Windows.Forms.ActiveTabChangedEventArgs  e   包括事件信息
      '============================================================

      MdiMain.SetStatus()
   End Sub

   ''' <summary>
   ''' When MdiMain.ProgRnChgIf is True, the selection change comes from a window switch rather than
   ''' the user, so ShowStatus is not called.
   ''' </summary>
   Private Sub BkMain_RangeSelectionChanged(sender As Object, e As SpreadsheetGear.Windows.Forms.RangeSelectionChangedEventArgs) Handles BkMain.RangeSelectionChanged
      '============================================================
      '本程序将在转化窗口状态栏所需信息

      'SpreadsheetGear.Windows.Forms.RangeSelectionChangedEventArgs  e   包括事件信息
      '============================================================

      If MdiMain.ProgRnChgIf = False Then
         MdiMain.ShowStatus()
      End If
   End Sub

   ''' <summary>
   ''' The Delete key shares MdiMain.EditClear with the Clear menu item. Other keys reach the view
   ''' unchanged.
   ''' </summary>
   Private Sub BkMain_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BkMain.KeyDown
      With e
         If .KeyCode = Keys.Delete Then MdiMain.EditClear()                  'Delete键
      End With
   End Sub

   ''' <summary>
   ''' Clicking in the view activates this form (under Mono focusing it does not), so it becomes
   ''' the active document window.
   ''' </summary>
   Private Sub BkMain_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles BkMain.MouseDown
      '============================================================
      '本程序将在鼠标被按下时被框架调用

      'System.Windows.Forms.MouseEventArgs  e   包括事件信息
      '============================================================

      Me.Activate()
   End Sub

   ''' <summary>
   ''' The copy, paste and clear items forward to MdiMain, so their behaviour lives in one place for
   ''' both document forms.
   ''' </summary>
   Private Sub MnuEditCopy_Click(sender As Object, e As System.EventArgs) Handles MnuEditCopy.Click
      MdiMain.EditCopy()                                                     'Copy
   End Sub

   Private Sub MnuEditPaste_Click(sender As Object, e As System.EventArgs) Handles MnuEditPaste.Click
      MdiMain.EditPaste()                                                    'Paste
   End Sub

   Private Sub MnuEditClear_Click(sender As Object, e As System.EventArgs) Handles MnuEditClear.Click
      MdiMain.EditClear()                                                    'Clear
   End Sub

   ''' <summary>
   ''' Handled = True suppresses the view's built-in error display, leaving p0VBBeep as the only
   ''' signal.
   ''' </summary>
   Private Sub BkMain_ShowError(sender As Object, e As SpreadsheetGear.Windows.Forms.ShowErrorEventArgs) Handles BkMain.ShowError
      '============================================================
      '操作错误时的事件响应程序

      '返回值
      'e.Handled    Boolean  出错时的处理：True自行处理，False可不处理
      '============================================================

      e.Handled = True
      Call p0VBBeep("")
   End Sub

   ''' <summary>
   ''' An empty result from GetText, whether the clipboard is empty or holds non-text data, disables
   ''' Paste. Opening is never cancelled.
   ''' </summary>
   Private Sub PopsEdit_Opening(sender As Object, e As CancelEventArgs) Handles PopsEdit.Opening
      '============================================================
      '本程序将在菜单打开之前检查有无内容可用于粘贴
      'e.Cancel设置为True时本事件被中止
      '============================================================

      If My.Computer.Clipboard.GetText <> "" Then MnuEditPaste.Enabled = True Else MnuEditPaste.Enabled = False
   End Sub
End Class
