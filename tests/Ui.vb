Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports SpreadsheetGear


''' <summary>
''' Runs each test's WinForms work on one UI thread with a message loop, starts the program's main
''' form as the program does, and answers the modal dialogs a job opens as a person would.
''' </summary>
Friend Module Ui
    Private Invoker As Control
    Private ReadOnly Answers As New List(Of Func(Of Form, Boolean))
    ' What a window's handler threw while the message loop ran it (WinForms would end the program).
    Private LoopFailure As Exception
    Private ModalSince As Date = Date.MaxValue

    ''' <summary>
    ''' Does nothing: run as the test domain's entry assembly, it makes this folder, where the
    ''' build copies the program's data files, the program's folder.
    ''' </summary>
    Sub Main()
    End Sub

    ''' <summary>Runs Work on the UI thread, then closes the main window if Work started it; what it throws is thrown here.</summary>
    Sub Run(ByVal Work As Action)
        If Invoker Is Nothing Then
            If Reflection.Assembly.GetEntryAssembly() Is Nothing Then AppDomain.CurrentDomain.ExecuteAssembly(GetType(Ui).Assembly.Location)
            Dim Ready As New ManualResetEvent(False)
            Dim UiThread As New Thread(Sub()
                                       AddHandler Application.ThreadException, Sub(S, E) LoopFailure = If(LoopFailure, E.Exception)
                                       Invoker = New Control()
                                       Dim Handle As IntPtr = Invoker.Handle
                                       Dim Answerer As New System.Windows.Forms.Timer With {.Interval = 200}
                                       AddHandler Answerer.Tick, AddressOf AnswerDialogs
                                       Answerer.Start()
                                       Ready.Set()
                                       Application.Run()
                                   End Sub)
            UiThread.IsBackground = True
            UiThread.SetApartmentState(ApartmentState.STA)
            UiThread.Start()
            Ready.WaitOne()
        End If
        Dim Failure As Exception = Nothing
        Invoker.Invoke(Sub()
                           Try
                               Work()
                           Catch Ex As Exception
                               Failure = Ex
                           Finally
                               Answers.Clear()
                               CloseMain()
                           End Try
                       End Sub)
        If Failure Is Nothing Then Failure = LoopFailure
        LoopFailure = Nothing
        If Failure IsNot Nothing Then ExceptionDispatchInfo.Capture(Failure).Throw()
    End Sub

    ''' <summary>Queues an answer: the next open modal form it accepts (returns True for) is answered.</summary>
    Sub Answer(ByVal Reply As Func(Of Form, Boolean))
        Answers.Add(Reply)
    End Sub

    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        Dim Open As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(F) F.Modal AndAlso F.Visible)
        If Open Is Nothing Then
            ModalSince = Date.MaxValue
            Return
        End If
        If Answers.Count > 0 AndAlso Answers(0)(Open) Then
            Answers.RemoveAt(0)
            ModalSince = Date.MaxValue
        ElseIf ModalSince = Date.MaxValue Then
            ModalSince = Date.Now
        ElseIf (Date.Now - ModalSince).TotalSeconds > 20 Then
            ' A dialog nobody answers would hang the run: it fails the test instead.
            LoopFailure = If(LoopFailure, New TimeoutException("Unanswered dialog: " & Open.Text))
            Open.Close()
        End If
    End Sub

    ''' <summary>Answers the next TFATDlgInput: types Text and presses 确定 (or 取消); Seen gets the text it offered.</summary>
    Sub AnswerInput(ByVal Text As String, Optional ByVal Ok As Boolean = True, Optional ByVal Seen As List(Of String) = Nothing)
        Answer(Function(F)
                   Dim Dlg As TFATDlgInput = TryCast(F, TFATDlgInput)
                   If Dlg Is Nothing Then Return False
                   If Seen IsNot Nothing Then Seen.Add(Dlg.TxtInputStr.Text)
                   Dlg.TxtInputStr.Text = Text
                   ButtonOf(Dlg, If(Ok, 1, 2)).PerformClick()
                   Return True
               End Function)
    End Sub

    ''' <summary>Answers the next TFATDlgAlert by clicking its button number Index (1-based); Seen gets its text.</summary>
    Sub AnswerAlert(Optional ByVal Index As Integer = 1, Optional ByVal Seen As List(Of String) = Nothing)
        Answer(Function(F)
                   Dim Dlg As TFATDlgAlert = TryCast(F, TFATDlgAlert)
                   If Dlg Is Nothing Then Return False
                   If Seen IsNot Nothing Then Seen.Add(Dlg.LblMsgPrompt.Text)
                   ButtonOf(Dlg, Index).PerformClick()
                   Return True
               End Function)
    End Sub

    Private Function ButtonOf(ByVal Dlg As Form, ByVal Tag As Integer) As Button
        Return AllControls(Dlg).OfType(Of Button)().First(Function(B) B.Tag IsNot Nothing AndAlso CInt(B.Tag) = Tag)
    End Function

    ''' <summary>Answers the next file dialog (Mono's is a managed form): types the names and presses Open/Save.</summary>
    Sub AnswerFileDialog(ByVal ParamArray Names As String())
        AnswerFileDialog(Nothing, Names)
    End Sub

    ''' <summary>The same; Seen gets the name the dialog offered.</summary>
    Sub AnswerFileDialog(ByVal Seen As List(Of String), ByVal ParamArray Names As String())
        Answer(Function(F)
                   If Not F.GetType().FullName.Contains("DialogForm") Then Return False
                   Dim NameBox As ComboBox = AllControls(F).OfType(Of ComboBox)().First(Function(C) C.DropDownStyle = ComboBoxStyle.DropDown AndAlso C.GetType() Is GetType(ComboBox))
                   If Seen IsNot Nothing Then Seen.Add(NameBox.Text)
                   NameBox.Text = If(Names.Length = 1, Names(0), String.Join(" ", Names.Select(Function(N) """" & N & """")))
                   AllControls(F).OfType(Of Button)().First(Function(B) B.Text = "Open" OrElse B.Text = "Save").PerformClick()
                   Return True
               End Function)
    End Sub

    Function AllControls(ByVal Parent As Control) As IEnumerable(Of Control)
        Dim Found As New List(Of Control)
        For Each Child As Control In Parent.Controls
            Found.Add(Child)
            Found.AddRange(AllControls(Child))
        Next
        Return Found
    End Function

    ''' <summary>Clicks a menu item or toolbar button as a person does; it must be enabled.</summary>
    Sub Click(ByVal Item As ToolStripItem)
        Assert.True(Item.Enabled, Item.Name & " is disabled")
        Item.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Starts the main window as the program does, through its default instance.</summary>
    Function StartMain() As MdiMain
        MyProject.Forms.MdiMain.Show()
        Application.DoEvents()
        Return MyProject.Forms.MdiMain
    End Function

    ''' <summary>Closes the main window (and with it the child windows), as a person does.</summary>
    Sub CloseMain()
        If MyProject.Forms.m_MdiMain IsNot Nothing AndAlso Not MyProject.Forms.m_MdiMain.IsDisposed Then MyProject.Forms.m_MdiMain.Close()
        Application.DoEvents()
    End Sub

    ''' <summary>A new temp folder for a test's files.</summary>
    Function NewFolder() As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "alratix-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Return Folder
    End Function

    ''' <summary>
    ''' A copy of xlwt-book.xls, written by python3-xlwt (no COUNTRY record, no sheet SELECTION
    ''' record): A2:A3 merged, A2=姓名, B1=成绩, B2=90, B3=张三.
    ''' </summary>
    Function XlwtBook() As String
        Dim Copy As String = Path.Combine(NewFolder(), "xlwt.xls")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "xlwt-book.xls"), Copy)
        Return Copy
    End Function

    ''' <summary>Writes an .xls, one array of "B3=value" entries per sheet; numeric text is stored as a number, "'85" as text.</summary>
    Function MakeBook(ByVal FileName As String, ByVal ParamArray Sheets As String()()) As String
        Dim Book As New NPOI.HSSF.UserModel.HSSFWorkbook()
        For I As Integer = 0 To Sheets.Length - 1
            Dim Sheet As NPOI.SS.UserModel.ISheet = Book.CreateSheet("Sheet" & (I + 1))
            For Each Entry As String In Sheets(I)
                Dim At As Integer = Entry.IndexOf("="c)
                Dim Ref As New NPOI.SS.Util.CellReference(Entry.Substring(0, At))
                Dim Row As NPOI.SS.UserModel.IRow = If(Sheet.GetRow(Ref.Row), Sheet.CreateRow(Ref.Row))
                Dim Number As Double
                If Double.TryParse(Entry.Substring(At + 1), Number) Then
                    Row.CreateCell(Ref.Col).SetCellValue(Number)
                ElseIf Entry.Substring(At + 1).StartsWith("'") Then
                    Row.CreateCell(Ref.Col).SetCellValue(Entry.Substring(At + 2))
                Else
                    Row.CreateCell(Ref.Col).SetCellValue(Entry.Substring(At + 1))
                End If
            Next
        Next
        Using Out As FileStream = File.Create(FileName)
            Book.Write(Out)
        End Using
        Return FileName
    End Function
End Module
