Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms

''' <summary>Tools of the source workbook — insert/delete rows and columns, save, cancel, auto-correct shifted rows and columns.</summary>
Public Class SourceToolTests
    ''' <summary>
    ''' Source workbook view on the default FrmBkSrc form. It is read again on every use, so it
    ''' follows whichever form instance the current test has started.
    ''' </summary>
    Private Shared ReadOnly Property View As WorkbookView
        Get
            Return MyProject.Forms.FrmBkSrc.BkMain
        End Get
    End Property

    ''' <summary>
    ''' First worksheet of the workbook the source view shows. The tests below expect it to hold the
    ''' listed file once StartWith has run.
    ''' </summary>
    Private Shared ReadOnly Property Sheet As IWorksheet
        Get
            Return View.ActiveWorkbook.Worksheets(0)
        End Get
    End Property

    ''' <summary>Starts with one listed file, merged B2:B4, and the source window active.</summary>
    Private Shared Function StartWith(ByVal File As String) As MdiMain
        ' Merges B2:B4 (zero-based rows 1 to 3, column 1) and saves it before the program starts.
        ' This way the merge is in the file the program loads, and is not added to the view
        ' afterwards.
        Dim Book As IWorkbook = Factory.GetWorkbook(File)
        Book.Worksheets(0).Cells(1, 1, 3, 1).MergeCells = True
        Book.Save()
        Dim Main As MdiMain = Ui.StartMain()
        SourceListTests.AddFiles(Main, File)
        MyProject.Forms.FrmBkSrc.Activate()
        Return Main
    End Function

    ''' <summary>
    ''' Describes the merge area holding a cell as zero-based "row,column:rows x columns". B2:B4
    ''' gives "1,1:3x1", and an unmerged cell gives its own "r,c:1x1".
    ''' </summary>
    Private Shared Function Merge(ByVal Row As Integer, ByVal Column As Integer) As String
        Dim Area As IRange = Sheet.Cells(Row, Column).EntireMergeArea
        Return Area.Row & "," & Area.Column & ":" & Area.RowCount & "x" & Area.ColumnCount
    End Function

    Private Shared Function NewBook() As String
        ' Puts a1 at (0,0), b2 at (1,1), c3 at (2,2), a5 at (4,0) and e1 at (0,4), so each shift
        ' direction moves a known value past or across the B2:B4 merge.
        Return Ui.MakeBook(Path.Combine(Ui.NewFolder(), "a.xls"), {"A1=a1", "B2=b2", "C3=c3", "A5=a5", "E1=e1"})
    End Function

    <Fact>
    Public Sub InsertRowMovesCellsDownAndGrowsTheMergeItCrosses()
        Ui.Run(Sub()
                   Dim Main As MdiMain = StartWith(NewBook())
                   ' Row 2 lies inside the merge's rows 1 to 3, so the inserted row crosses the
                   ' merge rather than starting at it.
                   Sheet.Cells(2, 0).Activate()
                   Ui.Click(Main.MnuToolBkSrcInsertRow)
                   ' The new row 2 is empty, c3 moves from row 2 to row 3, and a5 moves from row 4
                   ' to row 5.
                   Assert.Equal({"", "c3", "a5"}, {Sheet.Cells(2, 2).Text, Sheet.Cells(3, 2).Text, Sheet.Cells(5, 0).Text})
                   ' The merge keeps its start and grows from 3 to 4 rows, because the insertion
                   ' was inside it.
                   Assert.Equal("1,1:4x1", Merge(1, 1))
                   Assert.Equal({2, 0}, {View.ActiveCell.Row, View.ActiveCell.Column})
                   ' With no file row selected in the list, calling the tool directly must leave
                   ' the unsaved edit in A1 as it is.
                   MyProject.Forms.FrmSrcFile.GrdSrcFile.ClearSelection()
                   Sheet.Cells(0, 0).Formula = "kept"
                   Main.ToolBkSrcInsertRow()
                   Assert.Equal("kept", Sheet.Cells(0, 0).Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub DeleteRowMovesCellsUpAndShrinksTheMerge()
        Ui.Run(Sub()
                   Dim Main As MdiMain = StartWith(NewBook())
                   ' Deleting row 2, the merge's last row, removes c3 and pulls a5 from row 4 up
                   ' to row 3. The merge shrinks from 3 to 2 rows.
                   Sheet.Cells(2, 0).Activate()
                   Ui.Click(Main.TlbToolBkSrcDeleteRow)
                   Assert.Equal({"", "a5"}, {Sheet.Cells(2, 2).Text, Sheet.Cells(3, 0).Text})
                   Assert.Equal("1,1:2x1", Merge(1, 1))
                   Assert.Equal({2, 0}, {View.ActiveCell.Row, View.ActiveCell.Column})
               End Sub)
    End Sub

    <Fact>
    Public Sub InsertColumnMovesCellsRightAndMovesTheMergeStartingThere()
        Ui.Run(Sub()
                   Dim Main As MdiMain = StartWith(NewBook())
                   ' Column 1 is the merge's own and only column, so the insertion starts exactly
                   ' at the merge.
                   Sheet.Cells(0, 1).Activate()
                   Ui.Click(Main.MnuToolBkSrcInsertCol)
                   Assert.Equal({"", "b2", "e1", "a1"}, {Sheet.Cells(1, 1).Text, Sheet.Cells(1, 2).Text, Sheet.Cells(0, 5).Text, Sheet.Cells(0, 0).Text})
                   ' A merge that starts at the inserted column moves right as a whole instead of
                   ' growing. The new cell at (1,1) is a plain 1x1 cell.
                   Assert.Equal("1,2:3x1", Merge(1, 2))
                   Assert.Equal("1,1:1x1", Merge(1, 1))
               End Sub)
    End Sub

    <Fact>
    Public Sub DeleteColumnMovesCellsLeftAndDropsTheMergeItHeld()
        Ui.Run(Sub()
                   Dim Main As MdiMain = StartWith(NewBook())
                   ' Deleting column B removes the whole one-column merge. c3 moves from column 2
                   ' to 1, and e1 from column 4 to 3.
                   Sheet.Cells(0, 1).Activate()
                   Ui.Click(Main.TlbToolBkSrcDeleteCol)
                   Assert.Equal({"c3", "e1"}, {Sheet.Cells(2, 1).Text, Sheet.Cells(0, 3).Text})
                   Assert.False(Sheet.Cells(1, 1).MergeCells)
               End Sub)
    End Sub

    <Fact>
    Public Sub MergedAreasFollowTheShiftedRowsAndColumns()
        Ui.Run(Sub()
                   Dim Main As MdiMain = Ui.StartMain()
                   ' The bookkeeping methods are called directly on a worksheet of a separately
                   ' loaded book, so no view or file list takes part.
                   Dim Book As IWorkbook = Factory.GetWorkbook(Ui.XlwtBook())
                   Dim Ws As IWorksheet = Book.Worksheets(0)
                   Dim Area As Func(Of Integer, Integer, String) = Function(R, C)
                                                                       Dim A As IRange = Ws.Cells(R, C).EntireMergeArea
                                                                       Return A.Row & "," & A.Column & ":" & A.RowCount & "x" & A.ColumnCount
                                                                   End Function
                   ' Two merges: rows 2 to 4 by columns 1 to 2, and rows 7 to 8 by columns 0 to 2.
                   Ws.Cells(2, 1, 4, 2).MergeCells = True
                   Ws.Cells(7, 0, 8, 2).MergeCells = True
                   ' Inserting at row 2, the first merge's top row, moves both merges down whole
                   ' (2→3 and 7→8) without growing either.
                   Main.BkInsertRow(Ws, Ws.Cells(2, 0))
                   Assert.Equal({"3,1:3x2", "8,0:2x3"}, {Area(3, 1), Area(8, 0)})
                   ' Deleting row 3, now the top of the first merge, shrinks it to 2 rows at row
                   ' 3. The lower merge moves up from 8 to 7.
                   Main.BkDeleteRow(Ws, Ws.Cells(3, 0))
                   Assert.Equal({"3,1:2x2", "7,0:2x3"}, {Area(3, 1), Area(7, 0)})
                   ' A merge cut to one row survives while it still spans two columns.
                   Main.BkDeleteRow(Ws, Ws.Cells(3, 0))
                   Assert.Equal("3,1:1x2", Area(3, 1))
                   Ws.Cells(9, 1).Formula = "m"
                   Ws.Cells(9, 1, 9, 3).MergeCells = True
                   ' Column 2 lies inside columns 1 to 3, so the merge grows to four columns.
                   Main.BkInsertCol(Ws, Ws.Cells(0, 2))
                   Assert.Equal("9,1:1x4", Area(9, 1))
                   ' Inserting at the merge's first column shifts it from column 1 to column 2
                   ' unchanged.
                   Main.BkInsertCol(Ws, Ws.Cells(0, 1))
                   Assert.Equal("9,2:1x4", Area(9, 2))
                   Main.BkDeleteCol(Ws, Ws.Cells(0, 3))
                   Assert.Equal("9,2:1x3", Area(9, 2))
                   ' Two more deletions inside it leave a single cell, and a one-cell merge is
                   ' dropped.
                   Main.BkDeleteCol(Ws, Ws.Cells(0, 3))
                   Main.BkDeleteCol(Ws, Ws.Cells(0, 3))
                   Assert.False(Ws.Cells(9, 2).MergeCells)
                   Ws.Cells(4, 6, 6, 7).MergeCells = True
                   Main.BkDeleteCol(Ws, Ws.Cells(0, 7))
                   ' Deleting column 7, the merge's last column, leaves 3 rows by 1 column. Only a
                   ' merge shrunk to one cell is unmerged.
                   Assert.Equal("4,6:3x1", Area(4, 6))
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveWritesTheViewOverTheListedFileAndCancelReloadsIt()
        Ui.Run(Sub()
                   Dim File As String = NewBook()
                   Dim Main As MdiMain = StartWith(File)
                   Sheet.Cells(0, 0).Formula = "saved"
                   Ui.Click(Main.MnuToolBkSrcSave)
                   ' The status bar quotes the saved file's path in 『』, and the file on disk holds
                   ' the edit.
                   Assert.Equal("『" & File & "』保存完毕！", Main.StbMdbInfo.Text)
                   Assert.Equal("saved", Factory.GetWorkbook(File).Worksheets(0).Cells(0, 0).Text)
                   Sheet.Cells(0, 0).Formula = "dropped"
                   ' Cancel reloads the listed file, so the unsaved "dropped" gives way to the
                   ' saved text.
                   Ui.Click(Main.TlbToolBkSrcCancel)
                   Assert.Equal("saved", Sheet.Cells(0, 0).Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub AutoCorrectShiftsEachFileBackOrSaysWhyNot()
        Ui.Run(Sub()
                   Dim Dir As String = Ui.NewFolder()
                   ' The reference file has both keywords in row 1. The others have them shifted
                   ' down two rows, shifted unevenly, one keyword missing, or no spreadsheet at
                   ' all.
                   Dim Ref As String = Ui.MakeBook(Path.Combine(Dir, "ref.xls"), {"B2=姓名", "C2=成绩"})
                   Dim Shifted As String = Ui.MakeBook(Path.Combine(Dir, "shifted.xls"), {"B4=姓名", "C4=成绩", "C5=90"})
                   Dim Uneven As String = Ui.MakeBook(Path.Combine(Dir, "uneven.xls"), {"B3=姓名", "C5=成绩"})
                   Dim Missing As String = Ui.MakeBook(Path.Combine(Dir, "missing.xls"), {"B2=姓名"})
                   Dim Bad As String = Path.Combine(Dir, "bad.xls")
                   File.WriteAllText(Bad, "no spreadsheet")
                   Dim Main As MdiMain = Ui.StartMain()
                   SourceListTests.AddFiles(Main, Ref, Shifted, Uneven, Missing, Bad)
                   ' List row 0, the reference file, is chosen as the format before the correction
                   ' runs over all five files.
                   SourceListTests.SelectRows(0)
                   Ui.Click(Main.MnuToolBkFormatDiff)
                   ' Selecting B2 makes its text, 姓名, the default the keyword dialog offers, as
                   ' checked below.
                   Sheet.Cells(1, 1).Select()
                   Dim Offered As New List(Of String)
                   ' Keywords are typed separated by 、. The queued alert answers the confirmation
                   ' that follows.
                   Ui.AnswerInput("姓名、成绩", True, Offered)
                   Ui.AnswerAlert()
                   Main.SetStatus()
                   Ui.Click(Main.TlbToolBkSrcAutoRC)
                   Assert.Equal("姓名", Offered(0))
                   ' Each file gets its own message, in list order: reference unshifted, shifted
                   ' corrected, uneven too far off, keyword missing, not an Excel file.
                   Assert.Equal({"没有发现行列错动现象！", "智能校正行列错动完毕！", "行列错动太厉害，无法自动校正！", "关键词无法找到，校正失败！", "不是Excel文件，无法校正。"},
                                Enumerable.Range(0, 5).Select(Function(R) SourceListTests.Cell(R, "ClFileMsg")).ToArray())
                   Dim Fixed As IWorksheet = Factory.GetWorkbook(Shifted).Worksheets(0)
                   ' Whole rows moved back up by two: the headers return to row 1, and 90 moves
                   ' from C5 to C3.
                   Assert.Equal({"姓名", "成绩", "90"}, {Fixed.Cells(1, 1).Text, Fixed.Cells(1, 2).Text, Fixed.Cells(2, 2).Text})
                   ' With only blanks and the separator typed, the run must end without another
                   ' dialog, since no answer is queued and an unanswered dialog fails the test.
                   Ui.AnswerInput("  、 ")
                   Ui.Click(Main.MnuToolBkSrcAutoRC)
                   Dim Said As New List(Of String)
                   Ui.AnswerInput("无此标题")
                   ' A keyword the reference file lacks makes the tool raise one alert, whose text
                   ' reports that locating failed.
                   Ui.AnswerAlert(1, Said)
                   Ui.Click(Main.MnuToolBkSrcAutoRC)
                   Assert.Contains("定位失败", Said(0))
               End Sub)
    End Sub

    <Fact>
    Public Sub SameFormatCorrectsEverySheetOnItsOwn()
        Ui.Run(Sub()
                   Dim Dir As String = Ui.NewFolder()
                   Dim Ref As String = Ui.MakeBook(Path.Combine(Dir, "ref.xls"), {"B2=姓名"})
                   ' The second file's first sheet has the keyword one column right, while its
                   ' second sheet matches the reference.
                   Dim Two As String = Ui.MakeBook(Path.Combine(Dir, "two.xls"), {"C2=姓名"}, {"B2=姓名"})
                   Dim Main As MdiMain = Ui.StartMain()
                   SourceListTests.AddFiles(Main, Ref, Two)
                   SourceListTests.SelectRows(0)
                   Ui.Click(Main.MnuToolBkFormatSame)
                   Ui.AnswerInput("姓名")
                   Ui.AnswerAlert()
                   Main.SetStatus()
                   Ui.Click(Main.MnuToolBkSrcAutoRC)
                   ' The same-format mode corrects each sheet separately and joins the per-sheet
                   ' results into one message.
                   Assert.Equal("工作表1：智能校正行列错动完毕；工作表2：没有发现行列错动现象", SourceListTests.Cell(1, "ClFileMsg"))
                   Assert.Equal("姓名", Factory.GetWorkbook(Two).Worksheets(0).Cells(1, 1).Text)
               End Sub)
    End Sub
End Class
