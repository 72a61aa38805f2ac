' Drives the main window's view, tool and edit commands for three child windows: a grid of source
' files (FrmSrcFile) bound to DvSrcFile over DtSrcFile, a source workbook view (FrmBkSrc) and a
' target workbook view (FrmBkTgt). Menu and toolbar items for the same option are checked and
' cleared in pairs, and ExecSetPos reads the title-position pair to decide where a heading is
' taken from. Edit commands branch on the active MDI child's name and act either on the FilePos
' column of the selected grid rows or on the workbook selection while the workbook view is locked.
' Grid row indexes are used directly as DvSrcFile indexes throughout, and adding or removing
' source files rebinds or renumbers the grid.
Option Strict Off
Option Explicit On

Imports System
Imports SpreadsheetGear


Partial Public Class MdiMain
    Inherits System.Windows.Forms.Form
#Region "全局变量性能区"
    '源代码文件集

    '程序内改变RnChgIf
#End Region

#Region "全局方法性能区"
    Private Sub ViewTlbsMain()
        ' Flips the menu check; the Sync method then applies it, so the check mark is the only
        ' record of whether the toolbar is shown.
        MnuViewTlbsMain.Checked = IIf(MnuViewTlbsMain.Checked, False, True)
        SyncViewTlbsMain()
    End Sub
    ''' <summary>
    ''' Public so callers that set MnuViewTlbsMain.Checked themselves can apply it; the layout is
    ''' redone because the toolbar's height is taken from the space left to the child windows.
    ''' </summary>
    Public Sub SyncViewTlbsMain()
        TlbsMain.Visible = MnuViewTlbsMain.Checked
        WindowAutoLayout()
    End Sub
    ''' <summary>
    ''' Same toggle as ViewTlbsMain, for the status bar.
    ''' </summary>
    Private Sub ViewStbsMain()
        MnuViewStbsMain.Checked = IIf(MnuViewStbsMain.Checked, False, True)
        SyncViewStbsMain()
    End Sub
    Public Sub SyncViewStbsMain()
        StbsMain.Visible = MnuViewStbsMain.Checked
        WindowAutoLayout()
    End Sub
    ''' <summary>
    ''' Tiles the three child windows inside the client area: the file list takes the left quarter
    ''' at full height, the source workbook takes the right three quarters of the top two thirds,
    ''' and the target workbook takes the bottom third below it. Example: a free area of 1000 by 600
    ''' gives the list 250x600 at (0,0), the source 750x400 at (250,0) and the target 750x200 at
    ''' (250,400).
    ''' </summary>
    Public Sub WindowAutoLayout()
        Dim W As Integer = 0
        Dim H As Integer = 0
        Dim W1 As Integer = 0
        Dim H1 As Integer = 0
        Dim W2 As Integer = 0
        Dim H2 As Integer = 0

        ' Two pixels are kept free on each side; the visible bars below are taken from H only, so
        ' widths are unaffected.
        W = ClientSize.Width - 2 - 2
        H = ClientSize.Height - 2 - 2
        '工具栏
        H = H - IIf(TlbsMain.Visible, TlbsMain.Height, 0)
        '状态栏
        H = H - IIf(StbsMain.Visible, StbsMain.Height, 0)
        '菜单栏
        H = H - IIf(MnusMain.Visible, MnusMain.Height, 0)

        With FrmSrcFile
            W1 = 0
            H1 = 0

            ' The / is floating division, and assigning to Integer rounds the result (Option
            ' Strict Off allows it); a width at or under the form's minimum keeps the current
            ' width, while a short height is raised to the minimum height.
            W2 = W * 1 / 4
            W2 = IIf(W2 <= .MinimumSize.Width, .Width, W2)
            H2 = H
            H2 = IIf(H2 <= .MinimumSize.Height, .MinimumSize.Height, H2)


            ' The window is made Normal first so that the location and size set next apply to the
            ' window as shown.
            .WindowState = FormWindowState.Normal
            .Location = New System.Drawing.Point(W1, H1)
            .Size = New System.Drawing.Size(W2, H2)
        End With

        With FrmBkSrc
            ' Starts where the file list ends, at a quarter of the width.
            W1 = W * 1 / 4
            H1 = 0

            W2 = W * 3 / 4
            W2 = IIf(W2 <= .MinimumSize.Width, .Width, W2)
            H2 = H * 2 / 3
            H2 = IIf(H2 <= .MinimumSize.Height, .MinimumSize.Height, H2)

            .WindowState = FormWindowState.Normal
            .Location = New System.Drawing.Point(W1, H1)
            .Size = New System.Drawing.Size(W2, H2)
        End With

        With FrmBkTgt
            W1 = W * 1 / 4
            ' Placed directly under the source workbook, whose height is two thirds of H.
            H1 = H * 2 / 3

            W2 = W * 3 / 4
            W2 = IIf(W2 <= .MinimumSize.Width, .Width, W2)
            H2 = H * 1 / 3
            H2 = IIf(H2 <= .MinimumSize.Height, .MinimumSize.Height, H2)

            .WindowState = FormWindowState.Normal
            .Location = New System.Drawing.Point(W1, H1)
            .Size = New System.Drawing.Size(W2, H2)
        End With

        ' The grid columns are resized to fit the list window's new width.
        Call WindowAutoLayoutGrdSrcFile()
    End Sub
    ''' <summary>
    ''' Gives the number column 40 pixels and splits the rest 2:2:1 among name, position and
    ''' message, each at least 100. Example: a 540-wide grid leaves 500, giving 200, 200 and 100; at
    ''' 300 wide the last share would be 52 and is raised to 100, so the columns can then be wider
    ''' than the grid.
    ''' </summary>
    Public Sub WindowAutoLayoutGrdSrcFile()
        Dim W As Integer = 0
        Dim I As Integer = 0

        With FrmSrcFile
            With .GrdSrcFile
                W = .Width
                I = 40
                .Columns("ClFileNo").Width = I
                I = (W - 40) * 2 / 5
                I = IIf(I <= 100, 100, I)
                .Columns("ClFileName").Width = I
                I = (W - 40) * 2 / 5
                I = IIf(I <= 100, 100, I)
                .Columns("ClFilePos").Width = I
                I = (W - 40) * 1 / 5
                I = IIf(I <= 100, 100, I)
                .Columns("ClFileMsg").Width = I
            End With
        End With
    End Sub
    ''' <summary>
    ''' Choosing a title position first clears all three choices in both the menu and the toolbar,
    ''' so only the chosen pair stays checked; ExecSetPos reads the menu items to decide where the
    ''' heading comes from.
    ''' </summary>
    Public Sub ToolTitlePosLeft()
        Call ToolTitlePos()
        MnuToolTitlePosLeft.Checked = True
        TlbToolTitlePosLeft.Checked = True
    End Sub
    Public Sub ToolTitlePosTop()
        Call ToolTitlePos()
        MnuToolTitlePosTop.Checked = True
        TlbToolTitlePosTop.Checked = True
    End Sub
    Public Sub ToolTitlePosNone()
        Call ToolTitlePos()
        MnuToolTitlePosNone.Checked = True
        TlbToolTitlePosNone.Checked = True
    End Sub
    Public Sub ToolTitlePos()
        TlbToolTitlePosLeft.Checked = False
        TlbToolTitlePosTop.Checked = False
        TlbToolTitlePosNone.Checked = False
        MnuToolTitlePosLeft.Checked = False
        MnuToolTitlePosTop.Checked = False
        MnuToolTitlePosNone.Checked = False
    End Sub
    ''' <summary>
    ''' Same pattern for the two workbook-format choices: both pairs are cleared, then the chosen
    ''' menu and toolbar items are checked.
    ''' </summary>
    Public Sub ToolBkFormatDiff()
        Call ToolBkFormat()
        MnuToolBkFormatDiff.Checked = True
        TlbToolBkFormatDiff.Checked = True
    End Sub
    Public Sub ToolBkFormatSame()
        Call ToolBkFormat()
        MnuToolBkFormatSame.Checked = True
        TlbToolBkFormatSame.Checked = True
    End Sub
    Public Sub ToolBkFormat()
        MnuToolBkFormatDiff.Checked = False
        TlbToolBkFormatDiff.Checked = False
        MnuToolBkFormatSame.Checked = False
        TlbToolBkFormatSame.Checked = False
    End Sub
    ''' <summary>
    ''' Same pattern for the two target-export choices.
    ''' </summary>
    Public Sub ToolTgtExpSheetsDataOnly()
        Call ToolTgtExpSheets()
        MnuToolTgtExpSheetsDataOnly.Checked = True
        TlbToolTgtExpSheetsDataOnly.Checked = True
    End Sub
    Public Sub ToolTgtExpSheetsDataAndStat()
        Call ToolTgtExpSheets()
        MnuToolTgtExpSheetsDataAndStat.Checked = True
        TlbToolTgtExpSheetsDataAndStat.Checked = True
    End Sub
    Public Sub ToolTgtExpSheets()
        MnuToolTgtExpSheetsDataOnly.Checked = False
        TlbToolTgtExpSheetsDataOnly.Checked = False
        MnuToolTgtExpSheetsDataAndStat.Checked = False
        TlbToolTgtExpSheetsDataAndStat.Checked = False
    End Sub
    Public Sub ToolFreeze()
        Dim PtWinView As SpreadsheetGear.Windows.Forms.WorkbookView = Nothing

        ' Only a workbook child is acted on; the names are compared upper-cased, and any other
        ' active child leaves PtWinView as Nothing so nothing happens.
        Select Case UCase(ActiveMdiChild.Name)
            Case UCase("FrmBkSrc")
                PtWinView = FrmBkSrc.BkMain
            Case UCase("FrmBkTgt")
                PtWinView = FrmBkTgt.BkMain
        End Select

        If PtWinView IsNot Nothing Then
            With PtWinView
                ' GetLock and ReleaseLock bracket every workbook access in this file, because the
                ' view's workbook set must be locked while it is read or changed.
                .GetLock()
                ' Turning panes off first means the True assignment always starts from an unfrozen
                ' sheet, even when panes were already frozen.
                .ActiveWorksheetWindowInfo.FreezePanes = False
                .ActiveWorksheetWindowInfo.FreezePanes = True
                .ReleaseLock()
            End With
        End If
    End Sub
    Public Sub ToolUnFreeze()
        Dim PtWinView As SpreadsheetGear.Windows.Forms.WorkbookView = Nothing

        Select Case UCase(ActiveMdiChild.Name)
            Case UCase("FrmBkSrc")
                PtWinView = FrmBkSrc.BkMain
            Case UCase("FrmBkTgt")
                PtWinView = FrmBkTgt.BkMain
        End Select

        If PtWinView IsNot Nothing Then
            With PtWinView
                .GetLock()
                .ActiveWorksheetWindowInfo.FreezePanes = False
                .ReleaseLock()
            End With
        End If
    End Sub

    ''' <summary>
    ''' For the file list, copies the first selected row's FilePos as text, and an empty position
    ''' leaves the clipboard as it was; for a workbook, copies its current selection.
    ''' </summary>
    Public Sub EditCopy()
        Dim DrSrcFile As DataRow = Nothing
        Dim J As Integer = 0
        Dim K As Integer = 0
        Dim FilePos As String = ""

        Select Case UCase(ActiveMdiChild.Name)
            Case UCase("FrmSrcFile")
                K = FrmSrcFile.GrdSrcFile.SelectedRows.Count()
                If K <= 0 Then
                    Call ClsMain.p0VBBeep("")
                Else
                    ' Only the first selected row is used, and its grid index is taken as the
                    ' DvSrcFile index.
                    J = FrmSrcFile.GrdSrcFile.SelectedRows(0).Index
                    DrSrcFile = DvSrcFile(J).Row
                    ' Appending "" turns a DBNull position into an empty string before the
                    ' comparison.
                    FilePos = DrSrcFile.Item("FilePos") & ""
                    If FilePos <> "" Then
                        My.Computer.Clipboard.SetText(FilePos)
                    End If
                End If
            Case UCase("FrmBkSrc")
                With FrmBkSrc.BkMain
                    .GetLock()
                    Try
                        ' The empty Catch lets the lock be released below, since ReleaseLock
                        ' follows the Try rather than sitting in a Finally.
                        .Copy()
                    Catch Ex As Exception
                    End Try
                    .ReleaseLock()
                End With
            Case UCase("FrmBkTgt")
                With FrmBkTgt.BkMain
                    .GetLock()
                    Try
                        .Copy()
                    Catch Ex As Exception
                    End Try
                    .ReleaseLock()
                End With
        End Select
    End Sub
    ''' <summary>
    ''' Writes the clipboard text into FilePos of every selected grid row, or pastes only values
    ''' into a workbook selection. An empty clipboard beeps and exits before the selection is
    ''' checked.
    ''' </summary>
    Public Sub EditPaste()
        Dim DrSrcFile As DataRow = Nothing
        Dim I As Integer = 0
        Dim J As Integer = 0
        Dim K As Integer = 0
        Dim FilePos As String = ""

        Select Case UCase(ActiveMdiChild.Name)
            Case UCase("FrmSrcFile")
                FilePos = My.Computer.Clipboard.GetText()
                If FilePos = "" Then
                    Call ClsMain.p0VBBeep("")
                    Exit Select
                End If
                K = FrmSrcFile.GrdSrcFile.SelectedRows.Count()
                If K <= 0 Then
                    Call ClsMain.p0VBBeep("")
                Else
                    For I = 0 To K - 1 Step 1
                        J = FrmSrcFile.GrdSrcFile.SelectedRows(I).Index
                        DrSrcFile = DvSrcFile(J).Row
                        DrSrcFile.Item("FilePos") = IIf(FilePos = "", DBNull.Value, FilePos)
                    Next I

                    ' Refresh redraws the changed values; ShowStatus is called after each change
                    ' to FilePos in this file.
                    FrmSrcFile.GrdSrcFile.Refresh()
                    Call ShowStatus()
                End If
            Case UCase("FrmBkSrc")
                With FrmBkSrc.BkMain
                    .GetLock()
                    Try
                        ' Values only, with no arithmetic operation, no skipping of blanks and no
                        ' transposing; the swallowed exception still lets the lock be released.
                        .PasteSpecial(SpreadsheetGear.PasteType.Values, SpreadsheetGear.PasteOperation.None, False, False)
                    Catch Ex As Exception
                    End Try
                    .ReleaseLock()
                End With
            Case UCase("FrmBkTgt")
                With FrmBkTgt.BkMain
                    .GetLock()
                    Try
                        .PasteSpecial(SpreadsheetGear.PasteType.Values, SpreadsheetGear.PasteOperation.None, False, False)
                    Catch Ex As Exception
                    End Try
                    .ReleaseLock()
                End With
        End Select
    End Sub
    ''' <summary>
    ''' Clearing in the grid sets FilePos to DBNull on each selected row; clearing in a workbook
    ''' copies the selection first and then removes its contents, so it behaves like a cut that
    ''' keeps formatting.
    ''' </summary>
    Public Sub EditClear()
        Dim DrSrcFile As DataRow = Nothing
        Dim I As Integer = 0
        Dim J As Integer = 0
        Dim K As Integer = 0
        Dim FilePos As String = ""

        Select Case UCase(ActiveMdiChild.Name)
            Case UCase("FrmSrcFile")
                K = FrmSrcFile.GrdSrcFile.SelectedRows.Count()
                If K <= 0 Then
                    Call ClsMain.p0VBBeep("")
                Else
                    For I = 0 To K - 1 Step 1
                        J = FrmSrcFile.GrdSrcFile.SelectedRows(I).Index
                        DrSrcFile = DvSrcFile(J).Row

                        ' FilePos is always empty here, so each selected row is given DBNull.
                        FilePos = ""
                        DrSrcFile.Item("FilePos") = IIf(FilePos = "", DBNull.Value, FilePos)
                        If FilePos <> "" Then
                            My.Computer.Clipboard.SetText(FilePos)
                        End If
                    Next I
                    FrmSrcFile.GrdSrcFile.Refresh()
                    Call ShowStatus()
                End If
            Case UCase("FrmBkSrc")
                With FrmBkSrc.BkMain
                    .GetLock()
                    Try
                        .Copy()
                        .RangeSelection.ClearContents()
                    Catch Ex As Exception
                    End Try
                    .ReleaseLock()
                End With
            Case UCase("FrmBkTgt")
                With FrmBkTgt.BkMain
                    .GetLock()
                    Try
                        .Copy()
                        ' ClearContents removes values and formulas but leaves cell formats.
                        .RangeSelection.ClearContents()
                    Catch Ex As Exception
                    End Try
                    .ReleaseLock()
                End With
        End Select
    End Sub

    ''' <summary>
    ''' Lets the user pick several files, appends each path not already in DtSrcFile, then rebinds
    ''' the grid and selects the first new row. Example: with 3 rows listed, picking a.xls (new),
    ''' b.xls (listed) and c.xls (new) adds a as number 4 and c as number 5, and a is selected.
    ''' </summary>
    Public Sub ExecAddSrcFile()
        Dim ODlg0 As System.Windows.Forms.OpenFileDialog
        Dim FileName As String = ""
        Dim FilterStr As String
        Dim I As Integer = 0
        Dim R0Index As Integer = 0
        Dim K As Integer = 0
        Dim DrS0 As DataRow = Nothing
        Dim R1() As DataRow = Nothing
        Dim StrT1 As String = ""
        Dim R0 As DataRow = Nothing

        ODlg0 = New System.Windows.Forms.OpenFileDialog
        FilterStr = "Excel 文件(*.xls)|*.xls|所有文件(*.*)|*.*"

        FrmSrcFile.Focus()
        With ODlg0
            .Multiselect = True
            .Filter = FilterStr
            .Title = "添加源文件(按住 Shift-连选，Ctrl-挑选)"
            .ShowHelp = False
            .CheckFileExists = True
            .RestoreDirectory = True
            If .ShowDialog = DialogResult.OK Then
                Me.Refresh()
                DrS0 = Nothing
                R0 = Nothing
                K = 0
                For I = 0 To .FileNames.Length - 1 Step 1
                    FileName = .FileNames(I)
                    If FileName <> "" Then
                        StrT1 = "FileName='{Txt}'"
                        ' Single quotes are doubled so that a path containing ' stays a valid
                        ' DataTable.Select literal; a match means the file is already listed and
                        ' is skipped.
                        StrT1 = StrT1.Replace("{Txt}", FileName.Replace("'", "''"))
                        R1 = DtSrcFile.Select(StrT1)

                        If R1.Length <= 0 Then
                            DrS0 = DtSrcFile.NewRow
                            ' The new number is the row count plus one, so numbering continues
                            ' from the last row as long as the existing numbers run from 1 to n.
                            DrS0.Item("FileNo") = DtSrcFile.Rows.Count + 1
                            DrS0.Item("FileName") = FileName
                            DrS0.Item("FilePos") = System.DBNull.Value
                            DrS0.Item("FileMsg") = System.DBNull.Value
                            DtSrcFile.Rows.Add(DrS0)
                            ' K counts the added rows; only the first one is kept in R0 for
                            ' selection.
                            If K < 1 Then
                                R0 = DrS0
                            End If
                            K = K + 1
                        End If
                    End If
                Next I

                ' When nothing was added because every pick was already listed, the grid and its
                ' selection are left untouched.
                If R0 IsNot Nothing Then
                    ' A fresh DataView with no sort or filter lists rows in table order, so the
                    ' row's table index is also its grid row index.
                    R0Index = DtSrcFile.Rows.IndexOf(R0)
                    DvSrcFile = New DataView(DtSrcFile)
                    FrmSrcFile.GrdSrcFile.DataSource = DvSrcFile
                    FrmSrcFile.GrdSrcFile.ClearSelection()
                    FrmSrcFile.GrdSrcFile.Rows(R0Index).Selected = True
                    FrmSrcFile.GrdSrcFile.CurrentCell = FrmSrcFile.GrdSrcFile.Rows(R0Index).Cells(0)
                    FrmSrcFile.GrdSrcFile.Refresh()
                    FrmSrcFile.GrdSrcFile.Focus()
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Deletes the selected source files and renumbers the rest from 1. A single row is deleted in
    ''' place; several rows are removed by building a new table from the rows that remain.
    ''' </summary>
    Public Sub ExecRemoveSrcFile()
        Dim I As Integer = 0
        Dim J As Integer = 0
        Dim K As Integer = 0
        Dim DrS0 As DataRow = Nothing
        Dim DtT0 As DataTable = Nothing
        Dim DvT0 As DataView = Nothing

        FrmSrcFile.Focus()
        K = FrmSrcFile.GrdSrcFile.SelectedRows.Count()
        Select Case True
            Case K <= 0
                Call ClsMain.p0VBBeep("")
            Case K = 1
                ' The selected row is deleted from the bound view, and so from the table (the grid's
                ' own row removal leaves the table as it was under Mono). The current cell is let go
                ' first: under Mono the grid moves it to the next row before it drops the deleted
                ' one, so that row's index still points one row further into the view. The numbers
                ' are then rewritten through the grid cells to close the gap.
                J = FrmSrcFile.GrdSrcFile.SelectedRows(0).Index
                FrmSrcFile.GrdSrcFile.CurrentCell = Nothing
                DvSrcFile(J).Delete()
                FrmSrcFile.GrdSrcFile.Refresh()

                ' If the deletion left nothing selected, the last row is selected so that a row
                ' stays highlighted.
                If FrmSrcFile.GrdSrcFile.SelectedRows.Count() <= 0 Then
                    If FrmSrcFile.GrdSrcFile.Rows.Count > 0 Then
                        FrmSrcFile.GrdSrcFile.Rows(FrmSrcFile.GrdSrcFile.Rows.Count - 1).Selected = True
                    End If
                End If

                ' Example: deleting row 2 of 4 leaves the numbers 1, 3 and 4, which become 1, 2
                ' and 3.
                For I = 0 To (FrmSrcFile.GrdSrcFile.Rows.Count - 1) Step 1
                    FrmSrcFile.GrdSrcFile.Rows(I).Cells("ClFileNo").Value = I + 1
                Next I
            Case Else
                ' FileMsg serves as a temporary marker: every row gets "2", then the selected rows
                ' get "1", so filtering on "2" keeps exactly the unselected rows.
                For I = 0 To DtSrcFile.Rows.Count - 1 Step 1
                    DtSrcFile.Rows(I).Item("FileMsg") = "2"
                Next I

                For I = 0 To K - 1 Step 1
                    ' Each selected row's grid index is used as the DvSrcFile index to reach its
                    ' table row.
                    DrS0 = DvSrcFile(FrmSrcFile.GrdSrcFile.SelectedRows(I).Index).Row
                    DrS0.Item("FileMsg") = "1"
                Next I

                DvT0 = New DataView(DtSrcFile)
                DvT0.RowFilter = "FileMsg='2'"
                ' ToTable copies the remaining rows into a new table with the same columns.
                DtT0 = DvT0.ToTable
                DvT0.Dispose()
                DvT0 = Nothing

                ' Example: removing rows 2 and 4 of 5 keeps rows 1, 3 and 5, which are renumbered
                ' 1, 2 and 3; FileMsg is cleared on every remaining row, so earlier messages are
                ' lost.
                For I = 0 To DtT0.Rows.Count - 1 Step 1
                    DtT0.Rows(I).Item("FileNo") = I + 1
                    DtT0.Rows(I).Item("FileMsg") = DBNull.Value
                Next I

                ' Under Mono the rebinding below drops the old selection row by row, each time
                ' raising SelectionChanged against the new view; dropping it here keeps those
                ' events on the old view.
                FrmSrcFile.GrdSrcFile.ClearSelection()

                ' The old view and table are disposed and replaced by a copy of the remaining
                ' rows, and the grid is rebound to a new view over that copy.
                DvSrcFile.Dispose()
                DvSrcFile = Nothing
                DtSrcFile.Dispose()
                DtSrcFile = Nothing

                DtSrcFile = DtT0.Copy()
                DvSrcFile = New DataView(DtSrcFile)

                DtT0.Dispose()
                DtT0 = Nothing

                FrmSrcFile.GrdSrcFile.DataSource = DvSrcFile
                FrmSrcFile.GrdSrcFile.Refresh()
        End Select
    End Sub
    ''' <summary>
    ''' Maps the active cell of the source workbook to a column of the target workbook. It picks up
    ''' a heading next to the source cell, writes it to row 1 of the target's first sheet, records
    ''' the pair in the first selected row's FilePos, and moves the target to the next column.
    ''' </summary>
    Public Sub ExecSetPos()
        Dim J As Integer = 0
        Dim K As Integer = 0
        Dim DrSrcFile As DataRow = Nothing
        Dim StrM As String = ""
        Dim StrT1 As String = ""
        Dim BkPos1 As ClsMain.StruBkPos
        Dim BkPos2 As ClsMain.StruBkPos
        Dim RngBkSrc1 As SpreadsheetGear.IRange = Nothing

        ' ProgRnChgIf stays True for the whole run and is reset at the end, marking the workbook
        ' changes made here as made by the program.
        ProgRnChgIf = True

        Call ClsMain.p0BkPosInit(BkPos1)
        Call ClsMain.p0BkPosInit(BkPos2)

        FrmBkSrc.Focus()

        K = FrmSrcFile.GrdSrcFile.SelectedRows.Count()

        If K <= 0 Then
            Call ClsMain.p0VBBeep("")
        Else
            J = FrmSrcFile.GrdSrcFile.SelectedRows(0).Index
            DrSrcFile = DvSrcFile(J).Row

            With FrmBkSrc.BkMain
                .GetLock()
                ' Positions are kept 1-based, so each access below subtracts 1 for the 0-based
                ' workbook indexes.
                BkPos1.W = .ActiveWorkbook.ActiveWorksheet.Index + 1
                BkPos1.R = .ActiveCell.Row + 1
                BkPos1.C = .ActiveCell.Column + 1

                StrT1 = ""
                ' Panes of the source sheet are unfrozen before the heading is read.
                .ActiveWorkbook.Worksheets(BkPos1.W - 1).WindowInfo.FreezePanes = False
                Select Case True
                    ' Left: the heading is the cell one column left of the active cell, read only
                    ' when the active column (1-based) is 2 to 257. Example: active cell C5 gives
                    ' W=1, R=5, C=3 and reads B5; if B5 lies in the merged area B4:B6, the text of
                    ' B4 is used.
                    Case MnuToolTitlePosLeft.Checked
                        If (BkPos1.C - 1 >= 1) And (BkPos1.C - 1) <= 256 Then
                            RngBkSrc1 = .ActiveWorkbook.Worksheets(BkPos1.W - 1).Cells(BkPos1.R - 1, BkPos1.C - 1 - 1).EntireMergeArea()
                            StrT1 = RngBkSrc1.Cells(0, 0).Text
                        End If
                    ' Top: the heading is the cell directly above, read only when the active row
                    ' is 2 to 65000; ActiveWorksheet is the same sheet as Worksheets(W-1), since W
                    ' came from its index.
                    Case MnuToolTitlePosTop.Checked
                        If (BkPos1.R - 1 >= 1) And (BkPos1.R - 1) < 65000 Then
                            RngBkSrc1 = .ActiveWorkbook.ActiveWorksheet.Cells(BkPos1.R - 1 - 1, BkPos1.C - 1).EntireMergeArea()
                            StrT1 = RngBkSrc1.Cells(0, 0).Text
                        End If
                    ' None: no heading is taken and StrT1 stays empty.
                    Case MnuToolTitlePosNone.Checked
                End Select
                .ReleaseLock()
            End With

            With FrmBkTgt.BkMain
                .GetLock()
                BkPos2.W = 1
                BkPos2.R = 1
                ' Target position: first sheet, row 1, in the target's active column.
                BkPos2.C = .ActiveCell.Column + 1
                If StrT1 <> "" Then
                    ' Assigning to Formula puts the heading text in row 1; nothing is written when
                    ' no heading was found, so any existing entry there stays.
                    .ActiveWorkbook.Worksheets(BkPos2.W - 1).Cells(BkPos2.R - 1, BkPos2.C - 1).Formula = StrT1
                End If
                .ReleaseLock()
            End With

            ' BkPos2 moves to row 2, below the heading cell, before both positions are passed on.
            BkPos2.R = BkPos2.R + 1

            Call ExecViewPosSub(BkPos1, BkPos2, 0.5)

            ' The existing FilePos text is passed with both positions to p0BkPosSetValue, and the
            ' resulting StrM is stored back, as DBNull when it is empty.
            StrM = DrSrcFile.Item("FilePos") & ""
            Call ClsMain.p0BkPosSetValue(StrM, BkPos1, BkPos2)
            DrSrcFile.Item("FilePos") = IIf(StrM = "", DBNull.Value, StrM)
            Call ShowStatus()

            With FrmBkTgt.BkMain
                .GetLock()
                BkPos2.W = 1
                BkPos2.R = 1 + 1
                ' The target's active cell moves to row 2 of the next column, but only while that
                ' column is at most 250. Example: with target column D active, the heading goes to
                ' D1 and E2 becomes active.
                BkPos2.C = BkPos2.C + 1
                If BkPos2.C <= 250 Then
                    .ActiveWorkbook.Worksheets(BkPos2.W - 1).Cells(BkPos2.R - 1, BkPos2.C - 1).Activate()
                End If
                .ReleaseLock()
            End With
        End If
        ProgRnChgIf = False
    End Sub

#End Region

#Region "全局化自动性能区"
#Region "窗体-主菜单-工具栏-状态栏控件声明"

#End Region
#End Region

End Class
