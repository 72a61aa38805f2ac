Imports SpreadsheetGear

''' <summary>The source file list — add, remove, show the chosen file, copy/paste/clear a mapping, menu states.</summary>
Public Class SourceListTests
    Private Shared ReadOnly Property Grid As DataGridView
        Get
            Return MyProject.Forms.FrmSrcFile.GrdSrcFile
        End Get
    End Property

    ''' <summary>
    ''' Reads a list cell as text; concatenating with an empty string turns an empty value into "".
    ''' </summary>
    Friend Shared Function Cell(ByVal Row As Integer, ByVal Column As String) As String
        Return Grid.Rows(Row).Cells(Column).Value & ""
    End Function

    ''' <summary>Adds the files through 添加源文件 and its file dialog, as a person does.</summary>
    Friend Shared Sub AddFiles(ByVal Main As MdiMain, ByVal ParamArray Names As String())
        ' The list window is made active and the command states refreshed, since adding is
        ' disabled while a workbook window is active.
        MyProject.Forms.FrmSrcFile.Activate()
        Main.SetStatus()
        ' The file dialog is answered with all the names at once.
        Ui.AnswerFileDialog(Names)
        Ui.Click(Main.MnuExecAddSrcFile)
    End Sub

    ''' <summary>Selects the rows as a person's clicks do: the first clicked row becomes the current one.</summary>
    Friend Shared Sub SelectRows(ByVal ParamArray Rows As Integer())
        ' Setting the current cell selects its row, so that comes first and the selection is
        ' cleared before the wanted rows are selected.
        Grid.CurrentCell = Grid.Rows(Rows(0)).Cells(0)
        Grid.ClearSelection()
        For Each R As Integer In Rows
            Grid.Rows(R).Selected = True
        Next
    End Sub

    <Fact>
    Public Sub AddListsEachFileOnceNumberedAndSelectsTheFirstNewOne()
        Ui.Run(Sub()
                   Dim Dir As String = Ui.NewFolder()
                   Dim A As String = Ui.MakeBook(Path.Combine(Dir, "a.xls"), {"A1=1"})
                   Dim B As String = Ui.MakeBook(Path.Combine(Dir, "b.xls"), {"A1=2"})
                   Dim C As String = Ui.MakeBook(Path.Combine(Dir, "c.xls"), {"A1=3"})
                   Dim Main As MdiMain = Ui.StartMain()
                   AddFiles(Main, A)
                   ' A is already listed and is not added again, leaving three rows.
                   AddFiles(Main, A, B, C)
                   Assert.Equal(3, Grid.Rows.Count)
                   Assert.Equal({"1", "2", "3"}, {Cell(0, "ClFileNo"), Cell(1, "ClFileNo"), Cell(2, "ClFileNo")})
                   Assert.Equal({A, B, C}, {Cell(0, "ClFileName"), Cell(1, "ClFileName"), Cell(2, "ClFileName")})
                   Assert.Equal(1, Grid.SelectedRows.Count)
                   ' The selected row is B, the first file that was new to the list.
                   Assert.Equal(1, Grid.SelectedRows(0).Index)
               End Sub)
    End Sub

    <Fact>
    Public Sub RemoveTakesOneOrSeveralSelectedRowsAndRenumbersTheRest()
        Ui.Run(Sub()
                   Dim Dir As String = Ui.NewFolder()
                   Dim Names As String() = {"a", "b", "c", "d"}.Select(Function(N) Ui.MakeBook(Path.Combine(Dir, N & ".xls"), {"A1=" & N})).ToArray()
                   Dim Main As MdiMain = Ui.StartMain()
                   AddFiles(Main, Names(0), Names(1))
                   SelectRows(0)
                   Ui.Click(Main.MnuExecRemoveSrcFile)
                   ' After the first of two rows is removed, the remaining file is renumbered 1.
                   Assert.Equal({Names(1), "1"}, {Cell(0, "ClFileName"), Cell(0, "ClFileNo")})
                   AddFiles(Main, Names)
                   For R As Integer = 0 To 3
                       ' Each row gets a distinct mapping, 3=1,1,1 to 3=1,1,4, so the status bar
                       ' can be matched to the shown row.
                       Grid.Rows(R).Cells("ClFilePos").Value = "3=1,1," & (R + 1)
                   Next
                   SelectRows(1)
                   Ui.Click(Main.MnuExecRemoveSrcFile)
                   Assert.Equal({Names(1), Names(2), Names(3)}, Enumerable.Range(0, Grid.Rows.Count).Select(Function(R) Cell(R, "ClFileName")).ToArray())
                   Assert.Equal({"1", "2", "3"}, Enumerable.Range(0, Grid.Rows.Count).Select(Function(R) Cell(R, "ClFileNo")).ToArray())
                   Dim Shown As Integer = Grid.SelectedRows(0).Index
                   ' Each book's A1 holds its own file-name letter, so it tells which workbook the
                   ' source window shows after the removal.
                   Assert.Equal(Path.GetFileNameWithoutExtension(Cell(Shown, "ClFileName")), MyProject.Forms.FrmBkSrc.BkMain.ActiveWorkbook.Worksheets(0).Cells(0, 0).Text)
                   ' The status bar carries the mapping of the row now selected.
                   Assert.Equal("当前源文件位置关系：[" & Cell(Shown, "ClFilePos") & "]", Main.StbMdbInfo.Text)
                   ' Two rows that are not next to each other are removed in one go, leaving only
                   ' c.
                   SelectRows(0, 2)
                   Ui.Click(Main.TlbExecRemoveSrcFile)
                   Assert.Equal(1, Grid.Rows.Count)
                   Assert.Equal({Names(2), "1"}, {Cell(0, "ClFileName"), Cell(0, "ClFileNo")})
                   Grid.ClearSelection()
                   ' With no row selected the command removes nothing.
                   Main.ExecRemoveSrcFile()
                   Assert.Equal(1, Grid.Rows.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub SelectingARowShowsItsWorkbookUnprotectedOrABlankOneAndTheStatusBarFollows()
        Ui.Run(Sub()
                   Dim Dir As String = Ui.NewFolder()
                   Dim A As String = Ui.MakeBook(Path.Combine(Dir, "a.xls"), {"B3=甲"}, {"A1=乙"})
                   Dim Book As IWorkbook = Factory.GetWorkbook(A)
                   ' The first sheet is saved protected; the edit below on the shown copy is
                   ' expected to go through.
                   Book.Worksheets(0).Protect("")
                   Book.Save()
                   Dim Bad As String = Path.Combine(Dir, "bad.xls")
                   File.WriteAllText(Bad, "no spreadsheet")
                   Dim Main As MdiMain = Ui.StartMain()
                   AddFiles(Main, A, Bad)
                   Dim View As SpreadsheetGear.Windows.Forms.WorkbookView = MyProject.Forms.FrmBkSrc.BkMain
                   Assert.Equal(2, View.ActiveWorkbook.Worksheets.Count)
                   Assert.Equal("甲", View.ActiveWorkbook.Worksheets(0).Cells(2, 1).Text)
                   View.ActiveWorkbook.Worksheets(0).Cells(0, 0).Formula = "edited"
                   ' A row without a mapping reads as undefined in the status bar.
                   Assert.Equal("当前源文件位置关系：[未定义]", Main.StbMdbInfo.Text)
                   View.ActiveWorkbook.Worksheets(0).Cells(2, 1).Activate()
                   ' Status-bar positions are one-based: zero-based (2, 1) reads as sheet 1, row
                   ' 3, column 2, while the target still sits on its first cell.
                   Assert.Equal("源：表1,行3,列2", Main.StbRCInfo.Text)
                   Assert.Equal("目：表1,行1,列1", Main.StbRecInfo.Text)
                   SelectRows(1)
                   ' The file that is not a workbook shows a blank one-sheet workbook.
                   Assert.Equal(1, View.ActiveWorkbook.Worksheets.Count)
                   Assert.Equal("", View.ActiveWorkbook.Worksheets(0).Cells(0, 0).Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub CopyPasteAndClearAMappingInTheList()
        Ui.Run(Sub()
                   Dim Dir As String = Ui.NewFolder()
                   Dim Names As String() = {"a", "b", "c"}.Select(Function(N) Ui.MakeBook(Path.Combine(Dir, N & ".xls"), {"A1=1"})).ToArray()
                   Dim Main As MdiMain = Ui.StartMain()
                   AddFiles(Main, Names)
                   SelectRows(0, 1)
                   Clipboard.SetText("3=1,2,2")
                   Main.SetStatus()
                   ' Paste writes the clipboard mapping into every selected row.
                   Ui.Click(Main.MnuEditPaste)
                   Assert.Equal({"3=1,2,2", "3=1,2,2", ""}, {Cell(0, "ClFilePos"), Cell(1, "ClFilePos"), Cell(2, "ClFilePos")})
                   SelectRows(1)
                   ' The list window's own clear item empties only the selected row.
                   Ui.Click(MyProject.Forms.FrmSrcFile.MnuEditClear)
                   Assert.Equal({"3=1,2,2", "", ""}, {Cell(0, "ClFilePos"), Cell(1, "ClFilePos"), Cell(2, "ClFilePos")})
                   Clipboard.SetText("other")
                   SelectRows(0)
                   Main.SetStatus()
                   ' Copy puts the selected row's mapping on the clipboard in place of its earlier
                   ' text.
                   Ui.Click(Main.TlbEditCopy)
                   Assert.Equal("3=1,2,2", Clipboard.GetText())
                   Clipboard.Clear()
                   SelectRows(2)
                   ' With an empty clipboard, pasting leaves the row's mapping empty.
                   Main.EditPaste()
                   Assert.Equal("", Cell(2, "ClFilePos"))
               End Sub)
    End Sub

    <Fact>
    Public Sub MenusFollowTheActiveWindowAndTheList()
        Ui.Run(Sub()
                   Dim Dir As String = Ui.NewFolder()
                   Dim Main As MdiMain = Ui.StartMain()
                   AddFiles(Main, Ui.MakeBook(Path.Combine(Dir, "a.xls"), {"A1=1"}))
                   Grid.ClearSelection()
                   Main.SetStatus()
                   ' Remove needs a selected row, while add stays available.
                   Assert.False(Main.MnuExecRemoveSrcFile.Enabled)
                   Assert.True(Main.MnuExecAddSrcFile.Enabled)
                   SelectRows(0)
                   Main.SetStatus()
                   Assert.True(Main.MnuExecRemoveSrcFile.Enabled AndAlso Main.TlbExecRemoveSrcFile.Enabled)
                   Assert.True(Main.MnuWindowFrmSrcFile.Checked)
                   ' With the source workbook window active, add is disabled and row insertion
                   ' enabled, while the target statistics item stays disabled.
                   Ui.Click(Main.MnuWindowFrmBkSrc)
                   Assert.True(Main.MnuWindowFrmBkSrc.Checked)
                   Assert.False(Main.MnuExecAddSrcFile.Enabled)
                   Assert.True(Main.MnuToolBkSrcInsertRow.Enabled)
                   Assert.False(Main.MnuToolBkTgtStat.Enabled)
               End Sub)
    End Sub
End Class
