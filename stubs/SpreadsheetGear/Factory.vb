' Stand-in for SpreadsheetGear, a commercial library no registry here serves: only the members
' AlraTix calls, the workbook work handed on to NPOI (Excel 97-2003 .xls). Indexes are 0-based.
Imports System.IO
Imports System.Reflection
Imports NPOI.HSSF.Model
Imports NPOI.HSSF.Record
Imports NPOI.HSSF.UserModel

Namespace SpreadsheetGear

    Public Enum FileFormat
        Excel8 = 56
    End Enum
    Public Enum PasteType
        Values = 2
    End Enum
    Public Enum PasteOperation
        None = 0
    End Enum
    Public Enum InsertShiftDirection
        Down = 0
        Right = 1
    End Enum
    Public Enum DeleteShiftDirection
        Left = 0
        Up = 1
    End Enum
    Public Enum FindLookIn
        Values = 1
    End Enum
    Public Enum LookAt
        Part = 2
    End Enum
    Public Enum SearchOrder
        ByRows = 1
        ByColumns = 2
    End Enum
    Public Enum SearchDirection
        [Next] = 1
    End Enum

    Public NotInheritable Class Factory
        Private Sub New()
        End Sub

        ''' <summary>A new workbook of one empty sheet.</summary>
        Public Shared Function GetWorkbook() As IWorkbook
            Dim Book As New HSSFWorkbook()
            Book.CreateSheet("Sheet1")
            Return New Workbook(Book, "")
        End Function

        ''' <summary>Opens an .xls file; throws for a file that is no Excel 97-2003 workbook.</summary>
        Public Shared Function GetWorkbook(ByVal FileName As String) As IWorkbook
            Using Stream As New MemoryStream(File.ReadAllBytes(FileName))
                Dim Book As New HSSFWorkbook(Stream)
                SupplyMissingRecords(Book)
                Return New Workbook(Book, FileName)
            End Using
        End Function

        ''' <summary>
        ''' Valid files from other programs may lack records that NPOI takes for granted: the
        ''' COUNTRY record (row shifts put the sheet links after it) and a sheet's SELECTION record
        ''' (freezing and unfreezing panes set its pane). Both are added as Excel writes them.
        ''' </summary>
        Private Shared Sub SupplyMissingRecords(ByVal Book As HSSFWorkbook)
            Dim List As WorkbookRecordList = CType(GetType(InternalWorkbook).GetField("records", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Book.Workbook), WorkbookRecordList)
            If Not List.Records.Exists(Function(R) TypeOf R Is CountryRecord) Then
                List.Add(List.Bspos + 1, New CountryRecord() With {.DefaultCountry = 1, .CurrentCountry = 1})
            End If
            For I As Integer = 0 To Book.NumberOfSheets - 1
                Dim Sheet As InternalSheet = CType(Book.GetSheetAt(I), HSSFSheet).Sheet
                If Sheet.Selection IsNot Nothing Then Continue For
                Sheet.Selection = New SelectionRecord(0, 0)
                Sheet.Records.Insert(Sheet.Records.FindLastIndex(Function(R) TypeOf R Is WindowTwoRecord OrElse TypeOf R Is SCLRecord OrElse TypeOf R Is PaneRecord) + 1, Sheet.Selection)
            Next
        End Sub
    End Class

End Namespace
