' Edits the workbook shown in FrmBkSrc.BkMain and runs the batch row/column correction across all
' source files. Each Tool* handler first requires a selected row in FrmSrcFile.GrdSrcFile, beeping
' otherwise, and finds that file's data through DvSrcFile at the grid row's index. The Bk*
' routines insert or delete a whole row or column without losing merged areas. They record each
' merged area crossing that line as 1-based R1/C1/R2/C2 in a temporary table, unmerge it, shift
' the cells, adjust the recorded bounds, re-merge, and reselect the starting cell. Auto-correction
' flows from ToolBkSrcAutoRC (collect keywords, ask the user) to ToolBkSrcAutoRCSub1 (locate the
' keywords in the active sheet), then ToolBkSrcAutoRCSub2, which calls ToolBkSrcAutoRCSub3 for
' every grid row and writes its result back to the grid. Workbook access is bracketed by
' BkMain.GetLock/ReleaseLock.
Partial Public Class MdiMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the column of the workbook's active cell through BkDeleteCol, keeping the merged
    ''' areas that cross it, but only when a source file is selected in the grid.
    ''' </summary>
    Public Sub ToolBkSrcDeleteCol()

        Dim TRCnt As Integer = 0

        ' The flag stays True through BkDeleteCol's own Select/Activate of the new active cell and
        ' is cleared only after the lock is released.
        ProgRnChgIf = True '程序正在改变活动单元格
        FrmBkSrc.Focus()
        TRCnt = FrmSrcFile.GrdSrcFile.SelectedRows.Count
        Select Case True
            Case TRCnt <= 0
                p0VBBeep()
            Case Else
                With FrmBkSrc.BkMain
                    .GetLock()
                    BkDeleteCol(.ActiveWorkbook.ActiveWorksheet, .ActiveCell)
                    .ReleaseLock()
                End With
        End Select
        ProgRnChgIf = False '程序正在改变活动单元格

    End Sub

    ''' <summary>
    ''' Overwrites the file named in the selected grid row's FileName column with the active
    ''' workbook in SpreadsheetGear's Excel8 format, then reports the save in the status bar.
    ''' </summary>
    Public Sub ToolBkSrcSave()

        Dim TRCnt As Integer = 0
        Dim DrSrcFile As DataRow = Nothing
        Dim TxtMsgDo As String = ""

        FrmBkSrc.Focus()
        TRCnt = FrmSrcFile.GrdSrcFile.SelectedRows.Count
        Select Case True
            Case TRCnt <= 0
                p0VBBeep()
            Case Else
                DrSrcFile = Me.DvSrcFile(FrmSrcFile.GrdSrcFile.SelectedRows(0).Index).Row
                With FrmBkSrc.BkMain
                    .GetLock()
                    ' Finally releases the lock even if SaveAs throws; the exception then
                    ' propagates and the status-bar message is not set.
                    Try
                        .ActiveWorkbook.SaveAs(DrSrcFile.Item("FileName") & "", SpreadsheetGear.FileFormat.Excel8)
                    Finally
                        .ReleaseLock()
                    End Try
                End With
                TxtMsgDo = "『{FileName}』保存完毕！"
                TxtMsgDo = TxtMsgDo.Replace("{FileName}", DrSrcFile.Item("FileName") & "")
                StbMdbInfo.Text = TxtMsgDo
        End Select

    End Sub

    ''' <summary>
    ''' Inserts a whole row at Rn's row, pushing that row and those below down one, and rebuilds
    ''' every merged area crossing the row so it grows by one row instead of being split.
    ''' </summary>
    Public Sub BkInsertRow(ByVal Ws As SpreadsheetGear.IWorksheet, ByVal Rn As SpreadsheetGear.IRange)

        Dim RngTmpEntire As SpreadsheetGear.IRange = Nothing
        Dim RngTmp As SpreadsheetGear.IRange = Nothing
        Dim TRowN As Integer = 0
        Dim TColN As Integer = 0
        Dim IX As Integer = 0
        Dim DtTmpRange As DataTable = Nothing 'R1、C1、R2、C2分别是源区行列起止号
        Dim DrTmpRange As DataRow = Nothing

        ' TRowN/TColN are 1-based; SpreadsheetGear's Row/Column are zero-based, hence the -1
        ' wherever Cells is indexed.
        TRowN = Rn.Row + 1
        TColN = Rn.Column + 1

        DtTmpRange = New DataTable()
        DtTmpRange.Columns.Add("R1", GetType(Integer))
        DtTmpRange.Columns.Add("C1", GetType(Integer))
        DtTmpRange.Columns.Add("R2", GetType(Integer))
        DtTmpRange.Columns.Add("C2", GetType(Integer))

        RngTmpEntire = Ws.Cells(TRowN - 1, TColN - 1).EntireRow
        ' The loop runs one past the last used column, and the If keeps IX inside the row. IX is
        ' an offset from column A.
        For IX = 0 To Ws.UsedRange.Column + Ws.UsedRange.Columns.Count
            If IX <= (RngTmpEntire.Columns.Count - 1) Then
                ' A multi-column merged area is met once per column of this row. Because the first
                ' hit unmerges it, later cells return single unmerged cells, so each area is
                ' recorded only once.
                RngTmp = RngTmpEntire.Cells(0, IX).EntireMergeArea
                If RngTmp.MergeCells = True Then
                    DrTmpRange = DtTmpRange.NewRow()
                    ' R2 = Row + RowCount is the 1-based last row. For example, B5:C7 has Row 4
                    ' and RowCount 3, giving R1=5, R2=7, C1=2, C2=3.
                    DrTmpRange.Item("R1") = RngTmp.Row + 1
                    DrTmpRange.Item("C1") = RngTmp.Column + 1
                    DrTmpRange.Item("R2") = RngTmp.Row + RngTmp.RowCount
                    DrTmpRange.Item("C2") = RngTmp.Column + RngTmp.ColumnCount
                    DtTmpRange.Rows.Add(DrTmpRange)
                    DrTmpRange = Nothing
                    ' Areas are unmerged before the insert and rebuilt afterwards only from the
                    ' recorded bounds.
                    RngTmp.MergeCells = False
                End If
            End If
        Next IX

        RngTmpEntire.Insert(SpreadsheetGear.InsertShiftDirection.Right)

        For IX = 0 To (DtTmpRange.Rows.Count - 1)
            ' Every recorded area contains TRowN. An area starting above it keeps its top row, and
            ' one starting at TRowN moves down with it. With Rn at row 6, B5:C7 becomes B5:C8,
            ' while B6:C7 becomes B7:C8.
            If DtTmpRange.Rows(IX).Item("R1") < TRowN Then
                DtTmpRange.Rows(IX).Item("R1") = DtTmpRange.Rows(IX).Item("R1")
            Else
                DtTmpRange.Rows(IX).Item("R1") = DtTmpRange.Rows(IX).Item("R1") + 1
            End If
            ' The last row is always at or below TRowN, so it always moves down one.
            DtTmpRange.Rows(IX).Item("R2") = DtTmpRange.Rows(IX).Item("R2") + 1
        Next IX

        For IX = 0 To (DtTmpRange.Rows.Count - 1)
            RngTmp = Ws.Cells(DtTmpRange.Rows(IX).Item("R1") - 1, DtTmpRange.Rows(IX).Item("C1") - 1, DtTmpRange.Rows(IX).Item("R2") - 1, DtTmpRange.Rows(IX).Item("C2") - 1)
            RngTmp.MergeCells = True
        Next IX

        DtTmpRange.Dispose()
        DtTmpRange = Nothing

        ' The original address now holds the newly inserted blank row, which becomes the selection
        ' and active cell.
        Ws.Cells(TRowN - 1, TColN - 1).Select()
        Ws.Cells(TRowN - 1, TColN - 1).Activate()

    End Sub

    ''' <summary>
    ''' Deletes Rn's whole row, shifting the rows below up, and re-merges each merged area that
    ''' crossed it as one row shorter.
    ''' </summary>
    Public Sub BkDeleteRow(ByVal Ws As SpreadsheetGear.IWorksheet, ByVal Rn As SpreadsheetGear.IRange)

        Dim RngTmpEntire As SpreadsheetGear.IRange = Nothing
        Dim RngTmp As SpreadsheetGear.IRange = Nothing
        Dim DrTmpRange As DataRow = Nothing '定位区
        Dim DtTmpRange As DataTable = Nothing 'R1、C1、R2、C2分别是定位区行列起止号
        Dim DtTmpRange1 As DataTable = Nothing '为仍多于一个单元格的定位区创建的另一版本（包含定位区）
        Dim DvTmpRange As DataView = Nothing
        Dim IX As Integer = 0
        Dim TRowN As Integer = 0
        Dim TColN As Integer = 0

        TRowN = Rn.Row + 1
        TColN = Rn.Column + 1

        DtTmpRange = New DataTable()
        DtTmpRange.Columns.Add("R1", GetType(Integer))
        DtTmpRange.Columns.Add("C1", GetType(Integer))
        DtTmpRange.Columns.Add("R2", GetType(Integer))
        DtTmpRange.Columns.Add("C2", GetType(Integer))

        RngTmpEntire = Ws.Cells(TRowN - 1, TColN - 1).EntireRow
        For IX = 0 To Ws.UsedRange.Column + Ws.UsedRange.Columns.Count
            If IX <= (RngTmpEntire.Columns.Count - 1) Then
                RngTmp = RngTmpEntire.Cells(0, IX).EntireMergeArea
                If RngTmp.MergeCells = True Then
                    DrTmpRange = DtTmpRange.NewRow()
                    DrTmpRange.Item("R1") = RngTmp.Row + 1
                    DrTmpRange.Item("C1") = RngTmp.Column + 1
                    DrTmpRange.Item("R2") = RngTmp.Row + RngTmp.RowCount
                    DrTmpRange.Item("C2") = RngTmp.Column + RngTmp.ColumnCount
                    DtTmpRange.Rows.Add(DrTmpRange)
                    DrTmpRange = Nothing
                    RngTmp.MergeCells = False
                End If
            End If
        Next IX

        RngTmpEntire.Delete(SpreadsheetGear.DeleteShiftDirection.Up)

        For IX = 0 To (DtTmpRange.Rows.Count - 1)
            ' R1 needs no change because each area contains the deleted row, so R1 <= TRowN.
            ' Deleting row 6 from B5:C7 gives R2=6, i.e. B5:C6, while a one-row merge B6:D6 gets
            ' R2=5 < R1 and is filtered out.
            DtTmpRange.Rows(IX).Item("R2") = DtTmpRange.Rows(IX).Item("R2") - 1
        Next IX

        DvTmpRange = New DataView(DtTmpRange)
        ' Only areas still more than one cell are merged again. An area whose rows were all
        ' deleted ends with R2 < R1 and is dropped here, and so is one left a single cell.
        DvTmpRange.RowFilter = "R2 > R1 OR (R2 = R1 AND C2 > C1)"
        ' ToTable copies the filtered rows, so the source table and view can be disposed before
        ' re-merging.
        DtTmpRange1 = DvTmpRange.ToTable()

        DtTmpRange.Dispose()
        DtTmpRange = Nothing
        DvTmpRange.Dispose()
        DvTmpRange = Nothing

        For IX = 0 To (DtTmpRange1.Rows.Count - 1)
            RngTmp = Ws.Cells(DtTmpRange1.Rows(IX).Item("R1") - 1, DtTmpRange1.Rows(IX).Item("C1") - 1, DtTmpRange1.Rows(IX).Item("R2") - 1, DtTmpRange1.Rows(IX).Item("C2") - 1)
            RngTmp.MergeCells = True
        Next IX

        DtTmpRange1.Dispose()
        DtTmpRange1 = Nothing

        ' After the delete, the starting address holds what was the next row down.
        Ws.Cells(TRowN - 1, TColN - 1).Select()
        Ws.Cells(TRowN - 1, TColN - 1).Activate()

    End Sub

    ''' <summary>
    ''' Inserts a whole column at Rn's column, pushing that column and those to its right one to the
    ''' right, and re-merges crossing merged areas one column wider.
    ''' </summary>
    Public Sub BkInsertCol(ByVal Ws As SpreadsheetGear.IWorksheet, ByVal Rn As SpreadsheetGear.IRange)

        Dim RngTmpEntire As SpreadsheetGear.IRange = Nothing
        Dim RngTmp As SpreadsheetGear.IRange = Nothing
        Dim DrTmpRange As DataRow = Nothing '定位区
        Dim DtTmpRange As DataTable = Nothing 'R1、C1、R2、C2分别是定位区行列起止号
        Dim IX As Integer = 0
        Dim TRowN As Integer = 0
        Dim TColN As Integer = 0

        TRowN = Rn.Row + 1
        TColN = Rn.Column + 1

        DtTmpRange = New DataTable()
        DtTmpRange.Columns.Add("R1", GetType(Integer))
        DtTmpRange.Columns.Add("C1", GetType(Integer))
        DtTmpRange.Columns.Add("R2", GetType(Integer))
        DtTmpRange.Columns.Add("C2", GetType(Integer))

        RngTmpEntire = Ws.Cells(TRowN - 1, TColN - 1).EntireColumn
        ' One past the last used row, kept inside the column by the If below. IX is an offset
        ' from row 1.
        For IX = 0 To Ws.UsedRange.Row + Ws.UsedRange.Rows.Count
            If IX <= (RngTmpEntire.Rows.Count - 1) Then
                ' As in BkInsertRow, unmerging on the first hit means a multi-row area in this
                ' column is recorded only once.
                RngTmp = RngTmpEntire.Cells(IX, 0).EntireMergeArea
                If RngTmp.MergeCells = True Then
                    DrTmpRange = DtTmpRange.NewRow()
                    DrTmpRange.Item("R1") = RngTmp.Row + 1
                    DrTmpRange.Item("C1") = RngTmp.Column + 1
                    DrTmpRange.Item("R2") = RngTmp.Row + RngTmp.RowCount
                    DrTmpRange.Item("C2") = RngTmp.Column + RngTmp.ColumnCount
                    DtTmpRange.Rows.Add(DrTmpRange)
                    DrTmpRange = Nothing
                    RngTmp.MergeCells = False
                End If
            End If
        Next IX

        RngTmpEntire.Insert(SpreadsheetGear.InsertShiftDirection.Down)

        For IX = 0 To (DtTmpRange.Rows.Count - 1)
            ' With Rn in column D (4), C3:E4 (C1=3, C2=5) keeps C1 and gets C2=6, becoming C3:F4;
            ' an area starting at D moves right entirely.
            If DtTmpRange.Rows(IX).Item("C1") < TColN Then
                DtTmpRange.Rows(IX).Item("C1") = DtTmpRange.Rows(IX).Item("C1")
            Else
                DtTmpRange.Rows(IX).Item("C1") = DtTmpRange.Rows(IX).Item("C1") + 1
            End If
            DtTmpRange.Rows(IX).Item("C2") = DtTmpRange.Rows(IX).Item("C2") + 1
        Next IX

        For IX = 0 To (DtTmpRange.Rows.Count - 1)
            RngTmp = Ws.Cells(DtTmpRange.Rows(IX).Item("R1") - 1, DtTmpRange.Rows(IX).Item("C1") - 1, DtTmpRange.Rows(IX).Item("R2") - 1, DtTmpRange.Rows(IX).Item("C2") - 1)
            RngTmp.MergeCells = True
        Next IX

        DtTmpRange.Dispose()
        DtTmpRange = Nothing

        ' The selection and active cell end on the new blank column at the original address.
        Ws.Cells(TRowN - 1, TColN - 1).Select()
        Ws.Cells(TRowN - 1, TColN - 1).Activate()

    End Sub

    ''' <summary>
    ''' Deletes Rn's whole column, shifting later columns left, and re-merges each crossing merged
    ''' area one column narrower; areas reduced to a single cell or nothing stay unmerged.
    ''' </summary>
    Public Sub BkDeleteCol(ByVal Ws As SpreadsheetGear.IWorksheet, ByVal Rn As SpreadsheetGear.IRange)

        Dim RngTmpEntire As SpreadsheetGear.IRange = Nothing
        Dim RngTmp As SpreadsheetGear.IRange = Nothing
        Dim DrTmpRange As DataRow = Nothing '定位区
        Dim DtTmpRange As DataTable = Nothing 'R1、C1、R2、C2分别是定位区行列起止号
        Dim DtTmpRange1 As DataTable = Nothing '为仍多于一个单元格的定位区创建的另一版本（包含定位区）
        Dim DvTmpRange As DataView = Nothing
        Dim IX As Integer = 0
        Dim TRowN As Integer = 0
        Dim TColN As Integer = 0

        TRowN = Rn.Row + 1
        TColN = Rn.Column + 1

        DtTmpRange = New DataTable()
        DtTmpRange.Columns.Add("R1", GetType(Integer))
        DtTmpRange.Columns.Add("C1", GetType(Integer))
        DtTmpRange.Columns.Add("R2", GetType(Integer))
        DtTmpRange.Columns.Add("C2", GetType(Integer))

        RngTmpEntire = Ws.Cells(TRowN - 1, TColN - 1).EntireColumn
        For IX = 0 To Ws.UsedRange.Row + Ws.UsedRange.Rows.Count
            If IX <= (RngTmpEntire.Rows.Count - 1) Then
                RngTmp = RngTmpEntire.Cells(IX, 0).EntireMergeArea
                If RngTmp.MergeCells = True Then
                    DrTmpRange = DtTmpRange.NewRow()
                    DrTmpRange.Item("R1") = RngTmp.Row + 1
                    DrTmpRange.Item("C1") = RngTmp.Column + 1
                    DrTmpRange.Item("R2") = RngTmp.Row + RngTmp.RowCount
                    DrTmpRange.Item("C2") = RngTmp.Column + RngTmp.ColumnCount
                    DtTmpRange.Rows.Add(DrTmpRange)
                    DrTmpRange = Nothing
                    RngTmp.MergeCells = False
                End If
            End If
        Next IX

        RngTmpEntire.Delete(SpreadsheetGear.DeleteShiftDirection.Left)

        For IX = 0 To (DtTmpRange.Rows.Count - 1)
            ' C1 stays because every area contains TColN. Deleting column C from B2:D3 gives C2=3,
            ' i.e. B2:C3, while a one-column merge C2:C5 gets C2=2 < C1 and is dropped by the
            ' filter.
            DtTmpRange.Rows(IX).Item("C2") = DtTmpRange.Rows(IX).Item("C2") - 1
        Next IX

        DvTmpRange = New DataView(DtTmpRange)
        ' Only areas still more than one cell are merged again.
        DvTmpRange.RowFilter = "C2 > C1 OR (C2 = C1 AND R2 > R1)"
        DtTmpRange1 = DvTmpRange.ToTable()

        DtTmpRange.Dispose()
        DtTmpRange = Nothing
        DvTmpRange.Dispose()
        DvTmpRange = Nothing

        For IX = 0 To (DtTmpRange1.Rows.Count - 1)
            RngTmp = Ws.Cells(DtTmpRange1.Rows(IX).Item("R1") - 1, DtTmpRange1.Rows(IX).Item("C1") - 1, DtTmpRange1.Rows(IX).Item("R2") - 1, DtTmpRange1.Rows(IX).Item("C2") - 1)
            RngTmp.MergeCells = True
        Next IX

        DtTmpRange1.Dispose()
        DtTmpRange1 = Nothing

        Ws.Cells(TRowN - 1, TColN - 1).Select()
        Ws.Cells(TRowN - 1, TColN - 1).Activate()

    End Sub

    ''' <summary>
    ''' With no selected source file it only beeps; otherwise it passes control to ShowBkSrc without
    ''' saving the workbook.
    ''' </summary>
    Public Sub ToolBkSrcCancel()

        Dim TRCnt As Integer = 0
        Dim DrSrcFile As DataRow = Nothing

        FrmBkSrc.Focus()
        TRCnt = FrmSrcFile.GrdSrcFile.SelectedRows.Count
        Select Case True
            Case TRCnt <= 0
                p0VBBeep()
            Case Else
                DrSrcFile = Me.DvSrcFile(FrmSrcFile.GrdSrcFile.SelectedRows(0).Index).Row
                ShowBkSrc()
        End Select

    End Sub

    ''' <summary>
    ''' Prepares the correction: builds the instructions, pre-fills the keyword box from the
    ''' selected cells, and on OK runs ToolBkSrcAutoRCSub1 with the keyword text, then ShowBkSrc.
    ''' </summary>
    Public Sub ToolBkSrcAutoRC()

        Dim DrSrcFile As DataRow = Nothing
        Dim RTmp As ClsMain.EnumDlgExitCode
        Dim X As Integer = 0
        Dim TxtTypeTitle As String
        Dim TRCnt As Integer = 0
        Dim RngTmp As SpreadsheetGear.IRange = Nothing
        Dim TxtItemTitleTmp As String = ""
        Dim TxtMsgDo As String = ""
        Dim TxtTmp As String

        TxtTypeTitle = ""
        RngTmp = Nothing
        DrSrcFile = Nothing
        TxtItemTitleTmp = ""
        TxtTmp = ""
        RTmp = ClsMain.EnumDlgExitCode.ExitByCancel

        FrmBkSrc.Focus()
        TRCnt = FrmSrcFile.GrdSrcFile.SelectedRows.Count
        Select Case True
            Case TRCnt <= 0
                p0VBBeep()
            Case Else
                DrSrcFile = Me.DvSrcFile(FrmSrcFile.GrdSrcFile.SelectedRows(0).Index).Row

                FrmBkSrc.BkMain.GetLock()
                TxtTypeTitle = FrmBkSrc.BkMain.ActiveWorkbook.ActiveWorksheet.Name
                FrmBkSrc.BkMain.ReleaseLock()
                TxtMsgDo = ""
                TxtMsgDo = TxtMsgDo & "    1、如果『源文件』工作表格式有行列错动现象，可根据数据项的标题（栏目标题）出现在什么位置，"
                TxtMsgDo = TxtMsgDo & "大致推断行列是否错动。程序仅能自动校正整表内容上移或下移，并不自动校正中间插行、缺行。" & vbCrLf
                TxtMsgDo = TxtMsgDo & "    2、执行『智能校正行列错动』，可能破坏源文件的内容或格式，因此，强烈建议执行前做好『源文件』备份工作。" & vbCrLf
                TxtMsgDo = TxtMsgDo & "    3、『栏目标题关键词』(1)可输入一个或多个，一个定位可能不准；多个定位要准点，但更费时，关键词间用『、』分隔；"
                TxtMsgDo = TxtMsgDo & "(2)关键词可不完整输入；(3)关键词在工作表中不重复出现，且不与数据项内容相似，才能正确查找定位，从而正确判断行列是否错动）。" & vbCrLf
                TxtMsgDo = TxtMsgDo & "    4、为节省『栏目标题关键词』的输入时间，可事先在『源工作簿』工作表上，选定需要的栏目标题（方法：按住Ctrl键不松开，并用鼠标单击相关栏目标题）。" & vbCrLf & vbCrLf
                TxtMsgDo = TxtMsgDo & "    如需按当前工作表自动校正其他工作表行列错动，请输入栏目标题关键词，按下『确定』按钮执行："
                TxtTmp = ""
                FrmBkSrc.BkMain.GetLock()
                RngTmp = FrmBkSrc.BkMain.RangeSelection
                ' Each area of a Ctrl-click multi-selection contributes its top-left cell's text,
                ' trimmed and cut to 20 characters; blanks are skipped and the rest joined with 、.
                ' Areas reading 姓名 and "  金额 " give 姓名、金额.
                For X = 0 To (RngTmp.AreaCount - 1)
                    TxtItemTitleTmp = Trim(Mid(Trim(RngTmp.GetArea(X).Cells(0, 0).Text), 1, 20))
                    If TxtItemTitleTmp <> "" Then
                        TxtTmp = TxtTmp & IIf(TxtTmp = "", TxtItemTitleTmp, "、" & TxtItemTitleTmp)
                    End If
                Next X
                FrmBkSrc.BkMain.ReleaseLock()

                ' TxtTmp is the pre-filled keyword text and is the string ToolBkSrcAutoRCSub1
                ' receives when the dialog exits with OK.
                RTmp = p0InputBox(TxtTmp, "智能校正行列错动", TxtMsgDo, EnumMsgIcon.IconInformation)
                Select Case RTmp
                    Case EnumDlgExitCode.ExitByCancel
                        p0VBBeep()
                    Case EnumDlgExitCode.ExitByOk
                        ToolBkSrcAutoRCSub1(TxtTmp)
                        ShowBkSrc()
                    ' Any exit code other than Cancel or OK returns silently, without the beep.
                    Case Else
                        Exit Sub
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Locates each 、-separated keyword in the active worksheet's used range and records its
    ''' 1-based sheet, row and column in DtTitlePos, then passes the table to ToolBkSrcAutoRCSub2.
    ''' The Tgt and Delta columns are left empty here.
    ''' </summary>
    Public Sub ToolBkSrcAutoRCSub1(ByVal ItemTitle As String)

        Dim TxtTmpSplit() As String = Nothing
        Dim DrSrcFile As DataRow = Nothing
        Dim DtTitlePos As DataTable = Nothing
        Dim FlgRC As Boolean
        Dim X As Integer = 0
        Dim TxtMsgDo As String = ""
        Dim FoundRSub As SpreadsheetGear.IRange = Nothing
        Dim TxtTitleBare As String = ""

        DtTitlePos = Nothing
        DrSrcFile = Nothing
        X = 0
        FlgRC = False

        DtTitlePos = New DataTable()
        DtTitlePos.Columns.Add("Txt", GetType(String))
        DtTitlePos.Columns.Add("SrcW", GetType(Integer))
        DtTitlePos.Columns.Add("SrcR", GetType(Integer))
        DtTitlePos.Columns.Add("SrcC", GetType(Integer))
        DtTitlePos.Columns.Add("TgtW", GetType(Integer))
        DtTitlePos.Columns.Add("TgtR", GetType(Integer))
        DtTitlePos.Columns.Add("TgtC", GetType(Integer))
        DtTitlePos.Columns.Add("DeltaR", GetType(Integer))
        DtTitlePos.Columns.Add("DeltaC", GetType(Integer))

        FlgRC = True
        If FlgRC = True Then
            ' The blank check ignores spaces and separators, so input like "、 、" beeps and stops
            ' before any search.
            TxtTitleBare = Trim(ItemTitle)
            TxtTitleBare = TxtTitleBare.Replace(" ", "")
            TxtTitleBare = TxtTitleBare.Replace("、", "")
            If TxtTitleBare = "" Then
                FlgRC = False
                p0VBBeep()
            End If
        End If

        Dim UsdBk As SpreadsheetGear.IWorkbook
        Dim UsdWs As SpreadsheetGear.IWorksheet

        If FlgRC = True Then

            'wtm:=xlwhole 全字符匹配  wtm:=xlpart 部分字符匹配
            TxtTmpSplit = Split(ItemTitle, "、")

            With FrmBkSrc.BkMain
                .GetLock()
                UsdBk = .ActiveWorkbook
                UsdWs = UsdBk.ActiveWorksheet
                ' Empty pieces from doubled or trailing 、 are skipped; the first keyword not found
                ' ends the loop and marks the run as failed.
                For X = 0 To (TxtTmpSplit.Length - 1)
                    If TxtTmpSplit(X) <> "" Then
                        ' Searches cell values for a partial match, column by column, with
                        ' MatchCase False. The keyword may be only part of a cell's text, and the
                        ' first match found is the one recorded.
                        FoundRSub = UsdWs.UsedRange.Find(TxtTmpSplit(X), Nothing, SpreadsheetGear.FindLookIn.Values, SpreadsheetGear.LookAt.Part, SpreadsheetGear.SearchOrder.ByColumns, SpreadsheetGear.SearchDirection.Next, False)
                        If FoundRSub Is Nothing Then
                            FlgRC = False
                            Exit For
                        Else
                            DrSrcFile = DtTitlePos.NewRow()
                            DrSrcFile.Item("Txt") = TxtTmpSplit(X)
                            DrSrcFile.Item("SrcW") = UsdWs.Index + 1
                            DrSrcFile.Item("SrcR") = FoundRSub.Row + 1
                            DrSrcFile.Item("SrcC") = FoundRSub.Column + 1
                            DtTitlePos.Rows.Add(DrSrcFile)
                            DrSrcFile = Nothing
                        End If
                    End If
                Next X
                UsdWs = Nothing
                UsdBk = Nothing
                .ReleaseLock()
            End With

            If FlgRC = False Then
                ' The alert names the selected grid row's file; ToolBkSrcAutoRC only reaches here
                ' with a selection, but a direct caller must ensure one exists.
                DrSrcFile = Me.DvSrcFile(FrmSrcFile.GrdSrcFile.SelectedRows(0).Index).Row
                TxtMsgDo = "    无法在当前『源文件』（{FileName}）工作表中，找到部分或全部关键词『{ItemTitle}』，定位失败。"
                TxtMsgDo = TxtMsgDo & "因此，『智能校正行列错动』无法继续！"
                TxtMsgDo = TxtMsgDo.Replace("{FileName}", DrSrcFile.Item("FileName") & "")
                TxtMsgDo = TxtMsgDo.Replace("{ItemTitle}", ItemTitle)
                p0Alert(TxtMsgDo, "确定(&O)", EnumMsgIcon.IconInformation, 1, "智能校正行列错动")
            End If

        End If

        If FlgRC = True Then
            ' Guards against continuing with no recorded position even when every earlier check
            ' passed.
            If DtTitlePos.Rows.Count <= 0 Then
                FlgRC = False
                TxtMsgDo = "没有输入正确的『栏目标题关键词』，『智能校正行列错动』无法继续！"
                p0Alert(TxtMsgDo, "确定(&O)", EnumMsgIcon.IconInformation, 1, "智能校正行列错动")
            End If
        End If

        If FlgRC = True Then
            ToolBkSrcAutoRCSub2(DtTitlePos)
        End If

        ' ToolBkSrcAutoRCSub2 has finished with DtTitlePos by now, since it runs within this call.
        DtTitlePos.Dispose()
        DtTitlePos = Nothing

    End Sub

    ''' <summary>
    ''' Runs ToolBkSrcAutoRCSub3 on every file listed in the source grid, top to bottom, with the
    ''' main form disabled and a cancel box showing progress; each file's result text goes into its
    ''' ClFileMsg cell.
    ''' </summary>
    Public Sub ToolBkSrcAutoRCSub2(ByVal DtTitlePos As DataTable)

        Dim BkTmpPathFileName As String = ""
        Dim FrmBoxCancel As FrmCancel = Nothing
        Dim X As Integer = 0
        Dim CntFile As Integer = 0
        Dim TxtMsgDoMd As String = ""
        Dim RsltMsg As String = ""

        BkTmpPathFileName = ""
        FrmBoxCancel = Nothing
        TxtMsgDoMd = ""

        Me.Enabled = False '禁止一切键盘和鼠标输入
        CntFile = FrmSrcFile.GrdSrcFile.Rows.Count
        ' Clears every message first, so after a cancel the unprocessed files show no stale
        ' result.
        For X = 0 To (CntFile - 1)
            FrmSrcFile.GrdSrcFile.Rows(X).Cells("ClFileMsg").Value = DBNull.Value
        Next X

        FrmBoxCancel = New FrmCancel
        FrmBoxCancel.Text = "智能校正行列错动"
        For X = 0 To (CntFile - 1)
            BkTmpPathFileName = FrmSrcFile.GrdSrcFile.Rows(X).Cells("ClFileName").Value & ""
            TxtMsgDoMd = "正在校正『{FileName}』的行列错动，请按下『Esc』键或点击中断按钮中断，请稍候..."
            TxtMsgDoMd = TxtMsgDoMd.Replace("{FileName}", BkTmpPathFileName)

            ' DoEvents lets the cancel form repaint and take the Esc key or the button click while
            ' the main form is disabled.
            Application.DoEvents()
            With FrmBoxCancel
                .LblCancelMsg.Text = TxtMsgDoMd
                ' FitToDisplay runs only for the first file, so the box keeps its size and
                ' position afterwards.
                If X = 0 Then
                    FrmBoxCancel.FitToDisplay()
                End If
                .Show()
                .LblCancelMsg.Refresh()
                ' Cancel is checked before processing, so the file just announced is skipped,
                ' along with all files after it.
                If .CancelClicked = True Then
                    Exit For
                End If
            End With
            RsltMsg = ToolBkSrcAutoRCSub3(BkTmpPathFileName, DtTitlePos)
            ' An empty result is stored as DBNull, so the cell looks the same as one never
            ' processed.
            FrmSrcFile.GrdSrcFile.Rows(X).Cells("ClFileMsg").Value = IIf(RsltMsg = "", DBNull.Value, RsltMsg)
        Next X
        FrmBoxCancel.Dispose()
        FrmBoxCancel = Nothing

        StbMdbInfo.Text = "就绪"
        FrmSrcFile.GrdSrcFile.Refresh()
        ' Input is re-enabled only after the loop and the cancel box's disposal, then the
        ' completion alert is shown.
        Me.Enabled = True '允许一切键盘和鼠标输入
        Me.Focus()

        TxtMsgDoMd = "『智能校正行列错动』执行完毕，可放大『源文件』窗口，查看每个『源文件』的校正情况！"
        p0Alert(TxtMsgDoMd, "确定(&O)", EnumMsgIcon.IconInformation, 1, "智能校正行列错动")

    End Sub

End Class
