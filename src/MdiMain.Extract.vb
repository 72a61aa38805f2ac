' Runs the commands that work on the source-file grid's selected row and its "FilePos"
' position-mapping text, and the extraction that copies mapped cells from each source workbook
' into the target workbook. Positions travel in StruBkPos values whose W, R and C are one-based
' sheet, row and column, so each SpreadsheetGear access subtracts 1 from them. Every read or write
' through a workbook view sits between GetLock and ReleaseLock. ExecDoExtract walks the grid rows
' and calls ExecDoExtractSub1 once per source file, passing the next target row and a running row
' count ByRef so that each file writes below the one before.
Option Strict Off
Option Explicit On

Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms
Imports System.IO

Partial Public Class MdiMain
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Clears the title cell in row 1 of the target's active column, unless MnuToolTitlePosNone is
	''' checked, then asks p0BkPosRemoveValue to drop the entry for that target position from the
	''' selected row's FilePos.
	''' </summary>
	Public Sub ExecDeletePos()
		
		Dim Lc, Lr As Integer
		Dim S As StruBkPos
		Dim TgtPos, LastPos As String
		Dim DrSrcFile As DataRow
		
		TgtPos = ""
		LastPos = ""
		DrSrcFile = Nothing
		p0BkPosInit(S)
		'转到目标工作簿
		FrmBkTgt.Focus()
		FrmBkTgt.BkMain.ActiveTabIndex = 0
		'本函数操作的行
		Lc = FrmSrcFile.GrdSrcFile.SelectedRows.Count
		If Lc <= 0 Then
			Call p0VBBeep()
			Exit Sub
		End If
		Lr = FrmSrcFile.GrdSrcFile.SelectedRows(0).Index
		DrSrcFile = Me.DvSrcFile(Lr).Row
		
		'删除目标工作簿中的数据
		S.W = 1
		S.R = 1
		With FrmBkTgt.BkMain
			.GetLock()
			' ActiveCell.Column is zero-based and S.C is one-based, so column C (index 2) gives
			' S.C = 3, and the cell written is (0, 2).
			S.C = .ActiveCell.Column + 1
			If MnuToolTitlePosNone.Checked = False Then
				.ActiveWorkbook.Worksheets(S.W - 1).Cells(S.R - 1, S.C - 1).Formula = ""
			End If
			.ReleaseLock()
		End With
		' Appending "" turns a DBNull FilePos into an empty string, so the removal always receives
		' a string.
		TgtPos = DrSrcFile.Item("FilePos") & ""
		LastPos = TgtPos
		Call p0BkPosRemoveValue(TgtPos, S)
		DrSrcFile.Item("FilePos") = IIf(TgtPos = "", System.DBNull.Value, TgtPos)
		' An unchanged string means nothing matched the target column, so the method beeps and
		' returns without refreshing the grid, although the title cell is already cleared by this
		' point.
		If LastPos = TgtPos Then
			Call p0VBBeep()
			Exit Sub
		End If
		
		FrmSrcFile.GrdSrcFile.Refresh()
		Call ShowStatus()
		
	End Sub
	
	''' <summary>
	''' Finds which source cell feeds the target cell in row 2 of the active column, then flashes
	''' both cells through ExecViewPosSub.
	''' </summary>
	Public Sub ExecViewPos()
		
		Dim Lc, Lr As Integer
		Dim S, T As StruBkPos
		Dim SrcPos As String
		Dim DrSrcFile As DataRow
		
		SrcPos = ""
		DrSrcFile = Nothing
		
		p0BkPosInit(T)
		p0BkPosInit(S)
		'转到目标工作簿
		FrmBkTgt.Focus()
		FrmBkTgt.BkMain.ActiveTabIndex = 0
		'本函数操作的行
		Lc = FrmSrcFile.GrdSrcFile.SelectedRows.Count
		If Lc <= 0 Then
			Call p0VBBeep()
			Exit Sub
		End If
		Lr = FrmSrcFile.GrdSrcFile.SelectedRows(0).Index
		DrSrcFile = Me.DvSrcFile(Lr).Row
		
		'定位源工作簿的位置
		SrcPos = DrSrcFile.Item("FilePos") & ""
		If SrcPos = "" Then
			Call p0VBBeep()
			Exit Sub
		End If
		T.W = 1
		T.R = 2
		With FrmBkTgt.BkMain
			.GetLock()
			T.C = .ActiveCell.Column + 1
			.ReleaseLock()
		End With
		' p0BkPosGetSrc looks up the source position for target position T inside the selected
		' row's mapping text.
		S = p0BkPosGetSrc(SrcPos, T)
		FrmBkSrc.BkMain.GetLock()
		If p0BkPosIsValid(S, FrmBkSrc.BkMain.ActiveWorkbook) = False Then
			Call p0VBBeep()
			FrmBkSrc.BkMain.ReleaseLock()
			Exit Sub
		End If
		
		Call ExecViewPosSub(S, T)
		FrmBkSrc.BkMain.ReleaseLock()
	End Sub
	
	''' <summary>
	''' Paints both cells with ColorIndex 3, repaints both views, blocks the UI thread for
	''' SleepSeconds, then puts back the colour indexes saved beforehand. With the default 1 the
	''' sleep is 1000 ms, and 0.5 gives 500 ms.
	''' </summary>
	Public Sub ExecViewPosSub(ByVal S As StruBkPos, ByVal T As StruBkPos, Optional ByVal SleepSeconds As Double = 1)
		
		Dim SrcColorIndex, TgtColorIndex As Integer
		
		ProgRnChgIf = True
		
		FrmBkSrc.BkMain.GetLock()
		FrmBkTgt.BkMain.GetLock()
		
		' Because And does not short-circuit, both positions are validated. If either is invalid,
		' nothing is highlighted, but both locks are still released below.
		If p0BkPosIsValid(S, FrmBkSrc.BkMain.ActiveWorkbook) And p0BkPosIsValid(T, FrmBkTgt.BkMain.ActiveWorkbook) Then
			
			With FrmBkSrc.BkMain.ActiveWorkbook
				.Worksheets(S.W - 1).WindowInfo.FreezePanes = False
				CType(.Worksheets(S.W - 1), SpreadsheetGear.ISheet).Select()
				With .Worksheets(S.W - 1).Cells(S.R - 1, S.C - 1)
					.Activate()
					' The original colour index is kept so that the restore step further down can
					' put it back.
					SrcColorIndex = .Interior.ColorIndex
					.Interior.ColorIndex = 3
				End With
			End With
			With FrmBkTgt.BkMain.ActiveWorkbook.Worksheets(T.W - 1)
				With .Cells(T.R - 1, T.C - 1)
					.Activate()
					TgtColorIndex = .Interior.ColorIndex
					.Interior.ColorIndex = 3
				End With
			End With
			
			' The refresh comes before the sleep, because the blocked thread cannot paint the
			' highlight while it waits.
			FrmBkSrc.BkMain.Refresh()
			FrmBkTgt.BkMain.Refresh()
			Threading.Thread.Sleep(SleepSeconds * 1000)
			
			With FrmBkSrc.BkMain.ActiveWorkbook
				.Worksheets(S.W - 1).WindowInfo.FreezePanes = False
				
				With .Worksheets(S.W - 1).Cells(S.R - 1, S.C - 1)
					.Interior.ColorIndex = SrcColorIndex
				End With
				
			End With
			With FrmBkTgt.BkMain.ActiveWorkbook.Worksheets(T.W - 1)
				With .Cells(T.R - 1, T.C - 1)
					.Interior.ColorIndex = TgtColorIndex
				End With
			End With
			
		End If
		
		FrmBkSrc.BkMain.ReleaseLock()
		FrmBkTgt.BkMain.ReleaseLock()
		
		ProgRnChgIf = False
		
	End Sub
	
	''' <summary>
	''' Saves the selected row's FilePos text, trimmed, as the whole content of a .pos file the user
	''' picks. Cancelling the dialog writes nothing.
	''' </summary>
	Public Sub ExecBackupPos()
		
		Dim Lc, Lr As Integer
		' Static counter that increases on every call, even a cancelled one, so default names run
		' AlraTixPos1.pos, AlraTixPos2.pos and so on.
		Static SaveFileNameNo As Integer = 0
		Dim DrSrcFile As DataRow
		Dim SrcPos As String
		Dim FileDlg As SaveFileDialog
		Dim FileDlgFilter As String
		
		SrcPos = ""
		DrSrcFile = Nothing
		FileDlgFilter = ""
		
		SaveFileNameNo = SaveFileNameNo + 1
		'转到源文件表单
		FrmSrcFile.Focus()
		'本函数操作的行
		Lc = FrmSrcFile.GrdSrcFile.SelectedRows.Count
		If Lc <= 0 Then
			Call p0VBBeep()
			Exit Sub
		End If
		Lr = FrmSrcFile.GrdSrcFile.SelectedRows(0).Index
		DrSrcFile = Me.DvSrcFile(Lr).Row
		' Trim makes a FilePos that holds only whitespace count as empty, so that row beeps
		' instead of being saved.
		SrcPos = Trim(DrSrcFile.Item("FilePos") & "")
		If SrcPos = "" Then
			Call p0VBBeep()
			Exit Sub
		End If
		
		FileDlgFilter = "位置关系文件(*.pos)|*.pos|所有文件(*.*)|*.*"
		FileDlg = New System.Windows.Forms.SaveFileDialog
		With FileDlg
			.Filter = FileDlgFilter
			.Title = "当前文件位置关系定义保存到哪个文件"
			.ShowHelp = False
			.OverwritePrompt = True
			.AddExtension = True
			.FileName = "AlraTixPos{FileNameNo}.pos" _
							.Replace("{FileNameNo}", CStr(SaveFileNameNo))
			.RestoreDirectory = True
			If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
				System.IO.File.WriteAllText(.FileName, SrcPos)
			End If
		End With
		
	End Sub
	
	''' <summary>
	''' Loads mapping text from a .pos file and stores it, as the user chooses, in every source row
	''' or only in the selected one.
	''' </summary>
	Public Sub ExecRestorePos()
		
		Dim FileDlg As OpenFileDialog
		Dim FileDlgFilter As String
		Dim Lc, Lr, Lw, AnswerNo As Integer
		Dim MsgStr, SaveStr, PosStr As String
		Dim DrSrcFile As DataRow
		
		FileDlgFilter = ""
		SaveStr = ""
		DrSrcFile = Nothing
		MsgStr = ""
		AnswerNo = 0
		PosStr = ""
		'转到源文件表单
		FrmSrcFile.Focus()
		'读出位置关系文件
		FileDlgFilter = "位置关系文件(*.pos)|*.pos|所有文件(*.*)|*.*"
		FileDlg = New System.Windows.Forms.OpenFileDialog
		With FileDlg
			.Filter = FileDlgFilter
			.Title = "位置关系定义从哪个文件恢复"
			.ShowHelp = False
			.Multiselect = True
			.RestoreDirectory = True
			If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
				' When several files are selected, FileName holds the first of them, so only that
				' file is read.
				SaveStr = System.IO.File.ReadAllText(.FileName)
			End If
		End With
		' A cancelled dialog and an empty file both leave SaveStr empty and end the command
		' silently.
		If SaveStr = "" Then
			Exit Sub
		End If
		MsgStr = "    是否将读出的『位置关系定义』应用到所有源文件还是当前选中的源文件？请选择："
		MsgStr = MsgStr & "【全部】－应用到所有源文件；【当前】应用到当前选中的源文件；【取消】取消本次操作。"
		' The answer is matched as 1 for all rows and 2 for the current row. Any other value
		' cancels.
		AnswerNo = p0Alert(MsgStr, "所有(&A);当前(&U);取消(&C)", EnumMsgIcon.IconInformation, 1, "提示")
		Select Case AnswerNo
			Case 1
				' This goes over the rows of the DataTable DtSrcFile itself, not just the rows
				' visible through DvSrcFile.
				Lw = DtSrcFile.Rows.Count
				If Lw <= 0 Then
					Call p0VBBeep()
					Exit Sub
				End If
				For Lr = 0 To Lw - 1
					DtSrcFile.Rows(Lr).Item("FilePos") = IIf(SaveStr = "", System.DBNull.Value, SaveStr)
				Next 
				FrmSrcFile.GrdSrcFile.Refresh()
				
				Call ShowStatus()
				
				Exit Sub
			' Case 2 has no body, so control falls through to the single-row update after End
			' Select.
			Case 2
			Case Else
				Exit Sub
		End Select
		
		Lc = FrmSrcFile.GrdSrcFile.SelectedRows.Count
		If Lc <= 0 Then
			Call p0VBBeep()
			Exit Sub
		End If
		Lr = FrmSrcFile.GrdSrcFile.SelectedRows(0).Index
		DrSrcFile = Me.DvSrcFile(Lr).Row
		DrSrcFile.Item("FilePos") = IIf(SaveStr = "", System.DBNull.Value, SaveStr)
		
		FrmSrcFile.GrdSrcFile.Refresh()
		
		Call ShowStatus()
		
	End Sub
	
	''' <summary>
	''' Saves the target workbook as an Excel8 .xls file, and can strip a sheet from the saved copy.
	''' It then asks p0VBShellEx to open the file and shows a notice when that returns 0.
	''' </summary>
	Public Sub ExecDoExport()
		
		Static SaveFileNameNo As Integer = 0
		Dim FileDlg As SaveFileDialog
		Dim FileDlgFilter, MsgStr As String
		Dim BkOpenSav As IWorkbook = Nothing
		
		FileDlgFilter = ""
		MsgStr = ""
		SaveFileNameNo = SaveFileNameNo + 1
		
		FrmBkTgt.Focus()
		FileDlgFilter = "Excel 文件(*.xls)|*.xls|所有文件(*.*)|*.*"
		FileDlg = New System.Windows.Forms.SaveFileDialog
		With FileDlg
			.Filter = FileDlgFilter
			.Title = "目标工作簿导出到文件"
			.FileName = "TFExcelExtractorFile{FileNameNo}.xls" _
							.Replace("{FileNameNo}", CStr(SaveFileNameNo))
			.ShowHelp = False
			.OverwritePrompt = True
			.AddExtension = True
			.RestoreDirectory = True
			If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
				Exit Sub
			End If
			FrmBkTgt.BkMain.GetLock()
			' The Finally block releases the view lock even when SaveAs throws, such as for a
			' locked or read-only file.
			Try
				FrmBkTgt.BkMain.ActiveWorkbook.SaveAs(.FileName, FileFormat.Excel8)
			Finally
				FrmBkTgt.BkMain.ReleaseLock()
			End Try
			Select Case MnuToolTgtExpSheetsDataOnly.Checked
				Case True
					' The file is reopened from disk as a separate workbook, so the displayed
					' target stays as it was. Worksheets is zero-based here, so Worksheets(1) is
					' the second sheet.
					BkOpenSav = Factory.GetWorkbook(.FileName)
					BkOpenSav.Worksheets(1).Delete()
					BkOpenSav.SaveAs(.FileName, FileFormat.Excel8)
					BkOpenSav.Close()
					BkOpenSav = Nothing
			End Select
			Select Case p0VBShellEx(.FileName)
				Case 0
					MsgStr = "目标工作簿已成功导出到文件『{FileName}』，但由于没有安装相关软件，无法自动打开该文件！"
					MsgStr = MsgStr.Replace("{FileName}", .FileName)
					Call p0Alert(MsgStr, "确定(&O)", EnumMsgIcon.IconInformation, 1, System.Windows.Forms.Application.ProductName)
			End Select
		End With
	End Sub
	
	''' <summary>
	''' Asks for the first data row, clears the target sheet from that row on, and fills blank
	''' positions from the row above. It then extracts each grid file in turn, writing a per-file
	''' result into ClFileMsg, while the main form is disabled.
	''' </summary>
	Public Sub ExecDoExtract()
		
		Dim DlgExitCode As EnumDlgExitCode
		Dim CRow, MaxRows, Lr As Integer
		Dim MsgStr As String
		Dim FrmBoxCancel As FrmCancel
		Dim SrcFile As String
		Dim ValStr As String = ""
		Dim StartRow As Integer = 0
		
		MsgStr = ""
		SrcFile = ""
		MaxRows = 0
		FrmBoxCancel = Nothing
		
		CRow = 0
		Lr = 0
		
		'转到目标工作簿
		FrmBkTgt.Focus()
		FrmBkTgt.BkMain.ActiveTabIndex = 0
		
		If DtSrcFile.Rows.Count <= 0 Then
			Call p0VBBeep()
			Exit Sub
		End If
		
		MsgStr = "    将『源』工作簿的数据提取到『目标』工作簿。"
		MsgStr = MsgStr & "提取的数据，放在第几行以后？注：通常第1行为栏目标题，建议放在第2行以后，有效输入为『1～10』。"
		ValStr = "2"
		DlgExitCode = p0InputBox(ValStr, "执行数据提取", MsgStr, EnumMsgIcon.IconInformation)
		Select Case DlgExitCode
			Case EnumDlgExitCode.ExitByCancel
				Call p0VBBeep()
				Exit Sub
			Case EnumDlgExitCode.ExitByOk
			Case Else
				Exit Sub
		End Select
		Me.Enabled = False
		
		'清空目标工作簿（除标题外）
		StartRow = Val(ValStr)
		' Val returns 0 for non-numeric text, so the value is clamped to 1..10. For example, "abc"
		' or "0" becomes 1, "15" becomes 10, and "2" stays 2.
		StartRow = IIf(StartRow <= 1, 1, StartRow)
		StartRow = IIf(StartRow >= 10, 10, StartRow)
		With FrmBkTgt.BkMain
			.GetLock()
			With FrmBkTgt.BkMain.ActiveWorkbook.ActiveWorksheet
				' Clears from zero-based row StartRow-1 down to one past the last used row. With
				' StartRow 2 this is sheet rows 2 and on, so the title row stays. With StartRow 1
				' the title row is cleared too.
				.Cells(StartRow - 1, 0, _
				   CInt(IIf(.UsedRange.Row + .UsedRange.Rows.Count >= StartRow - 1, .UsedRange.Row + .UsedRange.Rows.Count, StartRow - 1)), _
				   CInt(IIf(.UsedRange.Columns.Count >= 0, .UsedRange.Column + .UsedRange.Columns.Count, 0))) _
				 .ClearContents()
			End With
			.ReleaseLock()
		End With
		
		' The loops go by the grid's rows, not by DtSrcFile, so the files are processed in the
		' grid's current order.
		Lr = FrmSrcFile.GrdSrcFile.Rows.Count
		For CRow = 0 To Lr - 1
			FrmSrcFile.GrdSrcFile.Rows(CRow).Cells("ClFileMsg").Value = System.DBNull.Value
			' Rows are filled top down, so a run of blank rows all inherit the last non-blank
			' position above them. A blank first row stays blank and later reports that no mapping
			' is defined.
			If FrmSrcFile.GrdSrcFile.Rows(CRow).Cells("ClFilePos").Value & "" = "" Then
				If CRow > 0 Then
					FrmSrcFile.GrdSrcFile.Rows(CRow).Cells("ClFilePos").Value = _
						FrmSrcFile.GrdSrcFile.Rows(CRow - 1).Cells("ClFilePos").Value
				End If
			End If
		Next 
		
		FrmBoxCancel = New FrmCancel
		FrmBoxCancel.Text = "正在提取"
		MaxRows = 0
		For CRow = 0 To Lr - 1
			
			SrcFile = FrmSrcFile.GrdSrcFile.Rows(CRow).Cells("ClFileName").Value & ""
			
			MsgStr = "正在提取『{FileName}』的数据，请按下『Esc』键或点击中断按钮中断，请稍候..."
			MsgStr = MsgStr.Replace("{FileName}", SrcFile)
			
			' DoEvents lets a click on the cancel form be processed. CancelClicked is read only
			' between files, so a file already under way always finishes.
			System.Windows.Forms.Application.DoEvents()
			With FrmBoxCancel
				.LblCancelMsg.Text = MsgStr
				If CRow = 0 Then
					FrmBoxCancel.FitToDisplay()
				End If
				.Show()
				.LblCancelMsg.Refresh()
				If .CancelClicked Then
					Exit For
				End If
			End With
			' For an unregistered copy, MaxRows caps the rows written across all files at 10. Once
			' the cap is reached, each remaining file gets this message instead of being read.
			If AppRegistIf = False And MaxRows >= 10 Then
				ValStr = "软件未注册，数据提取行数不能超过10行。"
			Else
				' StartRow and MaxRows are ByRef and advanced by ExecDoExtractSub1, so each file
				' writes to the rows after the previous file.
				ValStr = ExecDoExtractSub1(SrcFile, FrmSrcFile.GrdSrcFile.Rows(CRow).Cells("ClFilePos").Value & "", StartRow, MaxRows)
			End If
			' An empty return from ExecDoExtractSub1 means success. Any other text is shown as the
			' failure reason.
			FrmSrcFile.GrdSrcFile.Rows(CRow).Cells("ClFileMsg").Value = _
				IIf(ValStr = "", "提取成功", "提取失败，原因：" & ValStr)
		Next 
		FrmBoxCancel.Dispose()
		FrmBoxCancel = Nothing
		
		StbMdbInfo.Text = "就绪"
		FrmSrcFile.GrdSrcFile.Refresh()
		Me.Enabled = True
		Me.Focus()
		
		MsgStr = "『数据提取』执行完毕，可放大『源文件』窗口，查看每个『源文件』的数据提取状况，也可放大『目标工作簿』窗口查看提取出来的具体数据！"
		Call p0Alert(MsgStr, "确定(&O)", EnumMsgIcon.IconInformation, 1, "数据提取")
		
	End Sub
	
	''' <summary>
	''' Opens one source workbook, parses its mapping with p0BkPosStrToDt into rows of TC, SW, SR
	''' and SC, and writes mapped values into sheet 1 of the target. It returns "" on success or a
	''' message.
	''' </summary>
	Public Function ExecDoExtractSub1(ByVal FileName As String, ByVal FilePos As String, ByRef DatStartRow As Integer, ByRef MaxCount As Integer) As String
		
		Dim WbSrc As IWorkbook
		Dim TempDt As DataTable = Nothing
		Dim MsgStr As String = ""
		Dim LrDt As Integer = 0
		Dim Lc As Integer = 0
		Dim IsExtOk As Boolean
		Dim Lw As Integer = 0
		Dim SrcPos, TgtPos As StruBkPos
		Dim RSrc As IRange = Nothing
		Dim RTgt As IRange = Nothing
		WbSrc = Nothing
		SrcPos = Nothing
		TgtPos = Nothing
		
		IsExtOk = False
		
		' Each stage runs only while MsgStr is still empty, so the first failure skips every later
		' stage, and the workbook is still closed at the end.
		If MsgStr = "" Then
			Try
				WbSrc = Factory.GetWorkbook(FileName)
			Catch ex As Exception
				MsgStr = "不是Excel文件。"
			End Try
		End If
		
		If MsgStr = "" Then
			If FilePos = "" Then
				MsgStr = "没有定义位置关系。"
			End If
		End If
		
		If MsgStr = "" Then
			FrmBkTgt.BkMain.GetLock()
			FrmBkSrc.BkMain.GetLock()
			' When MnuToolBkFormatDiff is checked, a file gives one target row and uses each
			' entry's own source sheet SW. Otherwise every worksheet in the file gives its own
			' row, and SW is ignored.
			Select Case MnuToolBkFormatDiff.Checked
				Case True
					If AppRegistIf = False And MaxCount >= 10 Then
						MsgStr = "软件未注册，数据提取行数不能超过10行。"
					Else
						TempDt = p0BkPosStrToDt(FilePos, True)
						If TempDt.Rows.Count <= 0 Then
							MsgStr = "无法识别的位置关系定义。"
						Else
							' LrDt stays fixed for the whole entry loop, so all entries of one
							' pass land in the same target row, in the columns their TC values
							' give.
							LrDt = DatStartRow
							IsExtOk = False
							For Lc = 0 To TempDt.Rows.Count - 1
								TgtPos.W = 1
								TgtPos.R = LrDt
								TgtPos.C = Val(TempDt.Rows(Lc).Item("TC") & "")
								SrcPos.W = Val(TempDt.Rows(Lc).Item("SW") & "")
								SrcPos.R = Val(TempDt.Rows(Lc).Item("SR") & "")
								SrcPos.C = Val(TempDt.Rows(Lc).Item("SC") & "")
								
								' An invalid entry records the message but does not stop the loop.
								' The other entries are still copied, and the row still counts if
								' any entry succeeded.
								If p0BkPosIsValid(SrcPos, WbSrc) = False Then
									MsgStr = "位置关系定义错误。"
								Else
									IsExtOk = True
									RSrc = WbSrc.Worksheets(SrcPos.W - 1).Cells(SrcPos.R - 1, SrcPos.C - 1)
									RTgt = FrmBkTgt.BkMain.ActiveWorkbook.Worksheets(TgtPos.W - 1).Cells(TgtPos.R - 1, TgtPos.C - 1)
									RTgt.NumberFormat = RSrc.NumberFormat
									' The source's computed Value is written, not its formula, and
									' the number format is copied on its own. A source =A1+1 that
									' shows 5 therefore writes 5.
									RTgt.Formula = RSrc.Value & ""
								End If
							Next
							If IsExtOk Then
								DatStartRow = DatStartRow + 1
								MaxCount = MaxCount + 1
							End If
						End If
						'释放资源
						TempDt.Dispose()
						TempDt = Nothing
					End If
					
				Case Else
					If AppRegistIf = False And MaxCount >= 10 Then
						MsgStr = "软件未注册，数据提取行数不能超过10行。"
					Else
						TempDt = p0BkPosStrToDt(FilePos, True)
						If TempDt.Rows.Count <= 0 Then
							MsgStr = "无法识别的位置关系定义。"
						Else
							' For example, with three sheets that each satisfy the mapping, target
							' rows DatStartRow to DatStartRow+2 are filled and MaxCount rises by
							' 3.
							For Lw = 0 To WbSrc.Worksheets.Count - 1
								' The registration cap is checked again for each sheet, so an
								' unregistered run can stop partway through a file.
								If AppRegistIf = False And MaxCount >= 10 Then
									MsgStr = "软件未注册，数据提取行数不能超过10行。"
								Else
									LrDt = DatStartRow
									IsExtOk = False
									For Lc = 0 To TempDt.Rows.Count - 1
										TgtPos.W = 1
										TgtPos.R = LrDt
										TgtPos.C = Val(TempDt.Rows(Lc).Item("TC") & "")
										SrcPos.W = Lw + 1
										SrcPos.R = Val(TempDt.Rows(Lc).Item("SR") & "")
										SrcPos.C = Val(TempDt.Rows(Lc).Item("SC") & "")
										
										If p0BkPosIsValid(SrcPos, WbSrc) = False Then
											MsgStr = "位置关系定义错误。"
										Else
											IsExtOk = True
											RSrc = WbSrc.Worksheets(SrcPos.W - 1).Cells(SrcPos.R - 1, SrcPos.C - 1)
											RTgt = FrmBkTgt.BkMain.ActiveWorkbook.Worksheets(TgtPos.W - 1).Cells(TgtPos.R - 1, TgtPos.C - 1)
											RTgt.NumberFormat = RSrc.NumberFormat
											RTgt.Formula = RSrc.Value & ""
										End If
									Next
									If IsExtOk Then
										DatStartRow = DatStartRow + 1
										MaxCount = MaxCount + 1
									End If
								End If
							Next
						End If
						'释放资源
						TempDt.Dispose()
						TempDt = Nothing
					End If
					
			End Select
			FrmBkTgt.BkMain.ReleaseLock()
			FrmBkSrc.BkMain.ReleaseLock()
			
		End If
		
		' The source workbook is opened only for this call and is closed whenever it was opened,
		' including on failure paths.
		If WbSrc IsNot Nothing Then WbSrc.Close()
		Return MsgStr
		
	End Function
	
	''' <summary>
	''' Like ToolBkSrcDeleteRow and ToolBkSrcInsertCol below, this acts on the source view's active
	''' cell only when a grid row is selected, and it sets ProgRnChgIf while BkInsertRow runs.
	''' </summary>
	Public Sub ToolBkSrcInsertRow()
		
		Dim Lc As Integer = 0
		
		ProgRnChgIf = True
		
		FrmBkSrc.Focus()
		
		Lc = FrmSrcFile.GrdSrcFile.SelectedRows.Count
		Select Case Lc <= 0
			Case True
				Call p0VBBeep()
			Case Else
				With FrmBkSrc.BkMain
					.GetLock()
					BkInsertRow(.ActiveWorkbook.ActiveWorksheet, .ActiveCell)
					.ReleaseLock()
				End With
		End Select
		
		ProgRnChgIf = False
		
	End Sub
	
	''' <summary>
	''' Passes the active sheet and active cell of the source workbook to BkDeleteRow. With no grid
	''' row selected it only beeps.
	''' </summary>
	Public Sub ToolBkSrcDeleteRow()
		
		Dim Lc As Integer = 0
		
		ProgRnChgIf = True
		
		FrmBkSrc.Focus()
		
		Lc = FrmSrcFile.GrdSrcFile.SelectedRows.Count
		Select Case Lc <= 0
			Case True
				Call p0VBBeep()
			Case Else
				With FrmBkSrc.BkMain
					.GetLock()
					BkDeleteRow(.ActiveWorkbook.ActiveWorksheet, .ActiveCell)
					.ReleaseLock()
				End With
		End Select
		
		ProgRnChgIf = False
		
	End Sub
	
	''' <summary>
	''' Passes the active sheet and active cell to BkInsertCol, under the same selected-row check
	''' and ProgRnChgIf setting as the two methods above.
	''' </summary>
	Public Sub ToolBkSrcInsertCol()
		
		Dim Lc As Integer = 0
		
		ProgRnChgIf = True
		
		FrmBkSrc.Focus()
		
		Lc = FrmSrcFile.GrdSrcFile.SelectedRows.Count
		Select Case Lc <= 0
			Case True
				Call p0VBBeep()
			Case Else
				With FrmBkSrc.BkMain
					.GetLock()
					BkInsertCol(.ActiveWorkbook.ActiveWorksheet, .ActiveCell)
					.ReleaseLock()
				End With
		End Select
		
		ProgRnChgIf = False
		
	End Sub
	
End Class
