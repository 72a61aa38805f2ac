' Stand-in for SpreadsheetGear: workbooks and worksheets, kept in an NPOI HSSFWorkbook.
Imports System.Collections
Imports System.Globalization
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace SpreadsheetGear

    Public Interface IWorkbook
        ReadOnly Property Worksheets As IWorksheets
        ReadOnly Property ActiveWorksheet As IWorksheet
        Property ProtectStructure As Boolean
        Sub SaveAs(ByVal FileName As String, ByVal Format As FileFormat)
        Sub Save()
        Sub Close()
    End Interface

    Public Interface IWorksheets
        Inherits IEnumerable
        ReadOnly Property Count As Integer
        ''' <summary>
        ''' Sheets are reached by 0-based position only. SpreadsheetGear's IWorksheets can also
        ''' index a sheet by name and add sheets, which this interface cannot.
        ''' </summary>
        Default ReadOnly Property Item(ByVal Index As Integer) As IWorksheet
    End Interface

    Public Interface ISheet
        ''' <summary>Makes the sheet the active sheet of its workbook.</summary>
        Sub [Select]()
    End Interface

    Public Interface IWorksheet
        Inherits ISheet
        ReadOnly Property Index As Integer
        ReadOnly Property Name As String
        ReadOnly Property Cells As IRange
        ReadOnly Property UsedRange As IRange
        ReadOnly Property WindowInfo As IWorksheetWindowInfo
        Sub Protect(ByVal Password As String)
        Sub Unprotect(ByVal Password As String)
        Sub Delete()
    End Interface

    Public Interface IWorksheetWindowInfo
        Property DisplayGridlines As Boolean
        ''' <summary>True freezes the rows above and the columns left of the active cell.</summary>
        Property FreezePanes As Boolean
    End Interface

    Friend Class Workbook
        Implements IWorkbook, IWorksheets

        Friend ReadOnly Book As HSSFWorkbook
        Friend ReadOnly Sheets As New List(Of Worksheet)
        Friend Active As Worksheet
        Friend ReadOnly Formatter As New DataFormatter(CultureInfo.CurrentCulture)
        Private ReadOnly Styles As New Dictionary(Of String, ICellStyle)
        Private FullName As String
        Private StructureProtected As Boolean
        Private EvaluatorCache As HSSFFormulaEvaluator

        ''' <summary>The active cell, the selection or the active sheet changed.</summary>
        Friend Event SelectionChanged()
        ''' <summary>Cells, styles or structure changed: the views draw anew.</summary>
        Friend Event ContentChanged()
        ''' <summary>An edit of a protected sheet was refused.</summary>
        Friend Event EditRefused()

        Friend Sub New(ByVal NpoiBook As HSSFWorkbook, ByVal FileName As String)
            Book = NpoiBook
            FullName = FileName
            For I As Integer = 0 To Book.NumberOfSheets - 1
                Sheets.Add(New Worksheet(Me, Book.GetSheetAt(I)))
            Next
            Active = Sheets(Math.Min(Math.Max(Book.ActiveSheetIndex, 0), Sheets.Count - 1))
        End Sub

        Friend ReadOnly Property Evaluator As HSSFFormulaEvaluator
            Get
                If EvaluatorCache Is Nothing Then EvaluatorCache = New HSSFFormulaEvaluator(Book)
                Return EvaluatorCache
            End Get
        End Property

        Friend Sub CellsChanged()
            If EvaluatorCache IsNot Nothing Then EvaluatorCache.ClearAllCachedResultValues()
            RaiseEvent ContentChanged()
        End Sub

        Friend Sub OnSelectionChanged()
            RaiseEvent SelectionChanged()
        End Sub

        Friend Sub OnEditRefused()
            RaiseEvent EditRefused()
        End Sub

        ''' <summary>
        ''' A style like Base but with another number format (Nothing keeps it) and fill (-1 keeps
        ''' it, 0 no fill, else a palette index); one style per combination, so repeated changes
        ''' don't use up the file's styles.
        ''' </summary>
        Friend Function DeriveStyle(ByVal Base As ICellStyle, ByVal Format As String, ByVal Fill As Short) As ICellStyle
            Dim Key As String = Base.Index & "|" & If(Format, "?") & "|" & Fill
            Dim Style As ICellStyle = Nothing
            If Styles.TryGetValue(Key, Style) Then Return Style
            Style = Book.CreateCellStyle()
            Style.CloneStyleFrom(Base)
            If Format IsNot Nothing Then Style.DataFormat = Book.CreateDataFormat().GetFormat(Format)
            If Fill = 0 Then
                Style.FillPattern = FillPattern.NoFill
            ElseIf Fill > 0 Then
                Style.FillPattern = FillPattern.SolidForeground
                Style.FillForegroundColor = Fill
            End If
            Styles(Key) = Style
            Return Style
        End Function

        Public ReadOnly Property Worksheets As IWorksheets Implements IWorkbook.Worksheets
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property ActiveWorksheet As IWorksheet Implements IWorkbook.ActiveWorksheet
            Get
                Return Active
            End Get
        End Property

        Public Property ProtectStructure As Boolean Implements IWorkbook.ProtectStructure
            Get
                Return StructureProtected
            End Get
            Set(ByVal Value As Boolean)
                StructureProtected = Value
            End Set
        End Property

        Public Sub SaveAs(ByVal FileName As String, ByVal Format As FileFormat) Implements IWorkbook.SaveAs
            Book.SetActiveSheet(Active.Index)
            Using Stream As FileStream = File.Create(FileName)
                Book.Write(Stream)
            End Using
            FullName = FileName
        End Sub

        Public Sub Save() Implements IWorkbook.Save
            SaveAs(FullName, FileFormat.Excel8)
        End Sub

        Public Sub Close() Implements IWorkbook.Close
            Styles.Clear()
            EvaluatorCache = Nothing
        End Sub

        Public ReadOnly Property Count As Integer Implements IWorksheets.Count
            Get
                Return Sheets.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As IWorksheet Implements IWorksheets.Item
            Get
                Return Sheets(Index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Sheets.GetEnumerator()
        End Function
    End Class

    Friend Class Worksheet
        Implements IWorksheet, IWorksheetWindowInfo

        Friend Const MaxRow As Integer = 65535
        Friend Const MaxColumn As Integer = 255

        Friend ReadOnly Book As Workbook
        Friend ReadOnly Sheet As NPOI.SS.UserModel.ISheet
        Friend ActiveRow As Integer
        Friend ActiveColumn As Integer
        Friend Selection As New List(Of CellArea) From {New CellArea(0, 0, 0, 0)}

        Friend Sub New(ByVal Owner As Workbook, ByVal NpoiSheet As NPOI.SS.UserModel.ISheet)
            Book = Owner
            Sheet = NpoiSheet
        End Sub

        ''' <summary>Throws, and tells the views, when the sheet is protected.</summary>
        Friend Sub CheckEditable()
            If Sheet.Protect Then
                Book.OnEditRefused()
                Throw New InvalidOperationException("The worksheet '" & Name & "' is protected.")
            End If
        End Sub

        Friend Function GetCell(ByVal Row As Integer, ByVal Column As Integer, ByVal Create As Boolean) As ICell
            Dim R As IRow = Sheet.GetRow(Row)
            If R Is Nothing Then
                If Not Create Then Return Nothing
                R = Sheet.CreateRow(Row)
            End If
            Dim C As ICell = R.GetCell(Column)
            If C Is Nothing AndAlso Create Then C = R.CreateCell(Column)
            Return C
        End Function

        ''' <summary>The last row and column that hold a cell, -1 when there is none.</summary>
        Friend Sub GetLastCell(ByRef LastRow As Integer, ByRef LastColumn As Integer)
            LastRow = -1
            LastColumn = -1
            Dim Rows As IEnumerator = Sheet.GetRowEnumerator()
            While Rows.MoveNext()
                Dim R As IRow = CType(Rows.Current, IRow)
                If R.LastCellNum > 0 Then
                    LastRow = Math.Max(LastRow, R.RowNum)
                    LastColumn = Math.Max(LastColumn, R.LastCellNum - 1)
                End If
            End While
        End Sub

        Public ReadOnly Property Index As Integer Implements IWorksheet.Index
            Get
                Return Book.Sheets.IndexOf(Me)
            End Get
        End Property

        Public ReadOnly Property Name As String Implements IWorksheet.Name
            Get
                Return Sheet.SheetName
            End Get
        End Property

        Public ReadOnly Property Cells As IRange Implements IWorksheet.Cells
            Get
                Return New Range(Me, 0, 0, MaxRow, MaxColumn)
            End Get
        End Property

        ''' <summary>From A1 to the last cell that the sheet holds (A1 alone for an empty sheet).</summary>
        Public ReadOnly Property UsedRange As IRange Implements IWorksheet.UsedRange
            Get
                Dim LastRow, LastColumn As Integer
                GetLastCell(LastRow, LastColumn)
                ' The range always starts at A1, whereas SpreadsheetGear's UsedRange starts at the
                ' first used row and column. For example, cells only in C3:D4 give A1:D4 here
                ' rather than C3:D4.
                Return New Range(Me, 0, 0, Math.Max(LastRow, 0), Math.Max(LastColumn, 0))
            End Get
        End Property

        Public ReadOnly Property WindowInfo As IWorksheetWindowInfo Implements IWorksheet.WindowInfo
            Get
                Return Me
            End Get
        End Property

        Public Sub Protect(ByVal Password As String) Implements IWorksheet.Protect
            Sheet.ProtectSheet(If(Password, ""))
        End Sub

        Public Sub Unprotect(ByVal Password As String) Implements IWorksheet.Unprotect
            Sheet.ProtectSheet(Nothing)
        End Sub

        Public Sub Delete() Implements IWorksheet.Delete
            Book.Book.RemoveSheetAt(Index)
            Book.Sheets.Remove(Me)
            If Book.Active Is Me Then Book.Active = Book.Sheets(0)
        End Sub

        Public Sub [Select]() Implements ISheet.Select
            Book.Active = Me
            Book.OnSelectionChanged()
        End Sub

        Public Property DisplayGridlines As Boolean Implements IWorksheetWindowInfo.DisplayGridlines
            Get
                Return Sheet.DisplayGridlines
            End Get
            Set(ByVal Value As Boolean)
                Sheet.DisplayGridlines = Value
            End Set
        End Property

        Public Property FreezePanes As Boolean Implements IWorksheetWindowInfo.FreezePanes
            Get
                Return Sheet.PaneInformation IsNot Nothing AndAlso Sheet.PaneInformation.IsFreezePane
            End Get
            Set(ByVal Value As Boolean)
                If Value Then
                    Sheet.CreateFreezePane(ActiveColumn, ActiveRow)
                Else
                    Sheet.CreateFreezePane(0, 0)
                End If
            End Set
        End Property
    End Class

    ''' <summary>A rectangle of cells, 0-based and inclusive.</summary>
    Friend Structure CellArea
        Friend R1, C1, R2, C2 As Integer
        Friend Sub New(ByVal Row1 As Integer, ByVal Column1 As Integer, ByVal Row2 As Integer, ByVal Column2 As Integer)
            R1 = Math.Min(Row1, Row2) : R2 = Math.Max(Row1, Row2)
            C1 = Math.Min(Column1, Column2) : C2 = Math.Max(Column1, Column2)
        End Sub
        Friend Function Contains(ByVal Row As Integer, ByVal Column As Integer) As Boolean
            Return Row >= R1 AndAlso Row <= R2 AndAlso Column >= C1 AndAlso Column <= C2
        End Function
    End Structure

End Namespace
