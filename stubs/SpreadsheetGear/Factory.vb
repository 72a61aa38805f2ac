' Stand-in for SpreadsheetGear, a commercial library no registry here serves: only the members
' AlraTix calls, the workbook work handed on to NPOI (Excel 97-2003 .xls). Indexes are 0-based.
Imports System.IO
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
                Return New Workbook(New HSSFWorkbook(Stream), FileName)
            End Using
        End Function
    End Class

End Namespace
