Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms

''' <summary>Target workbook tools (numeric text to numbers, statistics) and editing in both views.</summary>
Public Class TargetToolTests
    ''' <summary>
    ''' Target workbook view on the default FrmBkTgt form. Sheet 0 receives values and sheet 1 holds
    ''' the statistics table.
    ''' </summary>
    Private Shared ReadOnly Property View As WorkbookView
        Get
            Return MyProject.Forms.FrmBkTgt.BkMain
        End Get
    End Property

    Private Shared Function Sheet(ByVal Index As Integer) As IWorksheet
        Return View.ActiveWorkbook.Worksheets(Index)
    End Function

    ''' <summary>
    ''' Activates the target window before any target tool is clicked.
    ''' </summary>
    Private Shared Function StartOnTarget() As MdiMain
        Dim Main As MdiMain = Ui.StartMain()
        MyProject.Forms.FrmBkTgt.Activate()
        Return Main
    End Function

    ''' <summary>Writes values into column B from row 2 and selects them, as a person does.</summary>
    Private Shared Sub SelectValues(ByVal ParamArray Values As String())
        ' Shows sheet 0 first, so the selection lands on the sheet the view displays.
        View.ActiveTabIndex = 0
        For I As Integer = 0 To Values.Length - 1
            Sheet(0).Cells(1 + I, 1).Formula = Values(I)
        Next
        ' Math.Max keeps the range at least one row: three values select B2:B4, and none would
        ' still select B2.
        Sheet(0).Cells(1, 1, Math.Max(Values.Length, 1), 1).Select()
    End Sub

    ''' <summary>
    ''' Turns an Excel-style position into zero-based indexes, so Stat(9, "E") reads Cells(8, 4).
    ''' Only one-letter columns work.
    ''' </summary>
    Private Shared Function Stat(ByVal Row As Integer, ByVal Column As String) As String
        Return Sheet(1).Cells(Row - 1, Asc(Column) - Asc("A")).Text
    End Function

    <Fact>
    Public Sub NumericTextInTheSelectionBecomesNumbers()
        Ui.Run(Sub()
                   Dim Main As MdiMain = StartOnTarget()
                   ' The text format "@" keeps the typed numbers as strings until the conversion
                   ' runs.
                   Sheet(0).Cells(1, 1, 3, 1).NumberFormat = "@"
                   SelectValues("12.5", "7", "x")
                   Assert.IsType(Of String)(Sheet(0).Cells(1, 1).Value)
                   Ui.Click(Main.MnuToolBkTgtCVal)
                   Assert.Equal(12.5, Sheet(0).Cells(1, 1).Value)
                   Assert.Equal(7.0, Sheet(0).Cells(2, 1).Value)
                   ' Text that is not numeric stays unchanged.
                   Assert.Equal("x", Sheet(0).Cells(3, 1).Value)
                   Assert.Contains("可计算数值转换执行完毕", Main.StbMdbInfo.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub StatisticsOfTheSelectionFillTheSecondSheet()
        Ui.Run(Sub()
                   Dim Main As MdiMain = StartOnTarget()
                   ' "x" is skipped, so sum, count, mean, min and max of the five numbers (375, 5,
                   ' 75, 50, 100) fill E9:E13.
                   SelectValues("50", "60", "75", "90", "100", "x")
                   Ui.Click(Main.TlbToolBkTgtStat)
                   Assert.Equal(1, View.ActiveTabIndex)
                   Assert.Equal({375.0, 5.0, 75.0, 50.0, 100.0}, Enumerable.Range(9, 5).Select(Function(R) CDbl(Sheet(1).Cells(R - 1, 4).Value)).ToArray())
                   ' The spread divides by n−1 = 4: deviations of −25, −15, 0, 15 and 25 give
                   ' √(1700/4) ≈ 20.62 in E14. E15 is that value over the mean times 100, ≈ 27.49.
                   Dim Sd As Double = Math.Sqrt((25 ^ 2 + 15 ^ 2 + 0 + 15 ^ 2 + 25 ^ 2) / 4)
                   Assert.Equal(Sd, CDbl(Sheet(1).Cells(13, 4).Value), 6)
                   Assert.Equal(Sd / 75 * 100, CDbl(Sheet(1).Cells(14, 4).Value), 6)
                   ' Buckets are half-open: 60 counts in 60-70, and 100 in none.
                   Assert.Equal({"1", "1", "1", "0", "1"}, Enumerable.Range(21, 5).Select(Function(R) Stat(R, "E")).ToArray())
                   ' Column F gives each bucket's share of the five values, so every count of 1 is
                   ' 20.
                   Assert.Equal({"20", "20", "20", "0", "20"}, Enumerable.Range(21, 5).Select(Function(R) Stat(R, "F")).ToArray())
                   ' The statistics cells refuse edits: writing E9 throws.
                   Assert.Throws(Of InvalidOperationException)(Sub() Sheet(1).Cells(8, 4).Formula = "")
               End Sub)
    End Sub

    <Fact>
    Public Sub TheRatioIsSkippedWhenTheMeanIsZeroAndAnEmptySelectionLeavesNoSum()
        Ui.Run(Sub()
                   Dim Main As MdiMain = StartOnTarget()
                   SelectValues("-1", "1")
                   Ui.Click(Main.MnuToolBkTgtStat)
                   ' With −1 and 1 the mean is zero, so the ratio in E15 is left empty while the
                   ' sum and a bucket are still filled.
                   Assert.Equal({"0", "", "1"}, {Stat(9, "E"), Stat(15, "E"), Stat(21, "E")})
                   SelectValues("x")
                   Ui.Click(Main.MnuToolBkTgtStat)
                   ' With no numeric values, the count is 0 while the sum and spread cells stay
                   ' empty.
                   Assert.Equal({"", "0", ""}, {Stat(9, "E"), Stat(10, "E"), Stat(14, "E")})
               End Sub)
    End Sub

    <Fact>
    Public Sub CopyPasteAndClearInTheViewsAndARefusedEditBeeps()
        Ui.Run(Sub()
                   Dim Main As MdiMain = Ui.StartMain()
                   Dim Src As WorkbookView = MyProject.Forms.FrmBkSrc.BkMain
                   Dim S As IWorksheet = Src.ActiveWorkbook.Worksheets(0)
                   S.Cells(1, 1).Formula = "x"
                   S.Cells(1, 2).Formula = "3"
                   MyProject.Forms.FrmBkSrc.Activate()
                   S.Cells(1, 1, 1, 2).Select()
                   Ui.Click(Main.TlbEditCopy)
                   ' Copying two adjacent cells puts their texts on the clipboard separated by a
                   ' tab.
                   Assert.Equal("x" & vbTab & "3", Clipboard.GetText())
                   S.Cells(3, 3).Select()
                   Ui.Click(Main.MnuEditPaste)
                   Assert.Equal({"x", "3"}, {S.Cells(3, 3).Text, S.Cells(3, 4).Text})
                   S.Cells(3, 3).Select()
                   Ui.Click(MyProject.Forms.FrmBkSrc.MnuEditClear)
                   Assert.Equal("", S.Cells(3, 3).Text)
                   MyProject.Forms.FrmBkTgt.Activate()
                   Sheet(0).Cells(0, 0).Formula = "t"
                   Sheet(0).Cells(0, 0).Select()
                   ' Calls the view's protected OnKeyDown through reflection, so a key press
                   ' reaches the view without it needing input focus.
                   Dim Press As Action(Of Keys) = Sub(K) GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(View, {New KeyEventArgs(K)})
                   Press(Keys.Delete)
                   Assert.Equal("", Sheet(0).Cells(0, 0).Text)
                   Dim Refused As Integer = 0
                   ' Counts the edit errors the view marks as handled. The refused Delete below
                   ' must raise exactly one.
                   AddHandler View.ShowError, Sub(Sender, E) Refused += If(E.Handled, 1, 0)
                   View.ActiveTabIndex = 1
                   Sheet(1).Cells(8, 3).Select()
                   Press(Keys.Delete)
                   Assert.Equal(1, Refused)
                   ' The refused Delete leaves the statistics cell's text in place.
                   Assert.NotEqual("", Sheet(1).Cells(8, 3).Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub FreezeAndUnfreezeTheActiveView()
        Ui.Run(Sub()
                   Dim Main As MdiMain = StartOnTarget()
                   ' The active cell C3 sets where the panes freeze.
                   Sheet(0).Cells(2, 2).Activate()
                   Ui.Click(Main.MnuToolFreeze)
                   Assert.True(View.ActiveWorksheetWindowInfo.FreezePanes)
                   Ui.Click(Main.TlbToolUnFreeze)
                   Assert.False(View.ActiveWorksheetWindowInfo.FreezePanes)
               End Sub)
    End Sub
End Class
