' Stand-in for SpreadsheetGear: ranges of cells, read and written through NPOI.
Imports System.Globalization
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Namespace SpreadsheetGear

    Public Interface IRange
        Default ReadOnly Property Item(ByVal Row As Integer, ByVal Column As Integer) As IRange
        Default ReadOnly Property Item(ByVal Row1 As Integer, ByVal Column1 As Integer, ByVal Row2 As Integer, ByVal Column2 As Integer) As IRange
        ReadOnly Property Cells As IRange
        ReadOnly Property Row As Integer
        ReadOnly Property Column As Integer
        ReadOnly Property RowCount As Integer
        ReadOnly Property ColumnCount As Integer
        ReadOnly Property Rows As IRange
        ReadOnly Property Columns As IRange
        ReadOnly Property Count As Integer
        ReadOnly Property EntireRow As IRange
        ReadOnly Property EntireColumn As IRange
        ReadOnly Property EntireMergeArea As IRange
        Property MergeCells As Boolean
        Property Formula As String
        ReadOnly Property Value As Object
        ReadOnly Property Text As String
        Property NumberFormat As String
        ReadOnly Property Interior As IInterior
        ReadOnly Property AreaCount As Integer
        ReadOnly Property Worksheet As IWorksheet
        Function GetArea(ByVal Index As Integer) As IRange
        Sub Insert(ByVal Shift As InsertShiftDirection)
        Sub Delete(ByVal Shift As DeleteShiftDirection)
        Sub Activate()
        Sub [Select]()
        Sub ClearContents()
        Function Find(ByVal What As Object, ByVal After As IRange, ByVal LookIn As FindLookIn, ByVal LookAt As LookAt,
                      ByVal Order As SearchOrder, ByVal Direction As SearchDirection, ByVal MatchCase As Boolean) As IRange
    End Interface

    Public Interface IInterior
        ''' <summary>Excel's palette index of the fill (3 is red); -4142 is no fill.</summary>
        Property ColorIndex As Integer
    End Interface

    Friend Class Range
        Implements IRange, IInterior

        Friend Const NoFill As Integer = -4142
        ' Excel's ColorIndex n is entry n + 7 of the .xls palette.
        Private Const PaletteOffset As Integer = 7

        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly Areas As List(Of CellArea)
        ' What Count counts: the cells, or the rows or columns (for Rows and Columns).
        Private ReadOnly CountOf As Char

        Friend Sub New(ByVal Owner As Worksheet, ByVal Row1 As Integer, ByVal Column1 As Integer, ByVal Row2 As Integer, ByVal Column2 As Integer, Optional ByVal Counts As Char = "C"c)
            Me.New(Owner, New List(Of CellArea) From {New CellArea(Row1, Column1, Row2, Column2)}, Counts)
        End Sub

        Friend Sub New(ByVal Owner As Worksheet, ByVal CellAreas As List(Of CellArea), Optional ByVal Counts As Char = "C"c)
            Sheet = Owner
            Areas = CellAreas
            CountOf = Counts
        End Sub

        ''' <summary>
        ''' Most members use only this first area: Row, Column, RowCount, Count, Item, Value,
        ''' Formula, NumberFormat, Interior, EntireRow, Insert, Delete and Find ignore any further
        ''' areas. SpreadsheetGear counts and writes every area of a multi-area range. Select and
        ''' ClearContents are the members here that go through all areas.
        ''' </summary>
        Private ReadOnly Property First As CellArea
            Get
                Return Areas(0)
            End Get
        End Property

        Private ReadOnly Property NpoiSheet As NPOI.SS.UserModel.ISheet
            Get
                Return Sheet.Sheet
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Row As Integer, ByVal Column As Integer) As IRange Implements IRange.Item
            Get
                Return New Range(Sheet, First.R1 + Row, First.C1 + Column, First.R1 + Row, First.C1 + Column)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Row1 As Integer, ByVal Column1 As Integer, ByVal Row2 As Integer, ByVal Column2 As Integer) As IRange Implements IRange.Item
            Get
                Return New Range(Sheet, First.R1 + Row1, First.C1 + Column1, First.R1 + Row2, First.C1 + Column2)
            End Get
        End Property

        Public ReadOnly Property Cells As IRange Implements IRange.Cells
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Row As Integer Implements IRange.Row
            Get
                Return First.R1
            End Get
        End Property

        Public ReadOnly Property Column As Integer Implements IRange.Column
            Get
                Return First.C1
            End Get
        End Property

        Public ReadOnly Property RowCount As Integer Implements IRange.RowCount
            Get
                Return First.R2 - First.R1 + 1
            End Get
        End Property

        Public ReadOnly Property ColumnCount As Integer Implements IRange.ColumnCount
            Get
                Return First.C2 - First.C1 + 1
            End Get
        End Property

        Public ReadOnly Property Rows As IRange Implements IRange.Rows
            Get
                Return New Range(Sheet, Areas, "R"c)
            End Get
        End Property

        Public ReadOnly Property Columns As IRange Implements IRange.Columns
            Get
                Return New Range(Sheet, Areas, "K"c)
            End Get
        End Property

        Public ReadOnly Property Count As Integer Implements IRange.Count
            Get
                Select Case CountOf
                    Case "R"c : Return RowCount
                    Case "K"c : Return ColumnCount
                    Case Else : Return RowCount * ColumnCount
                End Select
            End Get
        End Property

        Public ReadOnly Property EntireRow As IRange Implements IRange.EntireRow
            Get
                Return New Range(Sheet, First.R1, 0, First.R2, SpreadsheetGear.Worksheet.MaxColumn)
            End Get
        End Property

        Public ReadOnly Property EntireColumn As IRange Implements IRange.EntireColumn
            Get
                Return New Range(Sheet, 0, First.C1, SpreadsheetGear.Worksheet.MaxRow, First.C2)
            End Get
        End Property

        ''' <summary>Index of the merged region holding the top-left cell, or -1.</summary>
        Private Function MergedRegionIndex() As Integer
            For I As Integer = 0 To NpoiSheet.NumMergedRegions - 1
                If NpoiSheet.GetMergedRegion(I).IsInRange(First.R1, First.C1) Then Return I
            Next
            Return -1
        End Function

        Public ReadOnly Property EntireMergeArea As IRange Implements IRange.EntireMergeArea
            Get
                Dim I As Integer = MergedRegionIndex()
                If I < 0 Then Return New Range(Sheet, First.R1, First.C1, First.R1, First.C1)
                Dim Region As CellRangeAddress = NpoiSheet.GetMergedRegion(I)
                Return New Range(Sheet, Region.FirstRow, Region.FirstColumn, Region.LastRow, Region.LastColumn)
            End Get
        End Property

        ''' <summary>True merges the range (dropping merges it overlaps); False unmerges them.</summary>
        Public Property MergeCells As Boolean Implements IRange.MergeCells
            Get
                Return MergedRegionIndex() >= 0
            End Get
            Set(ByVal Value As Boolean)
                For I As Integer = NpoiSheet.NumMergedRegions - 1 To 0 Step -1
                    Dim Region As CellRangeAddress = NpoiSheet.GetMergedRegion(I)
                    If Region.Intersects(New CellRangeAddress(First.R1, First.R2, First.C1, First.C2)) Then NpoiSheet.RemoveMergedRegion(I)
                Next
                If Value AndAlso (RowCount > 1 OrElse ColumnCount > 1) Then
                    NpoiSheet.AddMergedRegion(New CellRangeAddress(First.R1, First.R2, First.C1, First.C2))
                End If
                Sheet.Book.CellsChanged()
            End Set
        End Property

        ''' <summary>
        ''' Set works like typed input: "" empties the cell, "=..." is a formula, numeric text a
        ''' number, anything else text; a cell formatted as text ("@") takes it all as text.
        ''' </summary>
        Public Property Formula As String Implements IRange.Formula
            Get
                Dim Cell As ICell = Sheet.GetCell(First.R1, First.C1, False)
                If Cell IsNot Nothing AndAlso Cell.CellType = CellType.Formula Then Return "=" & Cell.CellFormula
                Return Convert.ToString(Value, CultureInfo.CurrentCulture)
            End Get
            Set(ByVal Text As String)
                Sheet.CheckEditable()
                Text = If(Text, "")
                Dim Number As Double
                For R As Integer = First.R1 To First.R2
                    For C As Integer = First.C1 To First.C2
                        If Text = "" Then
                            Dim Old As ICell = Sheet.GetCell(R, C, False)
                            If Old IsNot Nothing Then Old.SetBlank()
                            Continue For
                        End If
                        Dim Cell As ICell = Sheet.GetCell(R, C, True)
                        If Cell.CellStyle.GetDataFormatString() = "@" Then
                            Cell.SetCellValue(Text)
                        ElseIf Text.StartsWith("=") AndAlso Text.Length > 1 Then
                            Cell.SetCellFormula(Text.Substring(1))
                        ElseIf Double.TryParse(Text, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, Number) Then
                            Cell.SetCellValue(Number)
                        Else
                            Cell.SetCellValue(Text)
                        End If
                    Next
                Next
                Sheet.Book.CellsChanged()
            End Set
        End Property

        ''' <summary>Number, text, Boolean or Nothing; a formula gives its result.</summary>
        Public ReadOnly Property Value As Object Implements IRange.Value
            Get
                ' Only the top-left cell is read, and there is no setter, so values are written
                ' through Formula. SpreadsheetGear's Value is settable and gives a two-dimensional
                ' array for a range of several cells.
                Dim Cell As ICell = Sheet.GetCell(First.R1, First.C1, False)
                If Cell Is Nothing Then Return Nothing
                Select Case Cell.CellType
                    Case CellType.Numeric : Return Cell.NumericCellValue
                    Case CellType.String : Return Cell.StringCellValue
                    Case CellType.Boolean : Return Cell.BooleanCellValue
                    Case CellType.Formula
                        Dim Result As CellValue
                        Try
                            Result = Sheet.Book.Evaluator.Evaluate(Cell)
                        Catch Ex As Exception
                            Return Nothing
                        End Try
                        Select Case Result.CellType
                            Case CellType.Numeric : Return Result.NumberValue
                            Case CellType.String : Return Result.StringValue
                            Case CellType.Boolean : Return Result.BooleanValue
                            Case CellType.Error : Return FormulaError.ForInt(Result.ErrorValue).String
                        End Select
                    Case CellType.Error : Return FormulaError.ForInt(Cell.ErrorCellValue).String
                End Select
                Return Nothing
            End Get
        End Property

        ''' <summary>The value as shown with its number format.</summary>
        Public ReadOnly Property Text As String Implements IRange.Text
            Get
                Dim Cell As ICell = Sheet.GetCell(First.R1, First.C1, False)
                If Cell Is Nothing Then Return ""
                Try
                    Return Sheet.Book.Formatter.FormatCellValue(Cell, Sheet.Book.Evaluator)
                Catch Ex As Exception
                    Return Convert.ToString(Value, CultureInfo.CurrentCulture)
                End Try
            End Get
        End Property

        Public Property NumberFormat As String Implements IRange.NumberFormat
            Get
                Dim Cell As ICell = Sheet.GetCell(First.R1, First.C1, False)
                If Cell Is Nothing Then Return "General"
                Return Cell.CellStyle.GetDataFormatString()
            End Get
            Set(ByVal Format As String)
                Format = If(String.IsNullOrEmpty(Format), "General", Format)
                Restyle(Format, -1)
            End Set
        End Property

        Private Sub Restyle(ByVal Format As String, ByVal Fill As Short)
            For R As Integer = First.R1 To First.R2
                For C As Integer = First.C1 To First.C2
                    Dim Cell As ICell = Sheet.GetCell(R, C, True)
                    Cell.CellStyle = Sheet.Book.DeriveStyle(Cell.CellStyle, Format, Fill)
                Next
            Next
            Sheet.Book.CellsChanged()
        End Sub

        Public ReadOnly Property Interior As IInterior Implements IRange.Interior
            Get
                Return Me
            End Get
        End Property

        Public Property ColorIndex As Integer Implements IInterior.ColorIndex
            Get
                Dim Cell As ICell = Sheet.GetCell(First.R1, First.C1, False)
                If Cell Is Nothing OrElse Cell.CellStyle.FillPattern = FillPattern.NoFill Then Return NoFill
                Return Cell.CellStyle.FillForegroundColor - PaletteOffset
            End Get
            Set(ByVal Index As Integer)
                Restyle(Nothing, CShort(If(Index <= 0, 0, Index + PaletteOffset)))
            End Set
        End Property

        Public ReadOnly Property AreaCount As Integer Implements IRange.AreaCount
            Get
                Return Areas.Count
            End Get
        End Property

        Public Function GetArea(ByVal Index As Integer) As IRange Implements IRange.GetArea
            Dim Area As CellArea = Areas(Index)
            Return New Range(Sheet, Area.R1, Area.C1, Area.R2, Area.C2)
        End Function

        Public ReadOnly Property Worksheet As IWorksheet Implements IRange.Worksheet
            Get
                Return Sheet
            End Get
        End Property

        ''' <summary>Inserts whole rows (or whole columns); the cells below (or right) move.</summary>
        Public Sub Insert(ByVal Shift As InsertShiftDirection) Implements IRange.Insert
            ' The Shift argument is ignored, whereas SpreadsheetGear moves only the range's own
            ' cells in the Shift direction. A range spanning all 256 columns inserts RowCount
            ' whole rows. Any other range inserts ColumnCount whole columns at its first column;
            ' for example, B2:C3 with Down inserts two full columns before B.
            If ColumnCount = SpreadsheetGear.Worksheet.MaxColumn + 1 Then
                Dim Below As List(Of CellRangeAddress) = TakeMergesFrom(First.R1)
                If First.R1 <= NpoiSheet.LastRowNum Then NpoiSheet.ShiftRows(First.R1, NpoiSheet.LastRowNum, RowCount, True, False)
                PutMerges(Below, RowCount)
            Else
                ShiftColumns(First.C1, ColumnCount)
            End If
            Sheet.Book.CellsChanged()
        End Sub

        ''' <summary>Deletes whole rows (or whole columns); the cells below (or right) move up (or left).</summary>
        Public Sub Delete(ByVal Shift As DeleteShiftDirection) Implements IRange.Delete
            ' The Shift argument is ignored, as in Insert. A range spanning every column removes
            ' its whole rows. Any other range removes its whole columns, not just its own cells as
            ' SpreadsheetGear does with Left or Up.
            If ColumnCount = SpreadsheetGear.Worksheet.MaxColumn + 1 Then
                Dim Below As List(Of CellRangeAddress) = TakeMergesFrom(First.R2 + 1)
                For R As Integer = First.R1 To First.R2
                    Dim Gone As IRow = NpoiSheet.GetRow(R)
                    If Gone IsNot Nothing Then NpoiSheet.RemoveRow(Gone)
                Next
                If First.R2 < NpoiSheet.LastRowNum Then NpoiSheet.ShiftRows(First.R2 + 1, NpoiSheet.LastRowNum, -RowCount, True, False)
                PutMerges(Below, -RowCount)
            Else
                For C As Integer = First.C1 To First.C2
                    For Each R As IRow In NpoiSheet
                        Dim Gone As ICell = R.GetCell(C)
                        If Gone IsNot Nothing Then R.RemoveCell(Gone)
                    Next
                Next
                ShiftColumns(First.C2 + 1, -ColumnCount)
            End If
            Sheet.Book.CellsChanged()
        End Sub

        ''' <summary>Takes out the merged areas that start at row From or below (NPOI's row shift drops them).</summary>
        Private Function TakeMergesFrom(ByVal From As Integer) As List(Of CellRangeAddress)
            Dim Taken As New List(Of CellRangeAddress)
            For I As Integer = NpoiSheet.NumMergedRegions - 1 To 0 Step -1
                If NpoiSheet.GetMergedRegion(I).FirstRow >= From Then
                    Taken.Add(NpoiSheet.GetMergedRegion(I))
                    NpoiSheet.RemoveMergedRegion(I)
                End If
            Next
            Return Taken
        End Function

        ''' <summary>Merges the areas again N rows further down (up for a negative N), as far as the sheet goes.</summary>
        Private Sub PutMerges(ByVal Areas As List(Of CellRangeAddress), ByVal N As Integer)
            For Each Region As CellRangeAddress In Areas
                If Region.LastRow + N <= SpreadsheetGear.Worksheet.MaxRow Then
                    NpoiSheet.AddMergedRegion(New CellRangeAddress(Region.FirstRow + N, Region.LastRow + N, Region.FirstColumn, Region.LastColumn))
                End If
            Next
        End Sub

        ''' <summary>Moves the cells, widths and merges of columns From and right by N columns.</summary>
        Private Sub ShiftColumns(ByVal From As Integer, ByVal N As Integer)
            For Each R As IRow In NpoiSheet
                Dim Last As Integer = R.LastCellNum - 1
                If N > 0 Then
                    For C As Integer = Last To From Step -1
                        MoveCell(R, C, C + N)
                    Next
                Else
                    For C As Integer = From To Last
                        MoveCell(R, C, C + N)
                    Next
                End If
            Next
            If N > 0 Then
                For C As Integer = SpreadsheetGear.Worksheet.MaxColumn - N To From Step -1
                    NpoiSheet.SetColumnWidth(C + N, NpoiSheet.GetColumnWidth(C))
                Next
            Else
                For C As Integer = From To SpreadsheetGear.Worksheet.MaxColumn
                    NpoiSheet.SetColumnWidth(C + N, NpoiSheet.GetColumnWidth(C))
                Next
            End If
            For I As Integer = NpoiSheet.NumMergedRegions - 1 To 0 Step -1
                Dim Region As CellRangeAddress = NpoiSheet.GetMergedRegion(I)
                If Region.FirstColumn >= From Then
                    NpoiSheet.RemoveMergedRegion(I)
                    If Region.LastColumn + N <= SpreadsheetGear.Worksheet.MaxColumn Then
                        NpoiSheet.AddMergedRegion(New CellRangeAddress(Region.FirstRow, Region.LastRow, Region.FirstColumn + N, Region.LastColumn + N))
                    End If
                End If
            Next
        End Sub

        Private Shared Sub MoveCell(ByVal R As IRow, ByVal FromColumn As Integer, ByVal ToColumn As Integer)
            Dim Source As ICell = R.GetCell(FromColumn)
            Dim Old As ICell = R.GetCell(ToColumn)
            If Old IsNot Nothing Then R.RemoveCell(Old)
            If Source Is Nothing Then Return
            If ToColumn <= SpreadsheetGear.Worksheet.MaxColumn Then
                Dim Target As ICell = R.CreateCell(ToColumn)
                Target.CellStyle = Source.CellStyle
                Select Case Source.CellType
                    Case CellType.Numeric : Target.SetCellValue(Source.NumericCellValue)
                    Case CellType.String : Target.SetCellValue(Source.RichStringCellValue)
                    Case CellType.Boolean : Target.SetCellValue(Source.BooleanCellValue)
                    Case CellType.Formula : Target.SetCellFormula(Source.CellFormula)
                    Case CellType.Error : Target.SetCellErrorValue(Source.ErrorCellValue)
                End Select
            End If
            R.RemoveCell(Source)
        End Sub

        ''' <summary>Makes the top-left cell the active cell, and its sheet the active sheet.</summary>
        Public Sub Activate() Implements IRange.Activate
            Dim InSelection As Boolean = False
            For Each Area As CellArea In Sheet.Selection
                If Area.Contains(First.R1, First.C1) Then InSelection = True
            Next
            If Not InSelection Then Sheet.Selection = New List(Of CellArea) From {New CellArea(First.R1, First.C1, First.R1, First.C1)}
            Sheet.ActiveRow = First.R1
            Sheet.ActiveColumn = First.C1
            Sheet.Select()
        End Sub

        Public Sub [Select]() Implements IRange.Select
            Sheet.Selection = New List(Of CellArea)(Areas)
            Sheet.ActiveRow = First.R1
            Sheet.ActiveColumn = First.C1
            Sheet.Select()
        End Sub

        Public Sub ClearContents() Implements IRange.ClearContents
            Sheet.CheckEditable()
            For Each Area As CellArea In Areas
                For Each R As IRow In NpoiSheet
                    If R.RowNum < Area.R1 OrElse R.RowNum > Area.R2 Then Continue For
                    For Each Cell As ICell In R.Cells
                        If Cell.ColumnIndex >= Area.C1 AndAlso Cell.ColumnIndex <= Area.C2 Then Cell.SetBlank()
                    Next
                Next
            Next
            Sheet.Book.CellsChanged()
        End Sub

        ''' <summary>The first cell, in row or column order, whose shown text holds What.</summary>
        Public Function Find(ByVal What As Object, ByVal After As IRange, ByVal LookIn As FindLookIn, ByVal LookAt As LookAt,
                             ByVal Order As SearchOrder, ByVal Direction As SearchDirection, ByVal MatchCase As Boolean) As IRange Implements IRange.Find
            ' After, LookIn, LookAt and Direction are ignored. The search always starts with the
            ' top-left cell itself and matches part of the formatted text. It stops at the sheet's
            ' last used row and column. SpreadsheetGear starts after the After cell and can
            ' require a whole-cell match.
            Dim Wanted As String = Convert.ToString(What, CultureInfo.CurrentCulture)
            Dim Compare As StringComparison = If(MatchCase, StringComparison.CurrentCulture, StringComparison.CurrentCultureIgnoreCase)
            Dim LastRow, LastColumn As Integer
            Sheet.GetLastCell(LastRow, LastColumn)
            Dim Rs As Integer = Math.Min(First.R2, LastRow) - First.R1
            Dim Cs As Integer = Math.Min(First.C2, LastColumn) - First.C1
            Dim Outer As Integer = If(Order = SearchOrder.ByColumns, Cs, Rs)
            Dim Inner As Integer = If(Order = SearchOrder.ByColumns, Rs, Cs)
            For I As Integer = 0 To Outer
                For J As Integer = 0 To Inner
                    Dim Cell As IRange = If(Order = SearchOrder.ByColumns, Item(J, I), Item(I, J))
                    If Cell.Text.IndexOf(Wanted, Compare) >= 0 Then Return Cell
                Next
            Next
            Return Nothing
        End Function
    End Class

End Namespace
