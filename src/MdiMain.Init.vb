Option Strict On
Option Explicit On
Partial Public Class MdiMain
    Inherits System.Windows.Forms.Form
#Disable Warning IDE1006 ' 命名樣式
    Public WithEvents MnuToolSep1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents MnuToolBkFormat As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Each tool choice has a menu item and a toolbar twin (Tlb...) that InitMe checks together.
    ''' DeInitMe reads back only the Mnu items when it saves the settings.
    ''' </summary>
    Public WithEvents MnuToolBkFormatDiff As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuToolBkFormatSame As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuToolTitlePos As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuToolTitlePosLeft As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuToolTitlePosTop As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuToolTitlePosNone As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuToolSep2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents MnuToolBkSrcInsertRow As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuToolBkSrcInsertCol As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuToolBkSrcDeleteRow As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuToolBkSrcDeleteCol As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuToolBkSrcSave As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuToolBkSrcCancel As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents TlbToolBkSrcCancel As System.Windows.Forms.ToolStripButton
    Public WithEvents MnuToolBkSrcAutoRC As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuToolSep3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents TlbToolBkSrcAutoRC As System.Windows.Forms.ToolStripButton
    Public WithEvents TlbSep22 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents MnuToolBkTgtCVal As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuToolBkTgtStat As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents TlbSep11 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents TlbToolBkTgtCVal As System.Windows.Forms.ToolStripButton
    Public WithEvents PadWindow As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuWindowFrmSrcFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuWindowFrmBkTgt As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuWindowFrmBkSrc As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuWindowSep1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents MnuWindowAutoLayout As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents TlbSep24 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents TlbSep23 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents TlbToolBkTgtStat As System.Windows.Forms.ToolStripButton
    Public WithEvents MnuToolTgtExpSheets As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents MnuToolTgtExpSheetsDataOnly As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MnuToolTgtExpSheetsDataAndStat As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents TlbToolTgtExpSheets As ToolStripDropDownButton
    Public WithEvents TlbToolTgtExpSheetsDataOnly As ToolStripMenuItem
    Public WithEvents TlbToolTgtExpSheetsDataAndStat As ToolStripMenuItem
    ''' <summary>
    ''' Created in InitMe and registered there for clicks on MnusMain and TlbsMain. DeInitMe removes
    ''' both registrations before it drops the reference.
    ''' </summary>
    Private WithEvents MTPMain As ClsMTPClicker
#Enable Warning IDE1006 ' 命名樣式
    ''' <summary>
    ''' Runs once from Load while the form is hidden. It sizes the form, makes the three child forms
    ''' MDI children and restores view and tool choices from My.Settings. It then builds the
    ''' source-file table bound to the list grid and decides registration. InitOk is set last, so
    ''' MdiChildActivate ignores the activations raised by showing the children.
    ''' </summary>
    Sub InitMe()
        Me.MTPMain = New ClsMTPClicker
        Me.MTPMain.AddClickHandler(MnusMain, "")
        Me.MTPMain.AddClickHandler(TlbsMain, "")
        Me.Text = Application.ProductName
        Me.WindowState = FormWindowState.Normal
        ' WorkingArea leaves out the taskbar, so the window fills the usable part of the primary
        ' screen without covering it.
        Me.Location = Screen.PrimaryScreen.WorkingArea.Location
        Me.Size = Screen.PrimaryScreen.WorkingArea.Size
        ' MdiParent is set before Show so each child opens inside this form rather than as a
        ' top-level window.
        FrmSrcFile.MdiParent = Me
        FrmSrcFile.Show()
        FrmBkSrc.MdiParent = Me
        FrmBkSrc.Show()
        FrmBkTgt.MdiParent = Me
        FrmBkTgt.Show()
        MnuViewTlbsMain.Checked = My.Settings.ViewTlbsMain
        SyncViewTlbsMain()
        MnuViewStbsMain.Checked = My.Settings.ViewStbsMain
        SyncViewStbsMain()
        ToolBkFormat()
        ' The comparison ignores case. Any stored value other than Same, including an empty or
        ' unknown one, checks the Diff pair. For example, "same" checks Same and "xyz" checks
        ' Diff.
        Select Case UCase(My.Settings.ToolBkFormat)
            Case UCase("Same")
                Me.MnuToolBkFormatSame.Checked = True
                Me.TlbToolBkFormatSame.Checked = True
            Case Else
                Me.MnuToolBkFormatDiff.Checked = True
                Me.TlbToolBkFormatDiff.Checked = True
        End Select
        ToolTitlePos()
        ' None and Top are matched without regard to case. Every other value falls back to Left.
        Select Case UCase(My.Settings.ToolTitlePos)
            Case UCase("None")
                Me.MnuToolTitlePosNone.Checked = True
                Me.TlbToolTitlePosNone.Checked = True
            Case UCase("Top")
                Me.MnuToolTitlePosTop.Checked = True
                Me.TlbToolTitlePosTop.Checked = True
            Case Else
                Me.MnuToolTitlePosLeft.Checked = True
                Me.TlbToolTitlePosLeft.Checked = True
        End Select
        ToolTgtExpSheets()
        ' Only DataOnly selects the data-only pair. Anything else checks DataAndStat.
        Select Case UCase(My.Settings.ToolTgtExpSheets)
            Case UCase("DataOnly")
                Me.MnuToolTgtExpSheetsDataOnly.Checked = True
                Me.TlbToolTgtExpSheetsDataOnly.Checked = True
            Case Else
                Me.MnuToolTgtExpSheetsDataAndStat.Checked = True
                Me.TlbToolTgtExpSheetsDataAndStat.Checked = True
        End Select
        ' Holds one row per source file. The tool methods read FileName as the path to save to and
        ' fill FileMsg with per-file results. The grid binds through DvSrcFile, and those methods
        ' index DvSrcFile by the grid's row index, so the grid must list rows in the view's order.
        DtSrcFile = New DataTable
        With DtSrcFile
            .Columns.Add("FileNo", GetType(Integer))
            .Columns.Add("FileName", GetType(String))
            .Columns.Add("FilePos", GetType(String))
            .Columns.Add("FileMsg", GetType(String))
        End With
        DvSrcFile = New DataView(DtSrcFile)
        FrmSrcFile.GrdSrcFile.DataSource = DvSrcFile
        InitBkTgt()
        ' AppRegistIf starts False, so the argument test runs whenever any argument exists. A
        ' first command-line argument equal to the fixed string, ignoring case, marks the
        ' application registered.
        AppRegistIf = False
        If Not AppRegistIf AndAlso My.Application.CommandLineArgs.Count > 0 Then
            If UCase(My.Application.CommandLineArgs(0)) = UCase("REGISTRATION-OVERRIDE-KEY") Then
                AppRegistIf = True
            End If
        End If
        If Not AppRegistIf Then
            ' Otherwise the stored code and the computed code are both trimmed and compared
            ' without case. Only an exact match registers.
            If UCase(Trim(My.Settings.AppRegistCode)) = UCase(Trim(ClsMain.p0GetAppRegistCode())) Then
                AppRegistIf = True
            Else
                AppRegistIf = False
            End If
        End If
        InitOk = True
    End Sub
    ''' <summary>
    ''' Called from the Disposed handler. It writes the menu choices back in the same words InitMe
    ''' reads, saves the settings once, unregisters MTPMain and then disposes the table and view.
    ''' </summary>
    Sub DeInitMe()
        My.Settings.ViewTlbsMain = Me.MnuViewTlbsMain.Checked
        My.Settings.ViewStbsMain = Me.MnuViewStbsMain.Checked
        ' Select Case True takes the first checked item in order. When none is checked, the Case
        ' Else default is saved, so InitMe later reads Diff, Left or DataOnly.
        Select Case True
            Case Me.MnuToolBkFormatSame.Checked
                My.Settings.ToolBkFormat = "Same"
            Case Else
                My.Settings.ToolBkFormat = "Diff"
        End Select
        Select Case True
            Case Me.MnuToolTitlePosNone.Checked
                My.Settings.ToolTitlePos = "None"
            Case Me.MnuToolTitlePosTop.Checked
                My.Settings.ToolTitlePos = "Top"
            Case Else
                My.Settings.ToolTitlePos = "Left"
        End Select
        Select Case True
            Case Me.MnuToolTgtExpSheetsDataAndStat.Checked
                My.Settings.ToolTgtExpSheets = "DataAndStat"
            Case Else
                My.Settings.ToolTgtExpSheets = "DataOnly"
        End Select
        My.Settings.Save()
        Me.MTPMain.RemoveClickHandler(MnusMain, "")
        Me.MTPMain.RemoveClickHandler(TlbsMain, "")
        Me.MTPMain = Nothing
        DtSrcFile.Dispose()
        DtSrcFile = Nothing
        DvSrcFile.Dispose()
        DvSrcFile = Nothing
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The form stays hidden while InitMe moves, sizes and fills it. WindowAutoLayout runs only
        ' once the form is visible at its final size.
        Me.Visible = False
        InitMe()
        Me.Visible = True
        WindowAutoLayout()
        ' The list window is activated once loading is over: under Mono neither focusing it nor
        ' activating it from within Load makes it the active child.
        BeginInvoke(Sub() FrmSrcFile.Activate())

        SetStatus()
        ShowStatus()
    End Sub

    ''' <summary>
    ''' Under Mono a child window that becomes active raises no Activated of its own, so the menus
    ''' follow the active child from here too.
    ''' </summary>
    Private Sub MdiMain_MdiChildActivate(sender As Object, e As EventArgs) Handles Me.MdiChildActivate
        ' The Disposing test keeps SetStatus from running while the form and its children are
        ' being torn down.
        If InitOk AndAlso Not Disposing Then SetStatus()
    End Sub

    Private Sub MdiMain_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        DeInitMe()
    End Sub
    Private Sub MainForm_ResizeBegin(sender As Object, e As EventArgs) Handles Me.ResizeBegin
        ' ResizeEndIf is False for the length of a drag resize, so Resize events do not lay the
        ' windows out on every step.
        ResizeEndIf = False
    End Sub
    Private Sub MainForm_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        ' The flag is restored first so later Resize events lay out again. Then one layout runs
        ' for the finished drag.
        ResizeEndIf = True
        WindowAutoLayout()
    End Sub

    Private Sub MainForm_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' This handles resizes that raise no ResizeBegin, such as maximize or restore, as long as
        ' no drag is in progress.
        If ResizeEndIf Then
            WindowAutoLayout()
        End If
    End Sub

End Class
