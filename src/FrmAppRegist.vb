''' <summary>
''' Lets the user register the program: on load it shows the identification number from
''' ClsMain.p0GetAppRegistNo and fills the code box with the saved code, or with a fixed placeholder
''' when the program was started for the guest user. The register button saves the trimmed entry to
''' settings before checking it, so a wrong code is stored too. It then compares the entry with
''' ClsMain.p0GetAppRegistCode and reports the result through MdiMain.AppRegistIf and LblMsg.
''' </summary>
Public Class FrmAppRegist

    Private Sub FrmAppRegist_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim vAppCommandLineArgs As String = ""

        With LblAppRegistNo
            .Text = "软件注册标识号【此号发给[" & My.Application.Info.CompanyName & "]】："
        End With
        With LblAppRegistCode
            .Text = "软件注册系列号【此号从[" & My.Application.Info.CompanyName & "]获得】："
        End With

        '读取软件注册标识号
        TxtAppHardKey.Text = ClsMain.p0GetAppRegistNo()

        '判断是否特殊用户（免注册用户）
        vAppCommandLineArgs = ""
        If My.Application.CommandLineArgs.Count > 0 Then
            ' Checks only the first argument, ignoring case, so "guest-user-00000000" also
            ' matches.
            If UCase(My.Application.CommandLineArgs(0)) = UCase("Guest-User-00000000") Then
                vAppCommandLineArgs = "<土肥用户不注册功能也照常>"
            End If
        End If

        '读取软件注册系列号
        If vAppCommandLineArgs = "" Then
            ' Reached only when no guest argument matched, so the placeholder wins over any saved
            ' code.
            vAppCommandLineArgs = My.Settings.AppRegistCode
        End If

        TxtAppRegistCode.Text = vAppCommandLineArgs

        '软件注册说明
        TxtAppNotes.Text = My.Settings.AppNotes

    End Sub

    Private Sub FrmAppRegist_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        '莫单行文本框出现整行选中的情况
        TxtAppNotes.SelectionStart = 0
        TxtAppNotes.SelectionLength = 0

        '页面激活时把鼠标定位到指定欄位
        TxtAppNotes.Focus()

    End Sub

    Private Sub CmdReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdReturn.Click
        Me.Close()
    End Sub

    Private Sub CmdRegist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdRegist.Click

        Dim vAppCode As String

        Dim vMsg As String = ""

        vAppCode = Trim(TxtAppRegistCode.Text)

        '存储软件注册系列号
        My.Settings.AppRegistCode = vAppCode

        '保存设定值
        My.Settings.Save()

        ' Exact, case-sensitive comparison; a mismatch sets the flag to False, clearing any
        ' earlier True.
        If vAppCode = ClsMain.p0GetAppRegistCode() Then
            MdiMain.AppRegistIf = True
            vMsg = "『软件注册系列号』正确，注册成功，感谢使用『ValnoDor』软件！"
        Else
            MdiMain.AppRegistIf = False
            vMsg = "『软件注册系列号』错误，请重新检查是否输入错误！"
        End If

        LblMsg.Text = vMsg

    End Sub

End Class
