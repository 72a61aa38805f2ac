' Shared helper routines for path and file handling, launching files through their registry
' association, splitting delimited and key=value strings, and keeping a worksheet position map.
' The position map lives in a string of entries such as "5=1,10,3;7=2,4,1". Each map operation
' parses that string into a sorted DataTable through p0BkPosStrToDt, reads or edits rows, and, for
' edits, writes the string back with p0BkPosStrFromDt. A digit code is derived from the processor
' ID by reseeding the VB random generator, which also changes the sequence later p0VBRnd calls
' see. Dialog wrappers hand their arguments to TFATDlgInput or TFATDlgAlert and return the
' dialog's exit code.
Imports System.IO
Imports System.Reflection
Imports System.Media
Imports Microsoft.VisualBasic.FileIO
Imports System.Security.Cryptography
Imports System.Management
Imports SpreadsheetGear


Public Class ClsMain
	'====【main procedure】====
	'------模块常量
	Public Enum EnumMsgIcon
		''' <summary>
		''' Icon choice handed to the alert and input dialogs.
		''' </summary>
		IconNone = -1
		IconQuestion = 0
		IconInformation = 1
		IconCritical = 2
		IcoExclamation = 3
	End Enum
	''' <summary>
	''' Result of p0InputBox, copied from the dialog's ExitCode.
	''' </summary>
	Public Enum EnumDlgExitCode
		ExitByOk = 1
		ExitByCancel = 2
	End Enum

	'------模块数据类型
	Public Structure StruBkPos
		Dim W As Integer
		Dim R As Integer
		Dim C As Integer
	End Structure

	'------File---Path
	Public Shared Function p0GetAppPath() As String
		Dim sPath As String = ""

		' The entry assembly's CodeBase is its location as a URI.
		sPath = Assembly.GetEntryAssembly.GetName.CodeBase
		' CodeBase is a file URI; its local path is taken before the folder is, and the folder ends
		' with the platform's separator.
		sPath = New Uri(sPath).LocalPath
		sPath = p0DashPath(p0GetPathInfo(sPath, "PathName"), Path.DirectorySeparatorChar)

		Return sPath
	End Function
	''' <summary>
	''' Adds one separator only when the text does not already end with it, so "C:\a" and "C:\a\"
	''' both give "C:\a\".
	''' </summary>
	Public Shared Function p0DashPath(ByVal PathStr As String, Optional ByVal Dash As String = "\")
		Dim sPath As String
		sPath = PathStr
		If Right(sPath, 1) <> Dash Then sPath = sPath & Dash
		Return sPath
	End Function
	''' <summary>
	''' Removes at most one trailing separator.
	''' </summary>
	Public Shared Function p0NoDashPath(ByVal PathStr As String, Optional ByVal Dash As String = "\")
		Dim sPath As String
		sPath = PathStr
		If Right(sPath, 1) = Dash Then sPath = Mid(sPath, 1, Len(sPath) - Len(Dash))
		Return sPath
	End Function
	''' <summary>
	''' The item name is compared case-insensitively. An unknown item or an empty path returns "".
	''' </summary>
	Public Shared Function p0GetPathInfo(ByVal PathStr As String, ByVal PathItem As String) As String
		Dim sValue As String
		Dim sItem As String
		sValue = ""
		sItem = ""
		If PathStr = "" Then Return sValue
		sItem = UCase(PathItem)
		Select Case sItem
			Case UCase("FileName")
				sValue = Path.GetFileName(PathStr)
			Case UCase("ExtensionName")
				sValue = Path.GetExtension(PathStr)
			Case UCase("BaseName")
				sValue = Path.GetFileNameWithoutExtension(PathStr)
			Case UCase("PathName")
				sValue = Path.GetDirectoryName(PathStr)
		End Select
		Return sValue
	End Function
	''' <summary>
	''' Plays the WAV file if it exists. Otherwise, including the default empty argument, plays the
	''' system asterisk sound.
	''' </summary>
	Public Shared Sub p0VBBeep(Optional ByVal WavFile As String = "")
		If File.Exists(WavFile) = True Then
			My.Computer.Audio.Play(WavFile)
		Else
			My.Computer.Audio.PlaySystemSound(SystemSounds.Asterisk)
		End If
	End Sub

	'------Math
	Public Shared Function p0VBRnd(Optional ByVal LowerBound As Double = 0, Optional ByVal UpperBound As Double = 1,
		Optional ByVal IntIf As Boolean = True) As Double
		Dim MathValue As Double
		MathValue = 0
		' Rnd() is in [0,1), so the span is widened by 1 before Fix. For 48 and 57, the value lies
		' in [48,58) and Fix yields 48 to 57 with equal chance. With IntIf False, the result can
		' reach just under UpperBound + 1.
		MathValue = (UpperBound - LowerBound + 1) * Rnd() + LowerBound
		If IntIf = True Then MathValue = Fix(MathValue)
		Return MathValue
	End Function

	'------Process
	Public Shared Function p0VBShellEx(ByVal FileName As String) As Integer
		Dim iProcID As Integer = 0
		Dim sValue, sValue0 As String
		sValue = ""
		sValue0 = ""
		If File.Exists(FileName) = False Then
			iProcID = 0
			ClsMain.p0VBBeep()
			Return iProcID
		End If
		'--1
		sValue = FileName
		' p0GetDefRelExeName returns FileName itself when the registered command begins with "%",
		' so equality means the file is run directly.
		sValue0 = p0GetDefRelExeName(FileName)
		If sValue = sValue0 Then
			iProcID = Shell(sValue0, AppWinStyle.NormalFocus)
			Return iProcID
		End If
		'--2
		If sValue0 = "" Then
			iProcID = 0
			ClsMain.p0VBBeep()
			Return iProcID
		End If
		Try
			' The file is quoted so paths with spaces reach the associated program as one
			' argument.
			iProcID = Shell(sValue0 & " """ & sValue & """", AppWinStyle.NormalFocus)
			Return iProcID
		Catch ex As Exception
			iProcID = 0
			Exit Try
		End Try
		Return iProcID
	End Function
	''' <summary>
	''' SaveProcID is both input and output. If activating the saved process throws, the file is
	''' launched again and its new ID is stored back for the caller's next call. Returns True only
	''' when a nonzero ID is held.
	''' </summary>
	Public Shared Function p0VBActivate(ByVal FileName As String, ByRef SaveProcID As Integer) As Boolean
		Try
			AppActivate(SaveProcID)
		Catch ex As Exception
			SaveProcID = p0VBShellEx(FileName)
		End Try
		Return IIf(SaveProcID = 0, False, True)
	End Function
	''' <summary>
	''' Looks up the extension's class name in HKEY_CLASSES_ROOT, then that class's
	''' Shell\Open\Command default value. A missing key fails on the chained GetValue call and is
	''' caught, leaving "" as the result.
	''' </summary>
	Public Shared Function p0GetDefRelExeName(ByVal FileName As String)
		Dim sDefRel As String = ""
		Dim bg As Boolean = True
		Dim sExt, sClass As String
		Dim sValue As String
		sValue = ""
		sExt = ""
		sClass = ""
		sExt = p0GetPathInfo(FileName, "ExtensionName")
		Try
			sClass = My.Computer.Registry.ClassesRoot.OpenSubKey(sExt).GetValue("")
			Try
				sValue = My.Computer.Registry.ClassesRoot.OpenSubKey(sClass & "\Shell\Open\Command").GetValue("")
			Catch ex As Exception
				bg = False
			End Try
		Catch ex As Exception
			bg = False
		End Try
		sValue = Trim(sValue)
		If sValue = "" Then bg = False
		If bg = True Then
			' A command that starts with a quote, such as "app.exe" "%1", splits on quotes, so item
			' 2 is the text inside the first pair. Any other command, such as app.exe "%1", takes
			' the text before the first space.
			If InStr(sValue, """", vbBinaryCompare) = 1 Then
				sDefRel = p0GetItemStrVal(sValue, 2, """")
			Else
				sDefRel = p0GetItemStrVal(sValue, 1, " ")
			End If
			' A command whose first token is a placeholder gives no program name, so the file
			' itself is returned as the thing to run.
			If Mid(sDefRel, 1, 1) = "%" Then sDefRel = FileName
		End If
		Return sDefRel
	End Function
	Public Shared Function p0VBShellURL(ByVal ThisURL As String) As Integer
		Dim sURL As String
		Dim iProcID As Integer = 0
		sURL = ThisURL
		' Passes the URL to explorer, which opens it with the default handler. The return is
		' Shell's process ID.
		iProcID = Shell("explorer " & sURL, AppWinStyle.NormalFocus)
		Return iProcID
	End Function

	'------String-Items
	Public Shared Function p0GetItemStrCount(ByVal SrcStr As String, Optional ByVal DeliStr As String = ",") As Integer
		Dim ItemAry() As String
		Dim rst As Integer = 0
		ItemAry = Nothing
		SrcStr = Trim(SrcStr)
		DeliStr = Trim(DeliStr)
		If SrcStr = "" Then Return rst
		ItemAry = Split(SrcStr, DeliStr)
		rst = ItemAry.Length
		ItemAry = Nothing
		Return rst
	End Function
	''' <summary>
	''' Index is 1-based. "a,b,c" with Index 2 gives "b", and Index 4 gives "".
	''' </summary>
	Public Shared Function p0GetItemStrVal(ByVal SrcStr As String, Optional ByVal Index As Integer = 1,
		Optional ByVal DeliStr As String = ",") As String
		Dim ItemAry() As String
		Dim rst As String = ""
		ItemAry = Nothing
		SrcStr = Trim(SrcStr)
		' A single-space delimiter is kept, because trimming it would leave an empty delimiter.
		If DeliStr <> " " Then DeliStr = Trim(DeliStr)
		If SrcStr = "" Then Return rst
		ItemAry = Split(SrcStr, DeliStr)
		If (Index - 1) <= UBound(ItemAry) Then rst = ItemAry(Index - 1)
		ItemAry = Nothing
		Return rst
	End Function
	''' <summary>
	''' Strips one leading delimiter after trimming both arguments, so ",a,b" becomes "a,b".
	''' </summary>
	Public Shared Function p0GetItemStrNoPrefix(ByVal SrcStr As String,
		Optional ByVal DeliStr As String = ",") As String
		Dim sValue As String = ""
		SrcStr = Trim(SrcStr)
		DeliStr = Trim(DeliStr)
		sValue = SrcStr
		If Left(sValue, Len(DeliStr)) = DeliStr Then sValue = Mid(sValue, Len(DeliStr) + 1)
		Return sValue
	End Function
	''' <summary>
	''' Strips one trailing delimiter after trimming both arguments, so "a,b," becomes "a,b".
	''' </summary>
	Public Shared Function p0GetItemStrNoTail(ByVal SrcStr As String,
		Optional ByVal DeliStr As String = ",") As String
		Dim sValue As String = ""
		SrcStr = Trim(SrcStr)
		DeliStr = Trim(DeliStr)
		sValue = SrcStr
		If Right(sValue, Len(DeliStr)) = DeliStr Then sValue = Mid(sValue, 1, Len(sValue) - Len(DeliStr))
		Return sValue
	End Function

	'------String-Keys
	Public Shared Function p0GetKeyStrVal(ByVal SrcStr As String, ByVal KeyStr As String,
		Optional ByVal DeliStr As String = ";", Optional ByVal EqStr As String = "="
		) As String
		Dim KeyAry() As String
		Dim EqAry() As String
		Dim rst As String = ""
		Dim idx As Integer = 0
		KeyAry = Nothing
		EqAry = Nothing
		DeliStr = Trim(DeliStr)
		EqStr = Trim(EqStr)
		KeyAry = Split(SrcStr, DeliStr)
		For idx = 0 To KeyAry.Length - 1
			EqAry = Split(KeyAry(idx), EqStr)
			If UCase(KeyStr) = UCase(Trim(EqAry(0))) AndAlso EqAry.Length > 1 Then
				rst = Trim(EqAry(1))
				Exit For
			End If
			EqAry = Nothing
		Next
		KeyAry = Nothing
		EqAry = Nothing
		Return rst
	End Function
	''' <summary>
	''' Replaces the first entry with a matching key, writing the key in the caller's casing.
	''' Otherwise the entry is appended: "a=1" with b and 2 gives "a=1;b=2".
	''' </summary>
	Public Shared Function p0SetKeyStrVal(ByVal SrcStr As String, ByVal KeyStr As String, ByVal KeyVal As String,
		Optional ByVal DeliStr As String = ";", Optional ByVal EqStr As String = "="
		) As String
		Dim KeyAry() As String
		Dim EqAry() As String
		Dim rst As String = ""
		Dim idx As Integer = 0
		Dim bg As Boolean = False
		KeyAry = Nothing
		EqAry = Nothing
		DeliStr = Trim(DeliStr)
		EqStr = Trim(EqStr)
		KeyAry = Split(SrcStr, DeliStr)
		For idx = 0 To KeyAry.Length - 1
			EqAry = Split(KeyAry(idx), EqStr)
			' Unlike p0GetKeyStrVal, a key with no "=" still matches here and is overwritten.
			If UCase(KeyStr) = UCase(Trim(EqAry(0))) Then
				KeyAry(idx) = KeyStr & EqStr & KeyVal
				bg = True
				Exit For
			End If
			EqAry = Nothing
		Next
		If bg = False Then
			' Split of an empty source gives one empty item, which is reused so that "" becomes
			' "a=1" with no leading delimiter.
			If Trim(KeyAry(0)) = "" Then
				KeyAry(0) = KeyStr & EqStr & KeyVal
			Else
				ReDim Preserve KeyAry(UBound(KeyAry) + 1)
				KeyAry(UBound(KeyAry)) = KeyStr & EqStr & KeyVal
			End If
		End If
		rst = Join(KeyAry, DeliStr)
		KeyAry = Nothing
		EqAry = Nothing
		Return rst
	End Function

	'------BkPos
	Public Shared Sub p0BkPosInit(ByRef BkPos As StruBkPos)
		BkPos.W = 0
		BkPos.R = 0
		BkPos.C = 0
	End Sub
	Public Shared Function p0BkPosIsValid(ByVal BkPos As StruBkPos, ByVal Bk As IWorkbook) As Boolean
		Dim bg As Boolean = False
		' Row and column caps are fixed numbers, not read from the workbook. The worksheet bound
		' uses the workbook's current sheet count.
		If (BkPos.W <= Bk.Worksheets.Count And BkPos.W > 0) AndAlso (BkPos.R > 0 And BkPos.R <= 65000) AndAlso (BkPos.C > 0 And BkPos.C <= 255) Then bg = True
		Return bg
	End Function

	'------BkPos-Pos
	Public Shared Function p0BkPosGetSrc(ByVal PosStr As String, ByVal TgtBkPos As StruBkPos) As StruBkPos
		Dim DtPos As DataTable
		Dim dr() As DataRow
		Dim SrcBkPos As StruBkPos
		p0BkPosInit(SrcBkPos)
		DtPos = Nothing
		dr = Nothing
		DtPos = p0BkPosStrToDt(PosStr)
		dr = DtPos.Select("TC=" & TgtBkPos.C)
		If dr.Length > 0 Then
			SrcBkPos.W = dr(0)("SW")
			SrcBkPos.R = dr(0)("SR")
			SrcBkPos.C = dr(0)("SC")
		End If
		DtPos.Dispose()
		DtPos = Nothing
		Return SrcBkPos
	End Function
	''' <summary>
	''' Reverse lookup by full source position. Only C of the result is filled, and W and R remain 0
	''' even on a match.
	''' </summary>
	Public Shared Function p0BkPosGetTgt(ByVal PosStr As String, ByVal SrcBkPos As StruBkPos) As StruBkPos
		Dim DtPos As DataTable
		Dim dr() As DataRow
		Dim TgtBkPos As StruBkPos
		p0BkPosInit(TgtBkPos)
		DtPos = Nothing
		dr = Nothing
		DtPos = p0BkPosStrToDt(PosStr)
		dr = DtPos.Select("(SW=" & SrcBkPos.W & ") AND (SR=" & SrcBkPos.R & ") AND (SC=" & SrcBkPos.C & ")")
		If dr.Length > 0 Then TgtBkPos.C = dr(0)("TC")
		DtPos.Dispose()
		DtPos = Nothing
		Return TgtBkPos
	End Function
	''' <summary>
	''' Updates the first entry with the same TC, or adds one. From "7=2,4,1", source (1,10,3) and
	''' target column 5 give "7=2,4,1;5=1,10,3". The added row sits after the sorted rows and is
	''' only re-sorted when the string is next parsed.
	''' </summary>
	Public Shared Sub p0BkPosSetValue(ByRef PosStr As String, ByVal SrcBkPos As StruBkPos, ByVal TgtBkPos As StruBkPos)
		Dim DtPos As DataTable = Nothing
		Dim dr As DataRow = Nothing
		Dim drs() As DataRow = Nothing
		DtPos = p0BkPosStrToDt(PosStr)
		drs = DtPos.Select("TC=" & TgtBkPos.C)
		If drs.Length > 0 Then
			dr = drs(0)
		Else
			dr = DtPos.NewRow
		End If
		dr("TC") = TgtBkPos.C
		dr("SW") = SrcBkPos.W
		dr("SR") = SrcBkPos.R
		dr("SC") = SrcBkPos.C
		If drs.Length <= 0 Then DtPos.Rows.Add(dr)
		drs = Nothing
		PosStr = p0BkPosStrFromDt(DtPos)
		DtPos.Dispose()
		DtPos = Nothing
	End Sub
	''' <summary>
	''' Removes only the first entry with the target column. The string is rewritten even when
	''' nothing matched.
	''' </summary>
	Public Shared Sub p0BkPosRemoveValue(ByRef PosStr As String, ByVal TgtBkPos As StruBkPos)
		Dim dr() As DataRow
		Dim DtPos As DataTable = Nothing
		dr = Nothing
		DtPos = p0BkPosStrToDt(PosStr)
		dr = DtPos.Select("TC=" & TgtBkPos.C)
		If dr.Length > 0 Then
			DtPos.Rows.Remove(dr(0))
			dr = Nothing
		End If
		PosStr = p0BkPosStrFromDt(DtPos)
		DtPos.Dispose()
		DtPos = Nothing
	End Sub

	'------BkPos-DataTable
	Public Shared Function p0BkPosNewDt(Optional ByVal OneBlankRowIf As Boolean = False) As DataTable
		Dim newDr As DataRow = Nothing
		Dim DtPos As DataTable = Nothing
		newDr = Nothing
		DtPos = New DataTable
		With DtPos
			.Columns.Add("TC", GetType(Integer))
			.Columns.Add("SW", GetType(Integer))
			.Columns.Add("SR", GetType(Integer))
			.Columns.Add("SC", GetType(Integer))
		End With
		If OneBlankRowIf = True Then
			newDr = DtPos.NewRow
			newDr("TC") = 0
			newDr("SW") = 0
			newDr("SR") = 0
			newDr("SC") = 0
			DtPos.Rows.Add(newDr)
			newDr = Nothing
		End If
		Return DtPos
	End Function
	''' <summary>
	''' Entries without "=" or with fewer than three comma parts are skipped. Extra parts are
	''' ignored, and Val turns non-numeric text into 0. "7=2,4,1;5=1,10,3" yields rows with TC 5 and
	''' then TC 7, because SortIf defaults to True.
	''' </summary>
	Public Shared Function p0BkPosStrToDt(ByVal PosStr As String, Optional ByVal SortIf As Boolean = True) As DataTable
		Dim sPos As String
		Dim Ary1, Ary2, AryX As String()
		Dim dr As DataRow
		Dim DtPos, DtTmp As DataTable
		Dim DvPos As DataView
		Dim i As Integer
		DtPos = Nothing
		DtTmp = Nothing
		dr = Nothing
		DvPos = Nothing
		i = 0
		sPos = Trim(PosStr)
		Ary1 = Nothing
		Ary2 = Nothing
		AryX = Nothing
		DtPos = p0BkPosNewDt()
		If sPos <> "" Then
			Ary1 = Split(sPos, ";")
			For i = 0 To Ary1.Length - 1
				Ary2 = Split(Trim(Ary1(i)), "=")
				If Ary2.Length >= 2 Then
					AryX = Split(Trim(Ary2(1)), ",")
					If AryX.Length >= 3 Then
						dr = DtPos.NewRow
						dr("TC") = Val(Ary2(0))
						dr("SW") = Val(AryX(0))
						dr("SR") = Val(AryX(1))
						dr("SC") = Val(AryX(2))
						DtPos.Rows.Add(dr)
					End If
					AryX = Nothing
				End If
				Ary2 = Nothing
			Next
			Ary1 = Nothing
		End If
		If SortIf = False Then
			DtTmp = DtPos.Copy
		Else
			DvPos = New DataView(DtPos)
			DvPos.Sort = "TC"
			' ToTable builds a new sorted table, so the unsorted working table can be disposed.
			DtTmp = DvPos.ToTable()
		End If
		DtPos.Dispose()
		DtPos = Nothing
		Return DtTmp
	End Function
	Public Shared Function p0BkPosStrFromDt(ByVal DtPos As DataTable) As String
		Dim sFmla, sValue As String
		Dim i As Integer = 0
		sFmla = ""
		sValue = ""
		i = 0
		For i = 0 To DtPos.Rows.Count - 1
			' The template is rebuilt for each row because Replace returns a new string with the
			' row's values filled in.
			sFmla = "{TC}={SW},{SR},{SC}"
			sFmla = sFmla.Replace("{TC}", DtPos.Rows(i)("TC") & "")
			sFmla = sFmla.Replace("{SW}", DtPos.Rows(i)("SW") & "")
			sFmla = sFmla.Replace("{SR}", DtPos.Rows(i)("SR") & "")
			sFmla = sFmla.Replace("{SC}", DtPos.Rows(i)("SC") & "")
			sValue = sValue & IIf(sValue = "", sFmla, ";" & sFmla)
		Next
		Return sValue
	End Function

	'------ACCESS-RegistCode
	Public Shared Function p0GetAppRegistNo() As String
		Dim rst, cpu As String
		rst = ""
		cpu = ""
		cpu = p0GetCPUID()
		rst = p0GetSerialNo(cpu)
		Return rst
	End Function
	''' <summary>
	''' Runs p0GetSerialNo a second time on the first code, giving a different code tied to the same
	''' processor ID.
	''' </summary>
	Public Shared Function p0GetAppRegistCode() As String
		Dim rst, cpu As String
		rst = ""
		cpu = ""
		cpu = p0GetAppRegistNo()
		rst = p0GetSerialNo(cpu)
		Return rst
	End Function
	''' <summary>
	''' The seed is the sum of the character codes, so strings with the same characters in any order
	''' give the same code. Rnd(-1) followed by Randomize with a number makes the sequence repeat
	''' for a given seed, so the output is stable. The default is four groups of four digits joined
	''' by "-", and the final dash is removed.
	''' </summary>
	Public Shared Function p0GetSerialNo(ByVal SeedStr As String, Optional ByVal GroupCount As Integer = 4, Optional ByVal CharCount As Integer = 4) As String
		Dim rst, ss As String
		rst = ""
		ss = ""
		Dim dblChk As Double = 0
		Dim i, j As Integer
		i = 0
		j = 0
		rst = ""
		dblChk = 0
		j = Len(SeedStr)
		For i = 1 To j
			ss = Mid(SeedStr, i, 1)
			dblChk = dblChk + Asc(ss)
		Next
		Call Rnd(-1)
		Call Randomize(dblChk)
		For i = 1 To GroupCount
			For j = 1 To CharCount
				' Each draw is a code from 48 to 57, the ASCII digits.
				ss = Chr(p0VBRnd(48, 57))
				rst = rst & ss
			Next
			rst = rst & "-"
		Next
		If Right(rst, 1) = "-" Then rst = Left(rst, Len(rst) - 1)
		Return rst
	End Function
	''' <summary>
	''' Queries WMI for processors and keeps the ProcessorId of the last one enumerated. Returns ""
	''' when the query yields no objects.
	''' </summary>
	Public Shared Function p0GetCPUID() As String
		Dim rst, ss As String
		Dim objsearch As System.Management.ManagementObjectSearcher = Nothing
		Dim obj As System.Management.ManagementObject
		ss = ""
		rst = ""
		ss = "select * from win32_processor"
		objsearch = New System.Management.ManagementObjectSearcher(ss)
		For Each obj In objsearch.Get()
			rst = obj("processorid")
		Next
		objsearch.Dispose()
		objsearch = Nothing
		Return rst
	End Function

	'------Alert-Inputbox
	'------Prompt-Btn-Icon
	Public Shared Function p0InputBox(ByRef InputStr As String, Optional ByVal DlgTitle As String = "输入",
		Optional ByVal MsgPrompt As String = "请输入", Optional ByVal MsgIcon As EnumMsgIcon = EnumMsgIcon.IconInformation) As EnumDlgExitCode
		Dim rst As EnumDlgExitCode = EnumDlgExitCode.ExitByCancel
		Dim Alt As TFATDlgInput = Nothing
		Alt = New TFATDlgInput
		With Alt
			.InputStr = InputStr
			.DlgTitle = DlgTitle
			.MsgPrompt = MsgPrompt
			.MsgIcon = MsgIcon
			.ShowDialog()
			InputStr = .InputStr
			rst = .ExitCode
		End With
		Alt.Dispose()
		Alt = Nothing
		Return rst
	End Function
	Public Shared Function p0Alert(Optional ByVal MsgPrompt As String = "提示信息",
		Optional ByVal MsgButtons As String = "确定(&O)", Optional ByVal MsgIcon As EnumMsgIcon = EnumMsgIcon.IconInformation,
		Optional ByVal DefFocusIndex As Integer = 1, Optional ByVal DlgTitle As String = "提示") As Integer
		Dim rst As Integer = 0
		Dim Alt As TFATDlgAlert = Nothing
		Alt = New TFATDlgAlert
		With Alt
			.DlgTitle = DlgTitle
			.MsgPrompt = MsgPrompt
			.MsgButtons = MsgButtons
			.MsgIcon = MsgIcon
			.DefFocusIndex = DefFocusIndex
			.ShowDialog()
			rst = .ExitCode
		End With
		Alt.Dispose()
		Alt = Nothing
		Return rst
	End Function


End Class
