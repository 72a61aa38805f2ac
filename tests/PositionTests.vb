Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms

''' <summary>Position mappings — set, delete, view, back up and restore, and the ClsMain rules under them.</summary>
Public Class PositionTests
    ''' <summary>
    ''' The workbook views of the source and target windows, read afresh on each use.
    ''' </summary>
    Private Shared ReadOnly Property Src As WorkbookView
        Get
            Return MyProject.Forms.FrmBkSrc.BkMain
        End Get
    End Property

    Private Shared ReadOnly Property Tgt As WorkbookView
        Get
            Return MyProject.Forms.FrmBkTgt.BkMain
        End Get
    End Property

    ''' <summary>
    ''' Mapping string of the first source-list row: entries targetColumn=sheet,row,column, all
    ''' one-based, joined by semicolons.
    ''' </summary>
    Private Shared Function Pos() As String
        Return SourceListTests.Cell(0, "ClFilePos")
    End Function

    Private Shared Function StartWithBook(ByVal ParamArray Cells As String()) As MdiMain
        Dim File As String = Ui.MakeBook(Path.Combine(Ui.NewFolder(), "a.xls"), Cells)
        Dim Book As IWorkbook = Factory.GetWorkbook(File)
        ' Cells(1, 0, 2, 0) merges A2:A3 of the first sheet before the book is saved and loaded.
        Book.Worksheets(0).Cells(1, 0, 2, 0).MergeCells = True
        Book.Save()
        Dim Main As MdiMain = Ui.StartMain()
        SourceListTests.AddFiles(Main, File)
        Return Main
    End Function

    <Fact>
    Public Sub SetMapsTheActiveCellsCarriesTheTitleAndMovesToTheNextColumn()
        Ui.Run(Sub()
                   Dim Main As MdiMain = Ui.StartMain()
                   SourceListTests.AddFiles(Main, Ui.XlwtBook())
                   Ui.Click(Main.MnuToolTitlePosLeft)
                   ' Source B3 is zero-based (2, 1) and target C2 is (1, 2).
                   Src.ActiveWorkbook.Worksheets(0).Cells(2, 1).Activate()
                   Tgt.ActiveWorkbook.Worksheets(0).Cells(1, 2).Activate()
                   Ui.Click(Main.TlbExecSetPos)
                   ' Worked through: target column 2 plus one gives 3, and sheet 1 with row 2+1
                   ' and column 1+1 gives 1,3,2.
                   Assert.Equal("3=1,3,2", Pos())
                   ' With the left-title option a title is written into row 0 above the mapped
                   ' target column.
                   Assert.Equal("姓名", Tgt.ActiveWorkbook.Worksheets(0).Cells(0, 2).Text)
                   ' The target selection moves one column right on the same row, ready for the
                   ' next mapping.
                   Assert.Equal({1, 3}, {Tgt.ActiveCell.Row, Tgt.ActiveCell.Column})
                   ' -4142 is the no-colour index, so neither cell is left highlighted.
                   Assert.Equal(-4142, Src.ActiveWorkbook.Worksheets(0).Cells(2, 1).Interior.ColorIndex)
                   Assert.Equal(-4142, Tgt.ActiveWorkbook.Worksheets(0).Cells(1, 2).Interior.ColorIndex)
                   Ui.Click(Main.MnuToolTitlePosTop)
                   Src.ActiveWorkbook.Worksheets(0).Cells(1, 1).Activate()
                   Ui.Click(Main.MnuExecSetPos)
                   ' Source B2 goes to target column D, active since the first set; entries stay
                   ' in target-column order.
                   Assert.Equal("3=1,3,2;4=1,2,2", Pos())
                   Assert.Equal("成绩", Tgt.ActiveWorkbook.Worksheets(0).Cells(0, 3).Text)
                   Ui.Click(Main.MnuToolTitlePosNone)
                   Tgt.ActiveWorkbook.Worksheets(0).Cells(1, 2).Activate()
                   Ui.Click(Main.MnuExecSetPos)
                   ' Setting column C again replaces its entry rather than adding one, and with no
                   ' title option its row-0 title stays.
                   Assert.Equal("3=1,2,2;4=1,2,2", Pos())
                   Assert.Equal("姓名", Tgt.ActiveWorkbook.Worksheets(0).Cells(0, 2).Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub DeleteDropsTheActiveColumnsEntryAndItsTitle()
        Ui.Run(Sub()
                   Dim Main As MdiMain = StartWithBook("B3=张三")
                   MyProject.Forms.FrmSrcFile.GrdSrcFile.Rows(0).Cells("ClFilePos").Value = "3=1,3,2;4=1,2,2"
                   Dim Sheet As IWorksheet = Tgt.ActiveWorkbook.Worksheets(0)
                   Sheet.Cells(0, 2).Formula = "姓名"
                   Sheet.Cells(0, 3).Formula = "成绩"
                   Ui.Click(Main.MnuToolTitlePosLeft)
                   Sheet.Cells(1, 2).Activate()
                   ' With the left-title option, deleting column C's entry also clears its title.
                   Ui.Click(Main.MnuExecDeletePos)
                   Assert.Equal("4=1,2,2", Pos())
                   Assert.Equal("", Sheet.Cells(0, 2).Text)
                   Ui.Click(Main.MnuToolTitlePosNone)
                   Sheet.Cells(1, 3).Activate()
                   ' With no title option the entry for column D goes but its title stays.
                   Ui.Click(Main.TlbExecDeletePos)
                   Assert.Equal("", Pos())
                   Assert.Equal("成绩", Sheet.Cells(0, 3).Text)
                   ' Calling the command with nothing left to delete changes nothing.
                   Main.ExecDeletePos()
                   Assert.Equal("", Pos())
               End Sub)
    End Sub

    <Fact>
    Public Sub ViewShowsTheMappedCellsOrOnlyBeeps()
        Ui.Run(Sub()
                   Dim Main As MdiMain = StartWithBook("B3=张三")
                   Dim Row As DataGridViewRow = MyProject.Forms.FrmSrcFile.GrdSrcFile.Rows(0)
                   Row.Cells("ClFilePos").Value = "3=1,3,2"
                   ' The target selection sits on column C, row 6; viewing moves it back to the
                   ' mapped row 2.
                   Tgt.ActiveWorkbook.Worksheets(0).Cells(5, 2).Activate()
                   Ui.Click(Main.MnuExecViewPos)
                   Assert.Equal({2, 1}, {Src.ActiveCell.Row, Src.ActiveCell.Column})
                   Assert.Equal({1, 2}, {Tgt.ActiveCell.Row, Tgt.ActiveCell.Column})
                   ' The shown source cell is not left with a fill.
                   Assert.Equal(-4142, Src.ActiveCell.Interior.ColorIndex)
                   ' Sheet 5 does not exist in this one-sheet workbook, so viewing leaves the
                   ' source selection where it was.
                   Row.Cells("ClFilePos").Value = "3=5,1,1"
                   Src.ActiveWorkbook.Worksheets(0).Cells(0, 0).Activate()
                   Ui.Click(Main.TlbExecViewPos)
                   Assert.Equal({0, 0}, {Src.ActiveCell.Row, Src.ActiveCell.Column})
                   ' With no mapping at all, viewing changes nothing either.
                   Row.Cells("ClFilePos").Value = DBNull.Value
                   Main.ExecViewPos()
                   Assert.Equal({0, 0}, {Src.ActiveCell.Row, Src.ActiveCell.Column})
               End Sub)
    End Sub

    <Fact>
    Public Sub BackupWritesTheMappingUnderANumberedDefaultName()
        Ui.Run(Sub()
                   Dim Main As MdiMain = StartWithBook("B3=张三")
                   MyProject.Forms.FrmSrcFile.GrdSrcFile.Rows(0).Cells("ClFilePos").Value = "3=1,3,2"
                   Dim Target As String = Path.Combine(Ui.NewFolder(), "backup.pos")
                   Dim Offered As New List(Of String)
                   Ui.AnswerFileDialog(Offered, Target)
                   Ui.Click(Main.MnuExecBackupPos)
                   ' The first offered name carries number 1, and the file holds the mapping
                   ' string as it is.
                   Assert.Equal("AlraTixPos1.pos", Offered(0))
                   Assert.Equal("3=1,3,2", File.ReadAllText(Target))
                   MyProject.Forms.FrmSrcFile.GrdSrcFile.Rows(0).Cells("ClFilePos").Value = DBNull.Value
                   Main.ExecBackupPos()
                   Ui.AnswerFileDialog(Offered, Target & "2")
                   MyProject.Forms.FrmSrcFile.GrdSrcFile.Rows(0).Cells("ClFilePos").Value = "5=1,1,1"
                   Ui.Click(Main.TlbExecBackupPos)
                   ' The next offered name is numbered 3, not 2, so the call with an empty mapping
                   ' also advanced the counter.
                   Assert.Equal("AlraTixPos3.pos", Offered(1))
               End Sub)
    End Sub

    <Fact>
    Public Sub RestoreAppliesTheFileToAllRowsTheSelectedOneOrNone()
        Ui.Run(Sub()
                   Dim Dir As String = Ui.NewFolder()
                   Dim Names As String() = {"a", "b", "c"}.Select(Function(N) Ui.MakeBook(Path.Combine(Dir, N & ".xls"), {"A1=1"})).ToArray()
                   Dim PosFile As String = Path.Combine(Dir, "m.pos")
                   File.WriteAllText(PosFile, "2=1,1,1")
                   Dim Main As MdiMain = Ui.StartMain()
                   SourceListTests.AddFiles(Main, Names)
                   ' Row 1 is selected and made current before the restore.
                   SourceListTests.SelectRows(1)
                   Main.SetStatus()
                   Dim All As Func(Of String()) = Function() Enumerable.Range(0, 3).Select(Function(R) SourceListTests.Cell(R, "ClFilePos")).ToArray()
                   Ui.AnswerFileDialog(PosFile)
                   ' Answer 2 applies the file only to the selected row.
                   Ui.AnswerAlert(2)
                   Ui.Click(Main.MnuExecRestorePos)
                   Assert.Equal({"", "2=1,1,1", ""}, All())
                   File.WriteAllText(PosFile, "4=1,2,2")
                   Ui.AnswerFileDialog(PosFile)
                   ' Answer 3 applies it to no row, so nothing changes.
                   Ui.AnswerAlert(3)
                   Ui.Click(Main.TlbExecRestorePos)
                   Assert.Equal({"", "2=1,1,1", ""}, All())
                   Ui.AnswerFileDialog(PosFile)
                   ' Answer 1 applies it to every row.
                   Ui.AnswerAlert(1)
                   Ui.Click(Main.MnuExecRestorePos)
                   Assert.Equal({"4=1,2,2", "4=1,2,2", "4=1,2,2"}, All())
               End Sub)
    End Sub

    <Fact>
    Public Sub MappingStringsParseSortReplaceRemoveAndLookUp()
        ' The malformed part " x " and the two-number entry are dropped; the rest is ordered by
        ' target column, giving 1 and 3.
        Dim Table As System.Data.DataTable = ClsMain.p0BkPosStrToDt("3=1,2,4; x ;5=1,2;1=1,5,6")
        Assert.Equal({1, 3}, Table.Rows.Cast(Of System.Data.DataRow)().Select(Function(R) CInt(R("TC"))).ToArray())
        Dim Text As String = "3=1,2,4;1=1,5,6"
        Dim S, T As ClsMain.StruBkPos
        S.W = 2 : S.R = 7 : S.C = 8
        T.C = 3
        ' Entry 3 is replaced by sheet 2, row 7, column 8 and the string is rewritten in
        ' target-column order.
        ClsMain.p0BkPosSetValue(Text, S, T)
        Assert.Equal("1=1,5,6;3=2,7,8", Text)
        T.C = 2
        ' A target column without an entry gets a new one, giving columns 1, 2 and 3.
        ClsMain.p0BkPosSetValue(Text, S, T)
        Assert.Equal({1, 2, 3}, ClsMain.p0BkPosStrToDt(Text).Rows.Cast(Of System.Data.DataRow)().Select(Function(R) CInt(R("TC"))).ToArray())
        ClsMain.p0BkPosRemoveValue(Text, T)
        Assert.Equal("1=1,5,6;3=2,7,8", Text)
        T.C = 1
        ' Looking up target column 1 returns the source sheet, row and column of its entry.
        Dim Found As ClsMain.StruBkPos = ClsMain.p0BkPosGetSrc(Text, T)
        Assert.Equal({1, 5, 6}, {Found.W, Found.R, Found.C})
        T.C = 9
        Found = ClsMain.p0BkPosGetSrc(Text, T)
        ' A column without an entry gives all three fields as 0.
        Assert.Equal({0, 0, 0}, {Found.W, Found.R, Found.C})
    End Sub

    <Fact>
    Public Sub AMappedCellMustLieInTheWorkbookAndTheSheetBounds()
        ' A new workbook has one sheet, so sheet 2 below is out of range.
        Dim Book As IWorkbook = Factory.GetWorkbook()
        Dim P As ClsMain.StruBkPos
        P.W = 1 : P.R = 65000 : P.C = 255
        ' Row 65000 and column 255 are accepted; one more in either is refused.
        Assert.True(ClsMain.p0BkPosIsValid(P, Book))
        P.W = 2
        Assert.False(ClsMain.p0BkPosIsValid(P, Book))
        P.W = 1 : P.R = 65001
        Assert.False(ClsMain.p0BkPosIsValid(P, Book))
        P.R = 1 : P.C = 256
        Assert.False(ClsMain.p0BkPosIsValid(P, Book))
        P.C = 0
        ' Column 0 is refused, so positions count from 1.
        Assert.False(ClsMain.p0BkPosIsValid(P, Book))
    End Sub
End Class
