Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms

''' <summary>Extract the mapped cells into the target workbook, the trial limit, and export.</summary>
Public Class ExtractTests
    ''' <summary>
    ''' Read afresh on each use, so assertions see the first sheet of the workbook the target window
    ''' holds at that moment, not one captured earlier.
    ''' </summary>
    Private Shared ReadOnly Property Tgt As IWorksheet
        Get
            Return MyProject.Forms.FrmBkTgt.BkMain.ActiveWorkbook.Worksheets(0)
        End Get
    End Property

    ''' <summary>
    ''' Text of the message column for a zero-based source-list row; an empty cell comes back as an
    ''' empty string.
    ''' </summary>
    Private Shared Function Msg(ByVal Row As Integer) As String
        Return SourceListTests.Cell(Row, "ClFileMsg")
    End Function

    ''' <summary>Runs 提取 as a person does: the start row typed into its dialog, the closing message acknowledged.</summary>
    Private Shared Function Extract(ByVal Main As MdiMain, ByVal StartRow As String) As List(Of String)
        Dim Seen As New List(Of String)
        ' Both answers are registered ahead of the click that brings up the start-row input and
        ' the closing alert.
        Ui.AnswerInput(StartRow)
        Ui.AnswerAlert(1, Seen)
        ' SetStatus recomputes which commands are enabled, so the extract item matches the current
        ' list and window before it is clicked.
        Main.SetStatus()
        Ui.Click(Main.MnuExecDoExtract)
        Return Seen
    End Function

    <Fact>
    Public Sub ExtractWritesARowPerFileFillsMappingsDownAndMarksEachFile()
        Ui.Run(Sub()
                   Dim Dir As String = Ui.NewFolder()
                   ' B3 is zero-based row 2, column 1; the mapping below names it as sheet 1, row
                   ' 3, column 2 and sends it to target column 2, which is zero-based column 1.
                   Dim A As String = Ui.MakeBook(Path.Combine(Dir, "a.xls"), {"B3=张三", "C3=90"})
                   Dim Book As IWorkbook = Factory.GetWorkbook(A)
                   ' Cells(2, 2) is C3; its two-decimal format is expected to come through, so 90
                   ' reads as 90.00 in the target.
                   Book.Worksheets(0).Cells(2, 2).NumberFormat = "0.00"
                   Book.Save()
                   ' The apostrophe stores 85 as text in the source, yet the target is expected to
                   ' hold the number 85.
                   Dim B As String = Ui.MakeBook(Path.Combine(Dir, "b.xls"), {"B3=李四", "C3='85"})
                   Dim Bad As String = Path.Combine(Dir, "c.xls")
                   File.WriteAllText(Bad, "no spreadsheet")
                   Dim Main As MdiMain = Ui.StartMain()
                   SourceListTests.AddFiles(Main, A, B, Bad)
                   ' Only the first row gets a mapping; the check after extraction finds the third
                   ' row holding the same string, so under this option the first row's mapping
                   ' serves every file, the failed one included.
                   MyProject.Forms.FrmSrcFile.GrdSrcFile.Rows(0).Cells("ClFilePos").Value = "2=1,3,2;3=1,3,3"
                   Ui.Click(Main.MnuToolBkFormatDiff)
                   ' Start row 2 is zero-based row 1, so the first file lands in Cells(1, x) and
                   ' the second in Cells(2, x).
                   Dim Seen As List(Of String) = Extract(Main, "2")
                   Assert.Contains("数据提取", Seen(0))
                   Assert.Equal({"张三", "90.00"}, {Tgt.Cells(1, 1).Text, Tgt.Cells(1, 2).Text})
                   Assert.Equal("李四", Tgt.Cells(2, 1).Text)
                   Assert.Equal(85.0, Tgt.Cells(2, 2).Value)
                   ' The file that is not a workbook writes no row, so zero-based row 3 stays
                   ' empty.
                   Assert.Equal("", Tgt.Cells(3, 1).Text)
                   Assert.Equal({"提取成功", "提取成功", "提取失败，原因：不是Excel文件。"}, {Msg(0), Msg(1), Msg(2)})
                   Assert.Equal("2=1,3,2;3=1,3,3", SourceListTests.Cell(2, "ClFilePos"))
                   Assert.True(Main.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub SameFormatWritesARowPerSheet()
        Ui.Run(Sub()
                   Dim Dir As String = Ui.NewFolder()
                   ' Three sheets, each with a different B3; under the same-format option each
                   ' sheet, not each file, gives a target row.
                   Dim A As String = Ui.MakeBook(Path.Combine(Dir, "a.xls"), {"B3=1"}, {"B3=2"}, {"B3=3"})
                   Dim Main As MdiMain = Ui.StartMain()
                   SourceListTests.AddFiles(Main, A)
                   MyProject.Forms.FrmSrcFile.GrdSrcFile.Rows(0).Cells("ClFilePos").Value = "2=1,3,2"
                   Ui.Click(Main.TlbToolBkFormatSame)
                   Extract(Main, "2")
                   Assert.Equal({"1", "2", "3", ""}, Enumerable.Range(1, 4).Select(Function(R) Tgt.Cells(R, 1).Text).ToArray())
                   Assert.Equal("提取成功", Msg(0))
               End Sub)
    End Sub

    <Fact>
    Public Sub TheStartRowIsClampedAndCancelLeavesTheTarget()
        Ui.Run(Sub()
                   Dim A As String = Ui.MakeBook(Path.Combine(Ui.NewFolder(), "a.xls"), {"B3=甲"})
                   Dim Main As MdiMain = Ui.StartMain()
                   SourceListTests.AddFiles(Main, A)
                   MyProject.Forms.FrmSrcFile.GrdSrcFile.Rows(0).Cells("ClFilePos").Value = "2=1,3,2"
                   Ui.Click(Main.MnuToolBkFormatDiff)
                   ' A title in row 0 of column B, which the first extraction is expected to
                   ' overwrite.
                   Tgt.Cells(0, 1).Formula = "标题"
                   ' A start row that is not a number ends up as row 1, so the title is replaced
                   ' by the extracted value.
                   Extract(Main, "abc")
                   Assert.Equal("甲", Tgt.Cells(0, 1).Text)
                   ' Start row 15 is held down to row 10, zero-based 9, while row 2 stays empty.
                   Extract(Main, "15")
                   Assert.Equal({"甲", "", "甲"}, {Tgt.Cells(0, 1).Text, Tgt.Cells(1, 1).Text, Tgt.Cells(9, 1).Text})
                   ' Cancelling the start-row input extracts nothing, so row 10 keeps its earlier
                   ' value.
                   Ui.AnswerInput("3", False)
                   Ui.Click(Main.MnuExecDoExtract)
                   Assert.Equal("甲", Tgt.Cells(9, 1).Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub UnregisteredAnExtractionWritesAtMostTenRows()
        Ui.Run(Sub()
                   Dim Dir As String = Ui.NewFolder()
                   ' Twelve files whose A1 holds 1 to 12, two more than an unregistered extraction
                   ' may write.
                   Dim Files As String() = Enumerable.Range(1, 12).Select(Function(I) Ui.MakeBook(Path.Combine(Dir, I & ".xls"), {"A1=" & I})).ToArray()
                   Dim Sheets As String() = Enumerable.Range(1, 12).Select(Function(I) "A1=" & I).ToArray()
                   Dim Wide As String = Ui.MakeBook(Path.Combine(Dir, "wide.xls"), Sheets.Select(Function(S) {S}).ToArray())
                   Dim Main As MdiMain = Ui.StartMain()
                   Assert.False(Main.AppRegistIf)
                   SourceListTests.AddFiles(Main, Files)
                   ' Target column 1, that is A, takes sheet 1, row 1, column 1 of each file.
                   MyProject.Forms.FrmSrcFile.GrdSrcFile.Rows(0).Cells("ClFilePos").Value = "1=1,1,1"
                   Ui.Click(Main.MnuToolBkFormatDiff)
                   Extract(Main, "1")
                   ' Start row 1 puts files 1 to 10 in zero-based rows 0 to 9; the eleventh file
                   ' writes nothing.
                   Assert.Equal("10", Tgt.Cells(9, 0).Text)
                   Assert.Equal("", Tgt.Cells(10, 0).Text)
                   Assert.Equal("提取成功", Msg(9))
                   Assert.Equal("提取失败，原因：软件未注册，数据提取行数不能超过10行。", Msg(10))
                   SourceListTests.SelectRows(Enumerable.Range(0, 12).ToArray())
                   Ui.Click(Main.MnuExecRemoveSrcFile)
                   SourceListTests.AddFiles(Main, Wide)
                   MyProject.Forms.FrmSrcFile.GrdSrcFile.Rows(0).Cells("ClFilePos").Value = "1=1,1,1"
                   Ui.Click(Main.MnuToolBkFormatSame)
                   Extract(Main, "1")
                   ' From the twelve-sheet workbook only the first ten sheets are written.
                   Assert.Equal({"10", ""}, {Tgt.Cells(9, 0).Text, Tgt.Cells(10, 0).Text})
                   ' Though ten of its rows were written, the file as a whole is marked with the
                   ' limit failure.
                   Assert.Equal("提取失败，原因：软件未注册，数据提取行数不能超过10行。", Msg(0))
               End Sub)
    End Sub

    <Fact>
    Public Sub ExportSavesTheTargetAsXlsAndSaysItCannotBeOpened()
        Ui.Run(Sub()
                   Dim Dir As String = Ui.NewFolder()
                   Dim Main As MdiMain = Ui.StartMain()
                   Tgt.Cells(1, 1).Formula = "甲"
                   MyProject.Forms.FrmBkTgt.Activate()
                   ' The data-and-statistics option is expected to save two sheets; the data-only
                   ' option below saves one.
                   Ui.Click(Main.MnuToolTgtExpSheetsDataAndStat)
                   Dim Offered As New List(Of String), Said As New List(Of String)
                   ' Records the default file name the save dialog offers and answers the dialog
                   ' with this path.
                   Ui.AnswerFileDialog(Offered, Path.Combine(Dir, "all.xls"))
                   Ui.AnswerAlert(1, Said)
                   Ui.Click(Main.MnuExecDoExport)
                   ' The offered names carry a counter: 1 for the first export, 2 for the second.
                   Assert.Equal("TFExcelExtractorFile1.xls", Offered(0))
                   Assert.Contains("无法自动打开", Said(0))
                   Dim Saved As IWorkbook = Factory.GetWorkbook(Path.Combine(Dir, "all.xls"))
                   Assert.Equal(2, Saved.Worksheets.Count)
                   Assert.Equal("甲", Saved.Worksheets(0).Cells(1, 1).Text)
                   Ui.Click(Main.TlbToolTgtExpSheetsDataOnly)
                   Ui.AnswerFileDialog(Offered, Path.Combine(Dir, "data.xls"))
                   Ui.AnswerAlert(1, Said)
                   Ui.Click(Main.TlbExecDoExport)
                   Assert.Equal("TFExcelExtractorFile2.xls", Offered(1))
                   Assert.Equal(1, Factory.GetWorkbook(Path.Combine(Dir, "data.xls")).Worksheets.Count)
               End Sub)
    End Sub
End Class
