' Re-aligns a workbook file so that given label texts sit at their expected cells, and works on
' the selection in the FrmBkTgt.BkMain view. In that view it turns numeric text into numbers and
' computes summary statistics into a fixed block of the second sheet. ToolBkSrcAutoRCSub3 fills
' the Tgt and Delta columns of the caller's DtTitlePos table in place. It shifts rows and columns
' only when all labels moved by one common offset, and it returns the outcome as text.
' ToolBkTgtStat must switch to tab 0 before it calls ToolBkTgtStatGetSelDtX, which reads the
' active sheet's selection, and only then switch to tab 1 to write. Each view method holds the
' view's lock from GetLock to ReleaseLock and reports through a beep and the StbMdbInfo status
' text.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports SpreadsheetGear

Partial Public Class MdiMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Finds each key label of DtTitlePos (Txt at SrcW/SrcR/SrcC, one-based) in the workbook at FileName.
    ''' It writes the found position to TgtW/TgtR/TgtC and the offset to DeltaR/DeltaC. It shifts
    ''' rows and columns only when every label has the same offset, and returns a message.
    ''' </summary>
    Function ToolBkSrcAutoRCSub3(ByVal FileName As String, ByVal DtTitlePos As System.Data.DataTable) As String
        ' RsltMsg also works as the error flag: each later stage runs only while it is still
        ' empty, so any message stops the offset and shift work.
        Dim RsltMsg As String = "" '结果信息。
        Dim k As Integer = 0
        Dim K1 As Integer = 0
        Dim DeltaRow As Integer = 0 '行（列）错动值，正表示删除行（列）对齐，负表示插入行（列）对齐。
        Dim TgtWorkbook As IWorkbook = Nothing
        Dim SrcPos As ClsMain.StruBkPos
        Dim SrcTxt As String = ""
        Dim RsltTgtFind As String = ""
        Dim TgtR3 As IRange = Nothing
        Dim Dr3 As DataRow = Nothing
        Dim Dt3 As DataTable = Nothing
        Dim Dv3 As DataView = Nothing
        Dim colNames01() As String = Nothing

        If RsltMsg = "" Then
            Try
                ' Any exception while opening, whatever its cause, is reported as a non-Excel
                ' file, and the rest of the function is skipped.
                TgtWorkbook = Factory.GetWorkbook(FileName)
            Catch exp As Exception
                RsltMsg = "不是Excel文件，无法校正。"
            End Try
        End If
        If RsltMsg = "" Then
            ' Structure protection is lifted so that the row and column shifts below can change
            ' the sheets; each sheet is also unprotected with an empty password before it is
            ' searched.
            TgtWorkbook.ProtectStructure = False

            Select Case True
                ' The menu check chooses the mode: when checked, each label is looked for only on
                ' its own sheet SrcW; otherwise every sheet is tried in turn and gets a result of
                ' its own.
                Case MnuToolBkFormatDiff.Checked
                    '*******按源位置找到目标工作表与行列错动值*******
                    ' For　开始
                    For k = 0 To DtTitlePos.Rows.Count - 1
                        SrcTxt = DtTitlePos.Rows(k).Item("Txt")
                        SrcPos.W = DtTitlePos.Rows(k).Item("SrcW")
                        SrcPos.R = DtTitlePos.Rows(k).Item("SrcR")
                        SrcPos.C = DtTitlePos.Rows(k).Item("SrcC")
                        ' An invalid source position records the failure, but the loop goes on, so
                        ' later rows still receive target positions while the message blocks the
                        ' shift stage.
                        If Not ClsMain.p0BkPosIsValid(SrcPos, TgtWorkbook) Then
                            RsltMsg = "工作表无法找到，校正失败！"
                        Else
                            ' SrcW is one-based and the Worksheets index is zero-based, hence the
                            ' minus one.
                            With TgtWorkbook.Worksheets(SrcPos.W - 1)
                                .Unprotect("")
                                ' The first hit in row order wins, and a label inside a longer
                                ' cell text counts as a hit, so a short label can match an
                                ' unrelated cell that contains it.
                                TgtR3 = .UsedRange.Find(SrcTxt, Nothing, FindLookIn.Values, _
                                                LookAt.Part, SearchOrder.ByRows, SearchDirection.Next, False)
                                '上面的寻找参数：可以匹配部分，可以略过大小写。
                                If TgtR3 Is Nothing Then
                                    RsltMsg = "关键词无法找到，校正失败！"
                                Else
                                    Dr3 = DtTitlePos.Rows(k)
                                    ' SpreadsheetGear counts sheets, rows and columns from zero,
                                    ' so one is added to keep TgtW/TgtR/TgtC one-based like the
                                    ' Src columns they are compared with.
                                    Dr3.Item("TgtW") = .Index + 1
                                    Dr3.Item("TgtR") = TgtR3.Row + 1
                                    Dr3.Item("TgtC") = TgtR3.Column + 1
                                    Dr3 = Nothing
                                End If
                            End With
                        End If
                    Next
                    'For 结束

                    If RsltMsg = "" Then
                        '偏移量的计算
                        For k = 0 To DtTitlePos.Rows.Count - 1
                            Dr3 = DtTitlePos.Rows(k)
                            ' Worked example: a label expected at SrcR 5 and found at row 7 gives
                            ' DeltaR 2, two surplus rows above it; the subtraction is late-bound
                            ' on the row items under Option Strict Off.
                            Dr3.Item("DeltaR") = Dr3.Item("TgtR") - Dr3.Item("SrcR")
                            Dr3.Item("DeltaC") = Dr3.Item("TgtC") - Dr3.Item("SrcC")
                        Next
                        Dv3 = New DataView(DtTitlePos)
                        Dv3.RowFilter = "(1=1)"
                        ReDim colNames01(0 To 1)
                        colNames01(0) = "DeltaR"
                        colNames01(1) = "DeltaC"
                        ' The always-true filter keeps every row, and ToTable with distinct set
                        ' leaves one row per different (DeltaR, DeltaC) pair; deltas (2,0), (2,0),
                        ' (2,1) give two rows, and the shift is refused.
                        Dt3 = Dv3.ToTable(True, colNames01)
                        Erase colNames01
                        colNames01 = Nothing

                        '下面是行错动数量计算与无错动判断
                        If Dt3.Rows.Count > 1 Then
                            RsltMsg = "行列错动太厉害，无法自动校正！"
                        ElseIf Dt3.Rows(0).Item("DeltaR") = 0 And Dt3.Rows(0).Item("DeltaC") = 0 Then
                            RsltMsg = "没有发现行列错动现象！"
                        Else
                            ' With the single pair, DeltaR 2 runs BkDeleteRow twice and -3 runs
                            ' BkInsertRow three times, while 0 runs neither; the column delta is
                            ' then applied the same way.
                            DeltaRow = Dt3.Rows(0).Item("DeltaR")
                            Select Case DeltaRow
                                Case Is > 0
                                    '删除行
                                    For k = 0 To System.Math.Abs(DeltaRow) - 1
                                        ' Shifts act on the sheet of the last DtTitlePos row read,
                                        ' called once per unit of offset at the top-left cell.
                                        ' Rows are handled before columns.
                                        BkDeleteRow(TgtWorkbook.Worksheets(SrcPos.W - 1), TgtWorkbook.Worksheets(SrcPos.W - 1).Cells(0, 0))
                                    Next
                                Case Is < 0
                                    '插入行
                                    For k = 0 To System.Math.Abs(DeltaRow) - 1
                                        BkInsertRow(TgtWorkbook.Worksheets(SrcPos.W - 1), TgtWorkbook.Worksheets(SrcPos.W - 1).Cells(0, 0))
                                    Next
                            End Select

                            DeltaRow = Dt3.Rows(0).Item("DeltaC")
                            Select Case DeltaRow
                                Case Is > 0
                                    '删除列
                                    For k = 0 To System.Math.Abs(DeltaRow) - 1
                                        BkDeleteCol(TgtWorkbook.Worksheets(SrcPos.W - 1), TgtWorkbook.Worksheets(SrcPos.W - 1).Cells(0, 0))
                                    Next
                                Case Is < 0
                                    '插入列
                                    For k = 0 To System.Math.Abs(DeltaRow) - 1
                                        BkInsertCol(TgtWorkbook.Worksheets(SrcPos.W - 1), TgtWorkbook.Worksheets(SrcPos.W - 1).Cells(0, 0))
                                    Next
                            End Select

                            ' The file is saved only on this path; on the failure and no-shift
                            ' paths the function writes nothing to FileName.
                            TgtWorkbook.Save()
                            RsltMsg = "智能校正行列错动完毕！"
                        End If

                        Dt3.Dispose()
                        Dt3 = Nothing
                    End If

                Case Else
                    RsltMsg = ""
                    '*******逐个工作表找到行列错动值并校正*******
                    ' For　开始
                    For K1 = 0 To TgtWorkbook.Worksheets.Count - 1
                        ' RsltTgtFind holds just this sheet's outcome and is reset per sheet, so a
                        ' failure on one sheet does not stop the others from being checked.
                        RsltTgtFind = ""

                        For k = 0 To DtTitlePos.Rows.Count - 1
                            SrcTxt = DtTitlePos.Rows(k).Item("Txt")
                            SrcPos.W = DtTitlePos.Rows(k).Item("SrcW")
                            SrcPos.R = DtTitlePos.Rows(k).Item("SrcR")
                            SrcPos.C = DtTitlePos.Rows(k).Item("SrcC")
                            ' The Tgt and Delta columns of DtTitlePos are overwritten for every
                            ' sheet, so after the loop they hold values from the last sheet where
                            ' labels were found.
                            With TgtWorkbook.Worksheets(K1)
                                .Unprotect("")
                                TgtR3 = .UsedRange.Find(SrcTxt, Nothing, FindLookIn.Values, _
                                                LookAt.Part, SearchOrder.ByRows, SearchDirection.Next, False)
                                If TgtR3 Is Nothing Then
                                    ' A missing label is recorded but the remaining labels are
                                    ' still searched; the non-empty RsltTgtFind then keeps this
                                    ' sheet out of the offset and shift stage.
                                    RsltTgtFind = "关键词无法找到，校正失败"
                                Else
                                    Dr3 = DtTitlePos.Rows(k)
                                    Dr3.Item("TgtW") = .Index + 1
                                    Dr3.Item("TgtR") = TgtR3.Row + 1
                                    Dr3.Item("TgtC") = TgtR3.Column + 1
                                    ' SrcPos.W follows the sheet being searched, so the shifts
                                    ' below act on sheet K1 rather than on the sheet named by
                                    ' SrcW.
                                    SrcPos.W = .Index + 1
                                    Dr3 = Nothing
                                End If
                            End With
                        Next '内部For

                        ' This stage runs only when every label was found on this sheet, so all
                        ' Tgt values compared here come from the same sheet.
                        If RsltTgtFind = "" Then
                            '偏移量的计算
                            For k = 0 To DtTitlePos.Rows.Count - 1
                                Dr3 = DtTitlePos.Rows(k)
                                Dr3.Item("DeltaR") = Dr3.Item("TgtR") - Dr3.Item("SrcR")
                                Dr3.Item("DeltaC") = Dr3.Item("TgtC") - Dr3.Item("SrcC")
                            Next
                            Dv3 = New DataView(DtTitlePos)
                            Dv3.RowFilter = "(1=1)"
                            ReDim colNames01(0 To 1)
                            colNames01(0) = "DeltaR"
                            colNames01(1) = "DeltaC"
                            Dt3 = Dv3.ToTable(True, colNames01)
                            Erase colNames01
                            colNames01 = Nothing

                            If Dt3.Rows.Count > 1 Then
                                RsltTgtFind = "行列错动太厉害，无法自动校正"
                            ElseIf Dt3.Rows(0).Item("DeltaR") = 0 And Dt3.Rows(0).Item("DeltaC") = 0 Then
                                RsltTgtFind = "没有发现行列错动现象"
                            Else
                                DeltaRow = Dt3.Rows(0).Item("DeltaR")
                                Select Case DeltaRow
                                    Case Is > 0
                                        '删除行
                                        For k = 0 To System.Math.Abs(DeltaRow) - 1
                                            BkDeleteRow(TgtWorkbook.Worksheets(SrcPos.W - 1), TgtWorkbook.Worksheets(SrcPos.W - 1).Cells(0, 0))
                                        Next
                                    Case Is < 0
                                        '插入行
                                        For k = 0 To System.Math.Abs(DeltaRow) - 1
                                            BkInsertRow(TgtWorkbook.Worksheets(SrcPos.W - 1), TgtWorkbook.Worksheets(SrcPos.W - 1).Cells(0, 0))
                                        Next
                                End Select

                                DeltaRow = Dt3.Rows(0).Item("DeltaC")
                                Select Case DeltaRow
                                    Case Is > 0
                                        '删除列
                                        For k = 0 To System.Math.Abs(DeltaRow) - 1
                                            BkDeleteCol(TgtWorkbook.Worksheets(SrcPos.W - 1), TgtWorkbook.Worksheets(SrcPos.W - 1).Cells(0, 0))
                                        Next
                                    Case Is < 0
                                        '插入列
                                        For k = 0 To System.Math.Abs(DeltaRow) - 1
                                            BkInsertCol(TgtWorkbook.Worksheets(SrcPos.W - 1), TgtWorkbook.Worksheets(SrcPos.W - 1).Cells(0, 0))
                                        Next
                                End Select

                                ' Saving happens after each corrected sheet, so shifts on earlier
                                ' sheets are already written before later sheets are processed.
                                TgtWorkbook.Save()
                                RsltTgtFind = "智能校正行列错动完毕"
                            End If

                            Dt3.Dispose()
                            Dt3 = Nothing
                        End If

                        ' Each sheet's outcome is prefixed with its one-based number and joined to
                        ' the others with a full-width semicolon, one entry per sheet.
                        RsltTgtFind = "工作表{K}：" & RsltTgtFind
                        RsltTgtFind = RsltTgtFind.Replace("{K}", CStr(K1 + 1))
                        RsltMsg = RsltMsg & IIf(RsltMsg = "", RsltTgtFind, "；" & RsltTgtFind)
                    Next
                    'For 结束

                    If Len(RsltMsg) > 3000 Then
                        ' A workbook with many sheets yields a long message, so it is cut to its
                        ' first 3000 characters and ends with an ellipsis.
                        RsltMsg = Mid(RsltMsg, 1, 3000) & "......"
                    End If
            End Select

            ' Close is reached on every path that opened the workbook, whichever mode ran and
            ' whatever the outcome.
            TgtWorkbook.Close()
            TgtWorkbook = Nothing
        End If

        Return RsltMsg
    End Function


    ''' <summary>
    ''' Turns numeric text in the selection of the view's first tab into numbers by entering each
    ''' value again as a formula, then beeps and reports on the status bar.
    ''' </summary>
    Public Sub ToolBkTgtCVal()
        Dim StrRslt As String = ""

        Dim BkRange As IRange = Nothing
        Dim BkArea As IRange = Nothing

        Dim XRs As Integer = 0
        Dim XCs As Integer = 0

        Dim XR As Integer = 0
        Dim XC As Integer = 0
        Dim XA As Integer = 0

        Dim BkVal As String = ""

        With FrmBkTgt.BkMain
            ' GetLock guards the view's workbook while cells are read and written, and it is
            ' paired with ReleaseLock at the end.
            .GetLock()
            ' Tab 0 is activated first so that RangeSelection is the selection on the first sheet.
            .ActiveTabIndex = 0

            BkArea = .RangeSelection
            BkRange = BkArea.Worksheet.UsedRange
            ' These are the last used row and column of the sheet, and they cap the loops below. A
            ' whole-column selection on a sheet whose last used row is 20 therefore stops at row 20
            ' instead of walking every row of the sheet.
            XRs = BkRange.Row + BkRange.Rows.Count - 1
            XCs = BkRange.Column + BkRange.Columns.Count - 1

            ' For　开始，
            For XA = 0 To BkArea.AreaCount - 1

                BkRange = BkArea.GetArea(XA)

                For XR = 0 To BkRange.Rows.Count - 1
                    For XC = 0 To BkRange.Columns.Count - 1

                        ' Value comes back as an object and is turned into text under Option
                        ' Strict Off; an empty cell gives no numeric text and is left alone.
                        BkVal = BkRange.Cells(XR, XC).Value
                        '如果单元格是文本或者数字，并且能被计算，则替换为计算值。
                        ' Only the text format is cleared, so that numeric text can become a number.
                        ' Date, percent and currency formats stay.
                        If BkRange.Cells(XR, XC).NumberFormat = "@" Then BkRange.Cells(XR, XC).NumberFormat = ""
                        '20130112测试，文本数字也能被计算！
                        If IsNumeric(BkVal) Then
                            ' Writing the text through Formula makes the workbook parse it as
                            ' typed input, so text "12.5" becomes the number 12.5.
                            BkRange.Cells(XR, XC).Formula = BkVal
                        End If
                        ' The absolute column is compared with the last used column: an area
                        ' starting at column index 2, in a used range ending at index 4, stops
                        ' after XC is 2. The row check below works the same way.
                        If BkRange.Column + XC >= XCs Then Exit For
                    Next
                    If BkRange.Row + XR >= XRs Then Exit For
                Next

                'For 结束
            Next

            .ReleaseLock()
        End With

        ClsMain.p0VBBeep("")
        StrRslt = "『目标工作簿-提取结果数据表』选定区域（单元格）文本数字->可计算数值转换执行完毕。"
        StbMdbInfo.Text = StrRslt
    End Sub

    ''' <summary>
    ''' Computes summary statistics and bin counts of the numbers selected on the first tab and
    ''' writes them into a fixed block on the second sheet.
    ''' </summary>
    Public Sub ToolBkTgtStat()
        Dim StrRslt As String = ""

        Dim Dt3 As DataTable = Nothing
        Dim sIdx As Integer = 0

        Dim vFilter As String = ""
        Dim iRow As Integer = 0
        Dim iCol As Integer = 0
        Dim zVal As String = ""
        Dim zTxt1 As String = ""
        Dim zTxt2 As String = ""

        With FrmBkTgt.BkMain
            .GetLock()
            .ActiveTabIndex = 0

            ' The helper reads the active sheet's selection, so it must run while tab 0 is still
            ' active.
            Dt3 = Me.ToolBkTgtStatGetSelDtX

            .ActiveTabIndex = 1

            ' Worksheets is zero-based, so index 1 is the second sheet, the one shown on tab 1.
            With .ActiveWorkbook.Worksheets(1)
                .Unprotect("")
                iRow = 9
                iCol = 5
                zVal = ""
                ' Positions are written one-based and reduced by one for the zero-based Cells, so
                ' row 9 column 5 is E9. E9 to E15 and E21 to F25 are cleared first, so a cell this
                ' run leaves empty shows no stale value.
                .Cells(iRow - 1, iCol - 1).Formula = zVal
                iRow = 9 + 1
                iCol = 4 + 1
                zVal = ""
                .Cells(iRow - 1, iCol - 1).Formula = zVal
                iRow = 10 + 1
                iCol = 4 + 1
                zVal = ""
                .Cells(iRow - 1, iCol - 1).Formula = zVal
                iRow = 11 + 1
                iCol = 4 + 1
                zVal = ""
                .Cells(iRow - 1, iCol - 1).Formula = zVal
                iRow = 12 + 1
                iCol = 4 + 1
                zVal = ""
                .Cells(iRow - 1, iCol - 1).Formula = zVal

                iRow = 13 + 1
                iCol = 4 + 1
                zVal = ""
                .Cells(iRow - 1, iCol - 1).Formula = zVal
                iRow = 14 + 1
                iCol = 4 + 1
                zVal = ""
                .Cells(iRow - 1, iCol - 1).Formula = zVal

                For sIdx = 21 To 25
                    iRow = sIdx
                    iCol = 4 + 1
                    zVal = ""
                    .Cells(iRow - 1, iCol - 1).Formula = zVal
                    iRow = sIdx
                    iCol = 5 + 1
                    zVal = ""
                    .Cells(iRow - 1, iCol - 1).Formula = zVal
                Next

                iRow = 9
                iCol = 5
                ' E9 to E14 receive sum, count, mean, minimum, maximum and standard deviation of
                ' X, and appending an empty string turns each Compute result into text for the
                ' cell.
                zVal = Dt3.Compute("SUM(X)", "1=1") & ""
                .Cells(iRow - 1, iCol - 1).Formula = zVal
                iRow = 9 + 1
                iCol = 4 + 1
                zVal = Dt3.Compute("COUNT(X)", "1=1") & ""
                .Cells(iRow - 1, iCol - 1).Formula = zVal
                iRow = 10 + 1
                iCol = 4 + 1
                zVal = Dt3.Compute("AVG(X)", "1=1") & ""
                .Cells(iRow - 1, iCol - 1).Formula = zVal
                iRow = 11 + 1
                iCol = 4 + 1
                zVal = Dt3.Compute("MIN(X)", "1=1") & ""
                .Cells(iRow - 1, iCol - 1).Formula = zVal
                iRow = 12 + 1
                iCol = 4 + 1
                zVal = Dt3.Compute("MAX(X)", "1=1") & ""
                .Cells(iRow - 1, iCol - 1).Formula = zVal
                iRow = 13 + 1
                iCol = 4 + 1
                zVal = Dt3.Compute("STDEV(X)", "1=1") & ""
                .Cells(iRow - 1, iCol - 1).Formula = zVal

                iRow = 13 + 1
                iCol = 4 + 1
                ' E14 (standard deviation) and E11 (mean) are read back, and E15 becomes
                ' 100·sd/mean in percent: sd 2 and mean 8 give 25. E15 stays empty when the mean
                ' is 0.
                zTxt1 = .Cells(iRow - 1, iCol - 1).Value & ""
                iRow = 10 + 1
                iCol = 5
                zTxt2 = .Cells(iRow - 1, iCol - 1).Value & ""
                iRow = 14 + 1
                iCol = 4 + 1
                zVal = ""
                If zTxt1 <> "" And Val(zTxt2) <> 0 Then
                    zVal = (Val(zTxt1) / Val(zTxt2)) * 100
                    .Cells(iRow - 1, iCol - 1).Formula = zVal
                End If

                ' Rows 21 to 25 are bins, with the lower bound in column C and the upper bound in
                ' column D; a row whose bounds are not both numeric keeps empty E and F cells.
                For sIdx = 21 To 25
                    iRow = sIdx
                    iCol = 3
                    zTxt1 = .Cells(iRow - 1, iCol - 1).Value & ""
                    iRow = sIdx
                    iCol = 4
                    zTxt2 = .Cells(iRow - 1, iCol - 1).Value & ""
                    If IsNumeric(zTxt1) And IsNumeric(zTxt2) Then
                        ' The interval is half-open: bounds 10 and 20 over the values 5, 12, 19
                        ' and 20 count 2. CDbl then CStr rewrites each bound as a plain number for
                        ' the filter.
                        vFilter = "X >= {Txt1} AND X < {Txt2}"
                        vFilter = vFilter.Replace("{Txt1}", CStr(CDbl(zTxt1)))
                        vFilter = vFilter.Replace("{Txt2}", CStr(CDbl(zTxt2)))
                        zVal = Dt3.Compute("COUNT(X)", vFilter) & ""
                        iRow = sIdx
                        iCol = 4 + 1
                        .Cells(iRow - 1, iCol - 1).Formula = zVal
                        iRow = sIdx
                        iCol = 4 + 1
                        ' The bin count just written to E is read back with the total count in
                        ' E10, so F is the bin's share in percent: 2 of 4 gives 50.
                        zTxt1 = .Cells(iRow - 1, iCol - 1).Value & ""
                        iRow = 9 + 1
                        iCol = 4 + 1
                        zTxt2 = .Cells(iRow - 1, iCol - 1).Value & ""
                        iRow = sIdx
                        iCol = 5 + 1
                        If zTxt1 <> "" And Val(zTxt2) <> 0 Then
                            zVal = (Val(zTxt1) / Val(zTxt2)) * 100
                            .Cells(iRow - 1, iCol - 1).Formula = zVal
                        End If

                    End If
                Next

                ' The sheet is protected again with an empty password once all results are
                ' written.
                .Protect("")
            End With
            ' The table made by ToolBkTgtStatGetSelDtX belongs to this method, which disposes it
            ' here.
            Dt3.Dispose()
            Dt3 = Nothing

            .ReleaseLock()
        End With

        ClsMain.p0VBBeep("")
        StrRslt = "『目标工作簿-提取结果数据表』选定区域（单元格）基本统计参数计算执行完毕。"
        StbMdbInfo.Text = StrRslt
    End Sub

    ''' <summary>
    ''' Collects every numeric cell value in the view's current selection, capped at the used range,
    ''' into a new one-column Double table X. The caller owns and disposes the returned table. The
    ''' helper does not choose a tab and reads whichever sheet is active.
    ''' </summary>
    Public Function ToolBkTgtStatGetSelDtX() As System.Data.DataTable

        Dim Dr3 As DataRow = Nothing
        Dim Dt3 As DataTable = Nothing

        Dim BkRange As IRange = Nothing
        Dim BkArea As IRange = Nothing
        Dim XRs As Integer = 0
        Dim XCs As Integer = 0

        Dim XR As Integer = 0
        Dim XC As Integer = 0
        Dim XA As Integer = 0

        Dim BkVal As String = ""

        Dt3 = New DataTable() '数据表
        '添加数据列
        Dt3.Columns.Add("X", GetType(Double))

        With FrmBkTgt.BkMain
            ' Takes its own lock on the view and releases it before returning the table.
            .GetLock()
            BkArea = .RangeSelection
            BkRange = BkArea.Worksheet.UsedRange
            XRs = BkRange.Row + BkRange.Rows.Count - 1
            XCs = BkRange.Column + BkRange.Columns.Count - 1

            '*******取得数据到DataTable基础数据表中********************************
            ' For　开始，
            For XA = 0 To BkArea.AreaCount - 1

                BkRange = BkArea.GetArea(XA)

                For XR = 0 To BkRange.Rows.Count - 1
                    For XC = 0 To BkRange.Columns.Count - 1

                        BkVal = BkRange.Cells(XR, XC).Value
                        If IsNumeric(BkVal) Then
                            Dr3 = Dt3.NewRow()
                            ' Each numeric cell adds one row, duplicates included, so repeated
                            ' values weigh fully in COUNT and in the other statistics.
                            Dr3.Item("X") = CDbl(BkVal)
                            Dt3.Rows.Add(Dr3)
                            Dr3 = Nothing
                        End If
                        If BkRange.Column + XC >= XCs Then Exit For
                    Next
                    If BkRange.Row + XR >= XRs Then Exit For
                Next

                'For 结束
            Next

            .ReleaseLock()
        End With

        Return Dt3
    End Function
End Class
