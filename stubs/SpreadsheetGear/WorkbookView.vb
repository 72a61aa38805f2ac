' Stand-in for SpreadsheetGear.Windows.Forms. The real WorkbookView is a renderer and is not
' rebuilt: this plain control draws the active sheet as a grid (row numbers, column letters, fill
' colours, a tab per sheet) and lets a person click cells, Ctrl-click more, type into a cell and
' pick a sheet.
Imports System.Drawing
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Forms
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Namespace SpreadsheetGear.Windows.Forms

    Public Class RangeSelectionChangedEventArgs
        Inherits EventArgs
    End Class

    Public Class ActiveTabChangedEventArgs
        Inherits EventArgs
    End Class

    Public Class ShowErrorEventArgs
        Inherits EventArgs
        Public Property Handled As Boolean
        Public ReadOnly Property Message As String
        Public Sub New(ByVal Text As String)
            Message = Text
        End Sub
    End Class

    ''' <summary>Plain placeholder for the formula bar: the forms only dock it.</summary>
    Public Class FormulaBar
        Inherits Control
    End Class

    Public Class WorkbookSet
        Public ReadOnly Property Workbooks As Workbooks
        Friend Sub New(ByVal View As WorkbookView)
            Workbooks = New Workbooks(View)
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly Owner As WorkbookView
        Friend Sub New(ByVal View As WorkbookView)
            Owner = View
        End Sub
        ''' <summary>Closes the view's workbook; the view is empty until one is set.</summary>
        Public Sub Close()
            If Owner.ActiveWorkbook IsNot Nothing Then Owner.ActiveWorkbook.Close()
            Owner.ActiveWorkbook = Nothing
        End Sub
    End Class

    Public Class WorkbookView
        Inherits Control

        Private Const HeaderWidth As Integer = 40
        Private Const RowHeight As Integer = 20
        Private Const TabHeight As Integer = 22
        Private ReadOnly LockObject As New Object
        Private Book As Workbook
        Private TopRow, LeftColumn As Integer
        Private ReadOnly Editor As New TextBox With {.Visible = False, .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle}

        Public Event RangeSelectionChanged(ByVal sender As Object, ByVal e As RangeSelectionChangedEventArgs)
        Public Event ActiveTabChanged(ByVal sender As Object, ByVal e As ActiveTabChangedEventArgs)
        Public Event ShowError(ByVal sender As Object, ByVal e As ShowErrorEventArgs)

        ''' <summary>
        ''' These Allow flags are only stored. Nothing in this stub reads them, so setting one
        ''' changes nothing. In SpreadsheetGear, these flags turn the view's built-in commands and
        ''' explorer dialogs on or off.
        ''' </summary>
        Public Property AllowEditCommands As Boolean = True
        Public Property AllowRangeExplorer As Boolean = True
        Public Property AllowShapeExplorer As Boolean = True
        Public Property AllowWorkbookDesigner As Boolean = True
        Public Property AllowWorkbookExplorer As Boolean = True
        Public Property WorkbookSetState As String

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.Selectable Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
            Controls.Add(Editor)
            AddHandler Editor.KeyDown, AddressOf Editor_KeyDown
            AddHandler Editor.Leave, Sub() EndEdit(True)
            ActiveWorkbook = Factory.GetWorkbook()
        End Sub

        ''' <summary>Reentrant: the thread that holds the lock may take it again.</summary>
        Public Sub GetLock()
            Monitor.Enter(LockObject)
        End Sub

        Public Sub ReleaseLock()
            Monitor.Exit(LockObject)
        End Sub

        Public Property ActiveWorkbook As IWorkbook
            Get
                Return Book
            End Get
            Set(ByVal Value As IWorkbook)
                If Book IsNot Nothing Then
                    RemoveHandler Book.SelectionChanged, AddressOf Book_SelectionChanged
                    RemoveHandler Book.EditRefused, AddressOf Book_EditRefused
                    RemoveHandler Book.ContentChanged, AddressOf Invalidate
                End If
                Book = CType(Value, Workbook)
                TopRow = 0
                LeftColumn = 0
                If Book IsNot Nothing Then
                    AddHandler Book.SelectionChanged, AddressOf Book_SelectionChanged
                    AddHandler Book.EditRefused, AddressOf Book_EditRefused
                    AddHandler Book.ContentChanged, AddressOf Invalidate
                End If
                Invalidate()
            End Set
        End Property

        Public ReadOnly Property ActiveWorkbookSet As WorkbookSet
            Get
                ' This stub builds a new WorkbookSet on every read, so two reads never give the
                ' same object. In SpreadsheetGear, this property gives the set that holds the
                ' active workbook.
                Return New WorkbookSet(Me)
            End Get
        End Property

        Public Property ActiveTabIndex As Integer
            Get
                Return Book.Active.Index
            End Get
            Set(ByVal Value As Integer)
                If Value = Book.Active.Index Then Return
                Book.Sheets(Value).Select()
                RaiseEvent ActiveTabChanged(Me, New ActiveTabChangedEventArgs())
            End Set
        End Property

        Private ReadOnly Property Sheet As Worksheet
            Get
                Return Book.Active
            End Get
        End Property

        Public ReadOnly Property ActiveCell As IRange
            Get
                Return New Range(Sheet, Sheet.ActiveRow, Sheet.ActiveColumn, Sheet.ActiveRow, Sheet.ActiveColumn)
            End Get
        End Property

        Public ReadOnly Property RangeSelection As IRange
            Get
                Return New Range(Sheet, New List(Of CellArea)(Sheet.Selection))
            End Get
        End Property

        Public ReadOnly Property ActiveWorksheetWindowInfo As IWorksheetWindowInfo
            Get
                Return Sheet.WindowInfo
            End Get
        End Property

        ''' <summary>Puts the values of the selection's first area on the clipboard, tab-separated.</summary>
        Public Sub Copy()
            Dim Area As IRange = RangeSelection.GetArea(0)
            Dim Lines As New List(Of String)
            For R As Integer = 0 To Area.RowCount - 1
                Dim Values As New List(Of String)
                For C As Integer = 0 To Area.ColumnCount - 1
                    Values.Add(Convert.ToString(Area(R, C).Value, CultureInfo.CurrentCulture))
                Next
                Lines.Add(String.Join(vbTab, Values))
            Next
            Dim Text As String = String.Join(vbCrLf, Lines)
            If Text = "" Then Clipboard.Clear() Else Clipboard.SetText(Text)
        End Sub

        ''' <summary>Writes the clipboard's tab-separated values from the active cell on.</summary>
        Public Sub PasteSpecial(ByVal Type As PasteType, ByVal Operation As PasteOperation, ByVal SkipBlanks As Boolean, ByVal Transpose As Boolean)
            ' Type, Operation, SkipBlanks and Transpose are all ignored here, and each pasted
            ' string is written as the cell's formula. In SpreadsheetGear, these arguments choose
            ' what is pasted, how it combines with the existing values, whether blank cells are
            ' skipped and whether rows and columns are swapped.
            Dim Text As String = Clipboard.GetText().Replace(vbCrLf, vbLf).TrimEnd(ChrW(10))
            If Text = "" Then Return
            Dim Lines As String() = Text.Split(ChrW(10))
            For R As Integer = 0 To Lines.Length - 1
                Dim Values As String() = Lines(R).Split(ChrW(9))
                For C As Integer = 0 To Values.Length - 1
                    ActiveCell(R, C).Formula = Values(C)
                Next
            Next
            Invalidate()
        End Sub

        Private Sub Book_SelectionChanged()
            EnsureActiveCellShown()
            Invalidate()
            RaiseEvent RangeSelectionChanged(Me, New RangeSelectionChangedEventArgs())
        End Sub

        Private Sub Book_EditRefused()
            Dim Args As New ShowErrorEventArgs("The cell or chart that you are trying to change is protected and therefore read-only.")
            RaiseEvent ShowError(Me, Args)
            If Not Args.Handled Then MessageBox.Show(Args.Message)
        End Sub

        '---- Layout: which rows and columns are shown, and where ----

        Private Sub FrozenSplit(ByRef Rows As Integer, ByRef Columns As Integer)
            Rows = 0
            Columns = 0
            Dim Pane As PaneInformation = Sheet.Sheet.PaneInformation
            If Pane IsNot Nothing AndAlso Pane.IsFreezePane Then
                Rows = Pane.HorizontalSplitPosition
                Columns = Pane.VerticalSplitPosition
            End If
        End Sub

        Private Function ColumnWidth(ByVal Column As Integer) As Integer
            Return Math.Max(CInt(Sheet.Sheet.GetColumnWidthInPixels(Column)), 8)
        End Function

        ''' <summary>The row (or column) indexes shown, in order, and their top (or left) edges.</summary>
        Private Function Shown(ByVal OfRows As Boolean, ByRef Edges As List(Of Integer)) As List(Of Integer)
            Dim FrozenRows, FrozenColumns As Integer
            FrozenSplit(FrozenRows, FrozenColumns)
            Dim Frozen As Integer = If(OfRows, FrozenRows, FrozenColumns)
            Dim Start As Integer = Math.Max(If(OfRows, TopRow, LeftColumn), Frozen)
            Dim Limit As Integer = If(OfRows, Height - TabHeight, Width)
            Dim Max As Integer = If(OfRows, Worksheet.MaxRow, Worksheet.MaxColumn)
            Dim Pos As Integer = If(OfRows, RowHeight, HeaderWidth)
            Dim Result As New List(Of Integer)
            Edges = New List(Of Integer)
            Dim I As Integer = 0
            While Pos < Limit
                ' After the frozen rows (or columns), the scrolled part follows.
                If I = Frozen Then I = Start
                If I > Max Then Exit While
                Result.Add(I)
                Edges.Add(Pos)
                Pos += If(OfRows, RowHeight, ColumnWidth(I))
                I += 1
            End While
            Return Result
        End Function

        ''' <summary>The bounds of a cell, or an empty rectangle when it isn't shown.</summary>
        Private Function CellBounds(ByVal Row As Integer, ByVal Column As Integer) As Rectangle
            Dim RowEdges As List(Of Integer) = Nothing, ColumnEdges As List(Of Integer) = Nothing
            Dim R As Integer = Shown(True, RowEdges).IndexOf(Row)
            Dim C As Integer = Shown(False, ColumnEdges).IndexOf(Column)
            If R < 0 OrElse C < 0 Then Return Rectangle.Empty
            Return New Rectangle(ColumnEdges(C), RowEdges(R), ColumnWidth(Column), RowHeight)
        End Function

        ''' <summary>Scrolls so that the active cell is shown whole.</summary>
        Private Sub EnsureActiveCellShown()
            Dim FrozenRows, FrozenColumns As Integer
            FrozenSplit(FrozenRows, FrozenColumns)
            If Sheet.ActiveRow >= FrozenRows AndAlso Sheet.ActiveRow < TopRow Then TopRow = Sheet.ActiveRow
            If Sheet.ActiveColumn >= FrozenColumns AndAlso Sheet.ActiveColumn < LeftColumn Then LeftColumn = Sheet.ActiveColumn
            While TopRow < Sheet.ActiveRow AndAlso Not FullyShown(True, Sheet.ActiveRow)
                TopRow += 1
            End While
            While LeftColumn < Sheet.ActiveColumn AndAlso Not FullyShown(False, Sheet.ActiveColumn)
                LeftColumn += 1
            End While
        End Sub

        Private Function FullyShown(ByVal OfRows As Boolean, ByVal Index As Integer) As Boolean
            Dim Edges As List(Of Integer) = Nothing
            Dim Items As List(Of Integer) = Shown(OfRows, Edges)
            Dim At As Integer = Items.IndexOf(Index)
            Return At >= 0 AndAlso (At < Items.Count - 1 OrElse Items.Count = 1)
        End Function

        Private Function PaletteColor(ByVal Index As Short) As Color
            Dim Entry As NPOI.HSSF.Util.HSSFColor = Book.Book.GetCustomPalette().GetColor(Index)
            If Entry Is Nothing Then Return Color.White
            Dim Rgb As Byte() = Entry.GetTriplet()
            Return Color.FromArgb(Rgb(0), Rgb(1), Rgb(2))
        End Function

        Private Shared Function ColumnLetters(ByVal Column As Integer) As String
            Dim Text As String = ""
            Column += 1
            While Column > 0
                Text = ChrW(AscW("A"c) + (Column - 1) Mod 26) & Text
                Column = (Column - 1) \ 26
            End While
            Return Text
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim G As Graphics = e.Graphics
            If Book Is Nothing Then Return
            Dim RowEdges As List(Of Integer) = Nothing, ColumnEdges As List(Of Integer) = Nothing
            Dim Rows As List(Of Integer) = Shown(True, RowEdges)
            Dim Columns As List(Of Integer) = Shown(False, ColumnEdges)
            Dim Header As Brush = SystemBrushes.Control
            Dim Centre As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
            Using Grid As New Pen(Color.LightGray)
                For I As Integer = 0 To Rows.Count - 1
                    For J As Integer = 0 To Columns.Count - 1
                        DrawCell(G, Rows(I), Columns(J), New Rectangle(ColumnEdges(J), RowEdges(I), ColumnWidth(Columns(J)), RowHeight), Grid)
                    Next
                Next
                ' A merged area is drawn over its cells as one box.
                For K As Integer = 0 To Sheet.Sheet.NumMergedRegions - 1
                    Dim Region As CellRangeAddress = Sheet.Sheet.GetMergedRegion(K)
                    Dim A As Rectangle = CellBounds(Region.FirstRow, Region.FirstColumn)
                    Dim B As Rectangle = CellBounds(Region.LastRow, Region.LastColumn)
                    If Not A.IsEmpty AndAlso Not B.IsEmpty Then DrawCell(G, Region.FirstRow, Region.FirstColumn, Rectangle.Union(A, B), Grid)
                Next
            End Using
            If Rows.Count = 0 OrElse Columns.Count = 0 Then Return
            Using Shade As New SolidBrush(Color.FromArgb(60, Color.RoyalBlue))
                For Each Area As CellArea In Sheet.Selection
                    Dim A As Rectangle = CellBounds(Math.Max(Area.R1, Rows(0)), Math.Max(Area.C1, Columns(0)))
                    Dim B As Rectangle = CellBounds(Math.Min(Area.R2, Rows(Rows.Count - 1)), Math.Min(Area.C2, Columns(Columns.Count - 1)))
                    If Not A.IsEmpty AndAlso Not B.IsEmpty AndAlso (Area.R1 <> Area.R2 OrElse Area.C1 <> Area.C2 OrElse Sheet.Selection.Count > 1) Then G.FillRectangle(Shade, Rectangle.Union(A, B))
                Next
            End Using
            Dim Active As Rectangle = CellBounds(Sheet.ActiveRow, Sheet.ActiveColumn)
            If Not Active.IsEmpty Then
                Using Thick As New Pen(Color.Black, 2)
                    G.DrawRectangle(Thick, Active.X, Active.Y, Active.Width - 1, Active.Height - 1)
                End Using
            End If
            G.FillRectangle(Header, 0, 0, Width, RowHeight)
            G.FillRectangle(Header, 0, 0, HeaderWidth, Height)
            For J As Integer = 0 To Columns.Count - 1
                Dim Bounds As New Rectangle(ColumnEdges(J), 0, ColumnWidth(Columns(J)), RowHeight)
                G.DrawRectangle(SystemPens.ControlDark, Bounds)
                G.DrawString(ColumnLetters(Columns(J)), Font, SystemBrushes.ControlText, Bounds, Centre)
            Next
            For I As Integer = 0 To Rows.Count - 1
                Dim Bounds As New Rectangle(0, RowEdges(I), HeaderWidth, RowHeight)
                G.DrawRectangle(SystemPens.ControlDark, Bounds)
                G.DrawString((Rows(I) + 1).ToString(), Font, SystemBrushes.ControlText, Bounds, Centre)
            Next
            G.FillRectangle(Header, 0, Height - TabHeight, Width, TabHeight)
            For Each Tab As KeyValuePair(Of Integer, Rectangle) In TabBounds(G)
                G.FillRectangle(If(Tab.Key = Sheet.Index, Brushes.White, Header), Tab.Value)
                G.DrawRectangle(SystemPens.ControlDark, Tab.Value)
                G.DrawString(Book.Sheets(Tab.Key).Name, Font, SystemBrushes.ControlText, Tab.Value, Centre)
            Next
        End Sub

        Private Sub DrawCell(ByVal G As Graphics, ByVal Row As Integer, ByVal Column As Integer, ByVal Bounds As Rectangle, ByVal Grid As Pen)
            Dim Cell As ICell = Sheet.GetCell(Row, Column, False)
            Dim Fill As Color = Color.White
            If Cell IsNot Nothing AndAlso Cell.CellStyle.FillPattern <> FillPattern.NoFill Then Fill = PaletteColor(Cell.CellStyle.FillForegroundColor)
            Using Back As New SolidBrush(Fill)
                G.FillRectangle(Back, Bounds)
            End Using
            If Sheet.DisplayGridlines Then G.DrawRectangle(Grid, Bounds)
            If Cell Is Nothing Then Return
            Dim Shows As New Range(Sheet, Row, Column, Row, Column)
            Dim Format As New StringFormat With {.LineAlignment = StringAlignment.Center, .FormatFlags = StringFormatFlags.NoWrap}
            If TypeOf Shows.Value Is Double Then Format.Alignment = StringAlignment.Far
            G.DrawString(Shows.Text, Font, Brushes.Black, Rectangle.Inflate(Bounds, -2, 0), Format)
        End Sub

        Private Function TabBounds(ByVal G As Graphics) As Dictionary(Of Integer, Rectangle)
            Dim Result As New Dictionary(Of Integer, Rectangle)
            Dim X As Integer = HeaderWidth
            For I As Integer = 0 To Book.Sheets.Count - 1
                Dim W As Integer = CInt(G.MeasureString(Book.Sheets(I).Name, Font).Width) + 16
                Result(I) = New Rectangle(X, Height - TabHeight, W, TabHeight - 1)
                X += W
            Next
            Return Result
        End Function

        '---- What a person does ----

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            If Book Is Nothing OrElse e.Button <> MouseButtons.Left Then Return
            EndEdit(True)
            Using G As Graphics = CreateGraphics()
                For Each Tab As KeyValuePair(Of Integer, Rectangle) In TabBounds(G)
                    If Tab.Value.Contains(e.Location) Then
                        ActiveTabIndex = Tab.Key
                        Return
                    End If
                Next
            End Using
            Dim RowEdges As List(Of Integer) = Nothing, ColumnEdges As List(Of Integer) = Nothing
            Dim Rows As List(Of Integer) = Shown(True, RowEdges)
            Dim Columns As List(Of Integer) = Shown(False, ColumnEdges)
            Dim R As Integer = RowEdges.FindLastIndex(Function(Y) Y <= e.Y)
            Dim C As Integer = ColumnEdges.FindLastIndex(Function(X) X <= e.X)
            If R < 0 OrElse C < 0 Then Return
            Dim Clicked As New Range(Sheet, Rows(R), Columns(C), Rows(R), Columns(C))
            If (ModifierKeys And Keys.Control) = Keys.Control Then
                ' Ctrl-click adds an area to the selection.
                Sheet.Selection.Add(Clicked.Areas(0))
                Sheet.ActiveRow = Rows(R)
                Sheet.ActiveColumn = Columns(C)
                Book.OnSelectionChanged()
            Else
                Clicked.Select()
            End If
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If Book Is Nothing Then Return
            TopRow = Math.Min(Math.Max(TopRow - 3 * Math.Sign(e.Delta), 0), Worksheet.MaxRow)
            Invalidate()
        End Sub

        Protected Overrides Function IsInputKey(ByVal KeyData As Keys) As Boolean
            Select Case KeyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Enter
                    Return True
            End Select
            Return MyBase.IsInputKey(KeyData)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If Book Is Nothing OrElse e.Handled Then Return
            Dim DR As Integer = 0, DC As Integer = 0
            Select Case e.KeyCode
                Case Keys.Up : DR = -1
                Case Keys.Down, Keys.Enter : DR = 1
                Case Keys.Left : DC = -1
                Case Keys.Right : DC = 1
                Case Keys.PageUp : DR = -20
                Case Keys.PageDown : DR = 20
                Case Keys.F2 : BeginEdit(Nothing)
                Case Else : Return
            End Select
            Dim R As Integer = Math.Min(Math.Max(Sheet.ActiveRow + DR, 0), Worksheet.MaxRow)
            Dim C As Integer = Math.Min(Math.Max(Sheet.ActiveColumn + DC, 0), Worksheet.MaxColumn)
            If DR <> 0 OrElse DC <> 0 Then
                Dim Target As New Range(Sheet, R, C, R, C)
                Target.Select()
            End If
            e.Handled = True
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If Book IsNot Nothing AndAlso Not e.Handled AndAlso Not Char.IsControl(e.KeyChar) Then
                BeginEdit(e.KeyChar.ToString())
                e.Handled = True
            End If
        End Sub

        ''' <summary>Shows the edit box over the active cell; a protected sheet refuses.</summary>
        Private Sub BeginEdit(ByVal Typed As String)
            If Sheet.Sheet.Protect Then
                Book.OnEditRefused()
                Return
            End If
            Dim Bounds As Rectangle = CellBounds(Sheet.ActiveRow, Sheet.ActiveColumn)
            If Bounds.IsEmpty Then Return
            Editor.Bounds = New Rectangle(Bounds.X, Bounds.Y, Math.Max(Bounds.Width, 120), Bounds.Height)
            Editor.Text = If(Typed, ActiveCell.Formula)
            Editor.Visible = True
            Editor.Focus()
            Editor.SelectionStart = Editor.Text.Length
        End Sub

        Private Sub EndEdit(ByVal Commit As Boolean)
            If Not Editor.Visible Then Return
            Editor.Visible = False
            If Commit Then
                Try
                    ActiveCell.Formula = Editor.Text
                Catch Ex As InvalidOperationException
                End Try
            End If
            Focus()
            Invalidate()
        End Sub

        Private Sub Editor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.Enter
                    EndEdit(True)
                    OnKeyDown(New KeyEventArgs(Keys.Down))
                    e.SuppressKeyPress = True
                Case Keys.Escape
                    EndEdit(False)
                    e.SuppressKeyPress = True
            End Select
        End Sub
    End Class

End Namespace
