' Part of the main MDI form that routes context-menu commands, keeps menu and toolbar items
' enabled to match the current state, fills the status bar, and loads workbooks into the source
' and target views. Command keys such as "ExecAddSrcFile" act as a naming contract: the dispatcher
' matches them after removing a three-letter prefix, and SetStatusSub finds controls named "Mnu"
' or "Tlb" plus the key. So a key, its Case string and its control names must all agree. SetStatus
' uses the active child form, the source file grid's row and selection counts, and the target
' workbook's active tab to decide what is enabled. It should be re-run whenever any of those
' change. The dispatcher does this itself only after adding or removing source files.
Imports SpreadsheetGear

Partial Public Class MdiMain
    Inherits System.Windows.Forms.Form

#Region "右键快捷菜单事件"
    ''' <summary>
    ''' Dispatches a context-menu click by the clicked item's name. Matching is case-insensitive
    ''' because both sides go through UCase. A name that matches no Case does nothing, since there
    ''' is no Case Else.
    ''' </summary>
    Private Sub MTPMain_ItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs, ByVal senderName As String) Handles MTPMain.ItemClick
        ' Mid is 1-based, so starting at position 4 drops the first three characters. For example,
        ' "MnuEditCopy" and "TlbEditCopy" both become "EDITCOPY", so menu and toolbar items share
        ' one branch.
        Dim vSubName As String = Mid(UCase(senderName), 4)

        Select Case vSubName
            '-----源文件
            Case UCase("ExecAddSrcFile")    '导入源文件
                ' Adding or removing files changes the grid row and selection counts that
                ' SetStatus tests, so the enabled states are refreshed right after.
                ExecAddSrcFile()

                SetStatus()
            Case UCase("ExecRemoveSrcFile") '移除源文件
                ExecRemoveSrcFile()

                SetStatus()
            Case UCase("ExecSetPos")        '设置位置关系
                ' Each of the three position commands re-runs the child-window layout first and
                ' only then performs its action.
                WindowAutoLayout()

                ExecSetPos()
            Case UCase("ExecDeletePos")     '删除位置关系
                WindowAutoLayout()

                ExecDeletePos()
            Case UCase("ExecViewPos")       '查看位置关系
                WindowAutoLayout()

                ExecViewPos()
            Case UCase("ExecBackupPos")     '备份位置关系
                ExecBackupPos()
            Case UCase("ExecRestorePos")    '恢复位置关系
                ExecRestorePos()
            Case UCase("ExecDoExtract")     '执行提取数据
                ExecDoExtract()
            Case UCase("ExecDoExport")      '执行数据导出
                ExecDoExport()
            Case UCase("EditCopy")          '编辑-复制
                EditCopy()
            Case UCase("EditPaste")         '编辑-粘贴
                EditPaste()
            Case UCase("EditClear")         '编辑-清除
                EditClear()

                '-----工具-冻结
            Case UCase("ToolFreeze")        '冻结数据
                ToolFreeze()
            Case UCase("ToolUnFreeze")      '解冻数据
                ToolUnFreeze()

                '-----工具-标题位置
            Case UCase("ToolBkFormatDiff")      '单元格格式（标题名称不同(除空行)，其余相同）
                ToolBkFormatDiff()
            Case UCase("ToolBkFormatSame")      '单元格格式（除数据类型“文本”外，其余都仅复制格式）
                ToolBkFormatSame()

                '-----工具-显示源文件内容
            Case UCase("ToolTitlePosLeft")      '左侧有标题
                ToolTitlePosLeft()
            Case UCase("ToolTitlePosTop")       '上侧有标题
                ToolTitlePosTop()
            Case UCase("ToolTitlePosNone")      '无标题
                ToolTitlePosNone()

                '-----工具-目标文件默认处理方式
            Case UCase("ToolTgtExpSheetsDataOnly")  '仅导出数据  
                ToolTgtExpSheetsDataOnly()
            Case UCase("ToolTgtExpSheetsDataAndStat")   '数据及统计信息
                ToolTgtExpSheetsDataAndStat()

                '-----工具-提取数据
            Case UCase("ToolBkSrcAutoRC")    '自动显示行号列标
                ToolBkSrcAutoRC()
            Case UCase("ToolBkSrcInsertRow") '插入行
                ToolBkSrcInsertRow()
            Case UCase("ToolBkSrcDeleteRow") '删除行
                ToolBkSrcDeleteRow()
            Case UCase("ToolBkSrcInsertCol") '插入列
                ToolBkSrcInsertCol()
            Case UCase("ToolBkSrcDeleteCol") '删除列
                ToolBkSrcDeleteCol()
            Case UCase("ToolBkSrcSave")      '保存数据
                ToolBkSrcSave()
            Case UCase("ToolBkSrcCancel")    '取消修改
                ToolBkSrcCancel()

                '-----工具-导出数据
            Case UCase("ToolBkTgtStat") '工作表统计
                ToolBkTgtStat()
            Case UCase("ToolBkTgtCVal") '复制内容
                ToolBkTgtCVal()

                '-----视图
            Case UCase("ViewStbsMain")          '状态栏
                ViewStbsMain()
            Case UCase("ViewTlbsMain")          '工具栏
                ViewTlbsMain()

                '-----窗口
            Case UCase("WindowFrmSrcFile")      '源文件列表
                ' Activates the child window directly instead of calling a procedure. Enabled
                ' states and window check marks are not refreshed in this branch.
                FrmSrcFile.Activate()
            Case UCase("WindowFrmBkSrc")        '源工作簿
                FrmBkSrc.Activate()
            Case UCase("WindowFrmBkTgt")        '提取工作簿
                FrmBkTgt.Activate()
            Case UCase("WindowAutoLayout")      '子窗口自适应排版
                WindowAutoLayout()

                '-----帮助
            Case UCase("HelpAppAbout")       '关于 
                HelpAppAbout()
            Case UCase("HelpAppUsage")       '使用帮助
                HelpAppUsage()
            Case UCase("HelpAppRegist")       '^_^注册说明
                HelpAppRegist()

        End Select

    End Sub
#End Region

#Region "设置状态栏"
    ''' <summary>
    ''' Recomputes the Enabled state of every command item, one SetStatusSub call per key, then
    ''' refreshes the Edit items and the Window check marks. Keys without a third argument also need
    ''' a matching toolbar control.
    ''' </summary>
    Public Sub SetStatus()
        Dim vFormState As Boolean = False       '启用标记
        Dim vItemText As String = ""          '菜单名
        Dim vFormName As String = ""        '窗体名
        Dim vSrcFileCnt As Integer = 0  '源文件列表的有效行数
        Dim vSrcFileCntSel As Integer = 0  '源文件列表的选中行数
        Dim vTgtWkBkTabIdx As Integer = 0  '目文件列表的选项

        '-----
        '取得当前窗体名
        vFormName = ""
        ' With no active child the name stays empty, so every condition that requires a particular
        ' child evaluates to False.
        If Not Me.ActiveMdiChild Is Nothing Then vFormName = Me.ActiveMdiChild.Name

        vSrcFileCnt = FrmSrcFile.GrdSrcFile.RowCount       '源文件列表的有效行数
        vSrcFileCntSel = FrmSrcFile.GrdSrcFile.SelectedRows.Count  '源文件列表的选中行数

        ' Tab index 0 of the target workbook is the condition for the position and extract
        ' commands below. InitBkTgt selects this tab when it loads the template.
        vTgtWkBkTabIdx = FrmBkTgt.BkMain.ActiveTabIndex
        '-----------------------------
        '【文件】-【导入源文件】
        vItemText = "ExecAddSrcFile"
        vFormState = IIf(UCase(vFormName) = UCase("FrmSrcFile"), True, False)
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【工具】-【删除源文件】
        vItemText = "ExecRemoveSrcFile"
        ' Removing files needs both the source file list to be active and at least one selected
        ' row.
        vFormState = IIf(UCase(vFormName) = UCase("FrmSrcFile") And vSrcFileCntSel > 0, True, False)
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【工具】-提取数据-【设置位置关系】
        vItemText = "ExecSetPos"
        ' These three position commands depend only on the target tab and the grid selection, not
        ' on which child is active. With tab 0 and two selected rows they are enabled; on tab 1
        ' they are disabled whatever is selected.
        vFormState = IIf(vTgtWkBkTabIdx = 0 And vSrcFileCntSel > 0, True, False)
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【工具】-提取数据-【删除位置关系】
        vItemText = "ExecDeletePos"
        vFormState = IIf(vTgtWkBkTabIdx = 0 And vSrcFileCntSel > 0, True, False)
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【工具】-提取数据-【查看位置关系】
        vItemText = "ExecViewPos"
        vFormState = IIf(vTgtWkBkTabIdx = 0 And vSrcFileCntSel > 0, True, False)
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【工具】-提取数据-【备份位置关系】
        vItemText = "ExecBackupPos"
        vFormState = IIf(UCase(vFormName) = UCase("FrmSrcFile") And vSrcFileCntSel > 0, True, False)
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【工具】-提取数据-【恢复位置关系】
        vItemText = "ExecRestorePos"
        vFormState = IIf(UCase(vFormName) = UCase("FrmSrcFile") And vSrcFileCntSel > 0, True, False)
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【工具】-提取数据-【执行数据提取】
        vItemText = "ExecDoExtract"
        ' Extraction needs rows to exist in the grid but not a selection. With tab 0 and three
        ' unselected rows it is still enabled.
        vFormState = IIf(vTgtWkBkTabIdx = 0 And vSrcFileCnt > 0, True, False)
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【工具】-数据导出-【执行数据导出】
        vItemText = "ExecDoExport"
        vFormState = IIf(UCase(vFormName) = UCase("FrmBkTgt"), True, False)
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【工具】-【冻结数据】        
        vItemText = "ToolFreeze"
        ' Freezing and unfreezing apply to either workbook window but never to the source file
        ' list.
        vFormState = IIf(UCase(vFormName) = UCase("FrmBkSrc") _
                    Or UCase(vFormName) = UCase("FrmBkTgt"), True, False)
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【工具】-【解冻数据】        
        vItemText = "ToolUnFreeze"
        vFormState = IIf(UCase(vFormName) = UCase("FrmBkSrc") _
                    Or UCase(vFormName) = UCase("FrmBkTgt"), True, False)
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【工具】-标题位置-单元格格式（标题名称不同(除空行)，其余数据类型"文本"，其余相同）
        vItemText = "ToolBkFormatDiff"
        ' The format, title-position and Help items below are always enabled.
        vFormState = True
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【工具】-标题位置-单元格格式（除数据类型“文本”外，其余都仅复制格式）
        vItemText = "ToolBkFormatSame"
        vFormState = True
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【工具】-源文件默认存储位置-左侧有标题    
        vItemText = "ToolTitlePosLeft"
        vFormState = True
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【工具】-源文件默认存储位置-上侧有标题    
        vItemText = "ToolTitlePosTop"
        vFormState = True
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【工具】-源文件默认存储位置-无标题    
        vItemText = "ToolTitlePosNone"
        vFormState = True
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【工具】-【自动显示行号列标】
        vItemText = "ToolBkSrcAutoRC"
        ' This item depends only on the source list having rows, not on which child is active.
        vFormState = IIf(vSrcFileCnt > 0, True, False)
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【工具】-【插入行】
        vItemText = "ToolBkSrcInsertRow"
        ' Source-workbook editing commands need the source workbook window active and at least one
        ' row in the source list.
        vFormState = IIf(UCase(vFormName) = UCase("FrmBkSrc") And vSrcFileCnt > 0, True, False)
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【工具】-【删除行】
        vItemText = "ToolBkSrcDeleteRow"
        vFormState = IIf(UCase(vFormName) = UCase("FrmBkSrc") And vSrcFileCnt > 0, True, False)
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【工具】-【插入列】
        vItemText = "ToolBkSrcInsertCol"
        vFormState = IIf(UCase(vFormName) = UCase("FrmBkSrc") And vSrcFileCnt > 0, True, False)
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【工具】-【删除列】
        vItemText = "ToolBkSrcDeleteCol"
        vFormState = IIf(UCase(vFormName) = UCase("FrmBkSrc") And vSrcFileCnt > 0, True, False)
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【工具】-【保存数据】
        vItemText = "ToolBkSrcSave"
        vFormState = IIf(UCase(vFormName) = UCase("FrmBkSrc") And vSrcFileCnt > 0, True, False)
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【工具】-【取消修改】
        vItemText = "ToolBkSrcCancel"
        vFormState = IIf(UCase(vFormName) = UCase("FrmBkSrc") And vSrcFileCnt > 0, True, False)
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【工具】-【工作表统计】
        vItemText = "ToolBkTgtStat"
        vFormState = IIf(UCase(vFormName) = UCase("FrmBkTgt"), True, False)
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【工具】-【复制内容】
        vItemText = "ToolBkTgtCVal"
        vFormState = IIf(UCase(vFormName) = UCase("FrmBkTgt"), True, False)
        SetStatusSub(vItemText, vFormState)

        '-----------------------------
        '【查看】-【状态栏】
        vItemText = "ViewStbsMain"
        vFormState = True
        ' The third argument True updates only the menu item. No toolbar control is looked up for
        ' the View and Window keys or for HelpAppRegist.
        SetStatusSub(vItemText, vFormState, True)
        '-----------------------------
        '【查看】-【工具栏：标准】
        vItemText = "ViewTlbsMain"
        vFormState = True
        SetStatusSub(vItemText, vFormState, True)
        '-----------------------------
        '【窗口】-【源文件列表】
        vItemText = "WindowFrmSrcFile"
        vFormState = True
        SetStatusSub(vItemText, vFormState, True)
        '-----------------------------
        '【窗口】-【源工作簿】
        vItemText = "WindowFrmBkSrc"
        vFormState = True
        SetStatusSub(vItemText, vFormState, True)
        '-----------------------------
        '【窗口】-【提取工作簿】
        vItemText = "WindowFrmBkTgt"
        vFormState = True
        SetStatusSub(vItemText, vFormState, True)
        '-----------------------------
        '【窗口】-【子窗口自适应排版】    
        vItemText = "WindowAutoLayout"
        vFormState = True
        ' Unlike the other Window keys, this call omits the third argument, so a control named
        ' TlbWindowAutoLayout must exist as well as the menu item.
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【帮助】-【关于 】
        vItemText = "HelpAppAbout"
        vFormState = True
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【帮助】-【使用帮助】
        vItemText = "HelpAppUsage"
        vFormState = True
        SetStatusSub(vItemText, vFormState)
        '-----------------------------
        '【帮助】-【^_^注册说明】
        vItemText = "HelpAppRegist"
        vFormState = True
        SetStatusSub(vItemText, vFormState, True)
        '-----------------------------
        SetEditStatus()

        '-----------------------------
        '窗口-当前子窗口标记
        MnuWindowFrmSrcFile.Checked = False
        ' All three check marks are cleared first, then at most one is set. When no child, or some
        ' other child, is active, none stays checked.
        MnuWindowFrmBkSrc.Checked = False
        MnuWindowFrmBkTgt.Checked = False
        Select Case UCase(vFormName)
            Case UCase("FrmSrcFile")     '源文件列表
                MnuWindowFrmSrcFile.Checked = True
            Case UCase("FrmBkSrc")      '源工作簿
                MnuWindowFrmBkSrc.Checked = True
            Case UCase("FrmBkTgt")         '提取工作簿
                MnuWindowFrmBkTgt.Checked = True
        End Select
    End Sub

    '-----
    '设置编辑菜单的菜单启用状态。   
    '-----
    Public Sub SetEditStatus()
        ' If the active child is none of the three known forms, the Select below matches nothing
        ' and the Edit items keep whatever state they had.
        Dim vFormState As Boolean = False       '启用标记
        Dim vItemText As String = ""          '菜单名
        Dim vFormName As String = ""        '窗体名

        '取得当前窗体名
        vFormName = ""
        If Not Me.ActiveMdiChild Is Nothing Then vFormName = Me.ActiveMdiChild.Name
        '-----------------------------
        Select Case UCase(vFormName)
            Case UCase("FrmSrcFile")        '源文件列表
                '【编辑】-【复制】
                vFormState = False
                ' In the source file list, Copy and Clear need at least one selected row.
                If FrmSrcFile.GrdSrcFile.SelectedRows.Count > 0 Then vFormState = True
                vItemText = "EditCopy"
                SetStatusSub(vItemText, vFormState)

                '【编辑】-【粘贴】
                vFormState = False
                ' Clipboard.GetText returns an empty string when the clipboard holds no text, so
                ' Paste needs clipboard text as well as a selected row.
                If My.Computer.Clipboard.GetText() <> "" And FrmSrcFile.GrdSrcFile.SelectedRows.Count > 0 Then vFormState = True
                vItemText = "EditPaste"
                SetStatusSub(vItemText, vFormState)

                '【编辑】-【清除】                
                vFormState = False
                If FrmSrcFile.GrdSrcFile.SelectedRows.Count > 0 Then vFormState = True
                vItemText = "EditClear"
                SetStatusSub(vItemText, vFormState)

            ' In either workbook window all three Edit items are enabled unconditionally.
            ' vFormState is set to True once and reused for each item.
            Case UCase("FrmBkSrc"), UCase("FrmBkTgt")        '工作簿
                '【编辑】-【复制】
                vFormState = True
                vItemText = "EditCopy"
                SetStatusSub(vItemText, vFormState)

                '【编辑】-【粘贴】
                vItemText = "EditPaste"
                SetStatusSub(vItemText, vFormState)

                '【编辑】-【清除】                
                vItemText = "EditClear"
                SetStatusSub(vItemText, vFormState)
        End Select

    End Sub

    ''' <summary>
    ''' Looks up the form members "Mnu" &amp; Key and, unless MenuOnlyIf is True, "Tlb" &amp; Key by
    ''' late-bound CallByName, then sets their Enabled to Flag. For Key "EditCopy" this touches
    ''' MnuEditCopy and TlbEditCopy. A missing member raises an exception, so every key passed in
    ''' must have matching controls.
    ''' </summary>
    Public Sub SetStatusSub(ByVal Key As String, ByVal Flag As Boolean, Optional ByVal MenuOnlyIf As Boolean = False)
        Dim vMnuItem As Object = Nothing
        Dim vTlbItem As Object = Nothing

        vMnuItem = Nothing

        vMnuItem = CallByName(Me, "Mnu" & Key, CallType.Get)
        vMnuItem.Enabled = Flag

        If MenuOnlyIf = False Then
            vTlbItem = CallByName(Me, "Tlb" & Key, CallType.Get)
            vTlbItem.Enabled = Flag
        End If
    End Sub
#End Region

#Region "显示状态"
    ''' <summary>
    ''' Writes three status bar panels: the selected source file's position setting, and the active
    ''' sheet, row and column of the source and target workbook views.
    ''' </summary>
    Public Sub ShowStatus()
        Dim vRowResult As DataRow = Nothing
        Dim vMessage As String = ""
        Dim vResult As String = ""

        '-----------------------------
        '源文件位置关系
        If FrmSrcFile.GrdSrcFile.SelectedRows.Count > 0 Then
            ' The grid's row index is used as an index into DvSrcFile, so the grid must list rows
            ' in the same order as that view.
            vRowResult = DvSrcFile(FrmSrcFile.GrdSrcFile.SelectedRows(0).Index).Row
            vMessage = "当前源文件位置关系：[{Txt}]"
            ' Concatenating with "" turns a missing or null FilePos into an empty string, which
            ' the next line replaces with the "undefined" label.
            vResult = vRowResult("FilePos") & ""
            vMessage = vMessage.Replace("{Txt}", IIf(vResult = "", "未定义", vResult))

            ' This panel is only written when a row is selected; otherwise it keeps its previous
            ' text.
            StbMdbInfo.Text = vMessage
        End If

        '源文件工作簿，行列号
        '-----------------------------
        With FrmBkSrc.BkMain
            ' The workbook view is read only while holding its lock, and the lock is released
            ' before moving on to the next view.
            .GetLock()

            vMessage = "源：表{W},行{R},列{C}"
            ' Sheet, row and column indices are zero-based, so each is shown plus one. Sheet index
            ' 0, row 4 and column 2 display as sheet 1, row 5, column 3.
            vMessage = vMessage.Replace("{W}", CStr(.ActiveWorkbook.ActiveWorksheet.Index + 1))
            vMessage = vMessage.Replace("{R}", CStr(.ActiveCell.Row + 1))
            vMessage = vMessage.Replace("{C}", CStr(.ActiveCell.Column + 1))
            StbRCInfo.Text = vMessage

            .ReleaseLock()
        End With

        '提取工作簿，行列号
        '-----------------------------
        With FrmBkTgt.BkMain
            .GetLock()

            vMessage = "目：表{W},行{R},列{C}"
            vMessage = vMessage.Replace("{W}", CStr(.ActiveWorkbook.ActiveWorksheet.Index + 1))
            vMessage = vMessage.Replace("{R}", CStr(.ActiveCell.Row + 1))
            vMessage = vMessage.Replace("{C}", CStr(.ActiveCell.Column + 1))
            StbRecInfo.Text = vMessage

            .ReleaseLock()
        End With

    End Sub
#End Region

#Region "显示源工作簿"
    ''' <summary>
    ''' Works in three phases: open the first selected source file, unprotect all its sheets, and
    ''' fall back to an empty workbook if any step failed or nothing is selected. The source view
    ''' therefore shows either the whole file or a blank workbook, never a half-loaded one.
    ''' </summary>
    Public Sub ShowBkSrc()
        Dim vRowResult As DataRow = Nothing
        Dim vFileName As String = ""
        Dim vOpenIf As Boolean = False

        Dim vIdx As Integer = 0
        Dim vRowCnt As Integer = 0

        Dim vWorksheet As IWorksheet = Nothing

        '-----------------------------
        '设置源工作簿
        vRowCnt = FrmSrcFile.GrdSrcFile.SelectedRows.Count
        If vRowCnt > 0 Then
            vIdx = FrmSrcFile.GrdSrcFile.SelectedRows(0).Index
            vRowResult = DvSrcFile(vIdx).Row

            vFileName = vRowResult("FileName") & ""
            vOpenIf = True

            With FrmBkSrc.BkMain
                .GetLock()
                ' Closes every workbook in the view's set before opening, so the newly opened file
                ' is the only one held.
                .ActiveWorkbookSet.Workbooks.Close()

                Try
                    ' If the file cannot be opened, the exception is swallowed and vOpenIf = False
                    ' sends control to the blank-workbook fallback below.
                    .ActiveWorkbook = Factory.GetWorkbook(vFileName)
                Catch vExp As Exception
                    vOpenIf = False
                End Try

                .ReleaseLock()
            End With
        Else
            vOpenIf = False
        End If
        '-----------------------------
        If vOpenIf = True Then
            With FrmBkSrc.BkMain
                .GetLock()
                For Each vWorksheet In .ActiveWorkbook.Worksheets
                    Try
                        ' Each sheet is unprotected with an empty password. If any single sheet
                        ' fails, the whole file is discarded below, even though the other sheets
                        ' were opened.
                        vWorksheet.Unprotect("")
                    Catch vExp As Exception
                        vOpenIf = False
                    End Try
                Next
                .ReleaseLock()
            End With
        End If
        '-----------------------------
        If vOpenIf = False Then
            ' Also reached when no grid row is selected, so clearing the selection leaves the
            ' source view with a new empty workbook.
            With FrmBkSrc.BkMain
                .GetLock()
                .ActiveWorkbookSet.Workbooks.Close()
                .ActiveWorkbook = Factory.GetWorkbook()
                .ReleaseLock()
            End With
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Loads the blank template from the application folder into the target view and selects tab 0,
    ''' which SetStatus requires for the position and extract commands. The template must have at
    ''' least two worksheets. The first is left unprotected for editing; the second is protected
    ''' with an empty password and shows no gridlines. There is no Try, so a missing or unreadable
    ''' template raises an exception to the caller.
    ''' </summary>
    Public Sub InitBkTgt()
        Dim vFileName As String = ClsMain.p0GetAppPath() & "AlraTixBlankWb.xls"

        With FrmBkTgt.BkMain
            .GetLock()

            .ActiveWorkbookSet.Workbooks.Close()
            .ActiveWorkbook = Factory.GetWorkbook(vFileName)
            .ActiveTabIndex = 0

            With .ActiveWorkbook
                .Worksheets(0).Unprotect("")
                .Worksheets(1).Protect("")
                .Worksheets(1).WindowInfo.DisplayGridlines = False
            End With

            .ReleaseLock()
        End With
    End Sub

#Region "帮助关于"
    Public Sub HelpAppAbout()
        Dim vAboutMsg As String = ""

        vAboutMsg = ""
        vAboutMsg = vAboutMsg & "产品：" & My.Application.Info.ProductName & vbCrLf & vbCrLf
        vAboutMsg = vAboutMsg & "版本：" & My.Application.Info.Version.ToString & vbCrLf & vbCrLf
        vAboutMsg = vAboutMsg & "版权：" & My.Application.Info.Copyright & vbCrLf & vbCrLf
        vAboutMsg = vAboutMsg & "注册：" & _
            IIf(AppRegistIf = True, "已注册，一次可提取的数据的行数没有限制。", "未注册，一次提取数据的行数不能超过10行。") & _
            vbCrLf

        ' The message is shown through ClsMain.p0Alert with a single OK button label, using the
        ' product name as the title.
        Call ClsMain.p0Alert(vAboutMsg, "确定(&O)", ClsMain.EnumMsgIcon.IconInformation, 1, Application.ProductName)

    End Sub
#End Region

    '-----
    '帮助说明。
    '-----
    Public Sub HelpAppUsage()
        ' Being Static, the process id keeps its value between calls instead of resetting to 0
        ' each time HelpAppUsage runs.
        Static vWordAppProcID As Integer = 0
        ' The usage document is expected in the application folder, the same place InitBkTgt reads
        ' its template from.
        Dim vWordApp As String = ClsMain.p0GetAppPath() & "AlraTixReadMe.doc"

        Call ClsMain.p0VBActivate(vWordApp, vWordAppProcID)

    End Sub

#Region "帮助 使用注册"
    Public Sub HelpAppRegist()
        ' ShowDialog opens the registration form modally, so this call returns only after that
        ' form closes.
        FrmAppRegist.ShowDialog()
    End Sub
#End Region

End Class
