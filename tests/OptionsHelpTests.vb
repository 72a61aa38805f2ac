''' <summary>Option groups, view and window menus, and Help (about, usage, registration).</summary>
Public Class OptionsHelpTests
    <Fact>
    Public Sub OptionGroupsCheckOneItemInMenuAndToolbarAndComeBackAfterARestart()
        Ui.Run(Sub()
                   Dim Main As MdiMain = Ui.StartMain()
                   Try
                       Ui.Click(Main.MnuToolBkFormatSame)
                       Ui.Click(Main.TlbToolTitlePosTop)
                       Ui.Click(Main.MnuToolTgtExpSheetsDataOnly)
                       ' The toolbar twin of a clicked menu item and the menu twin of a clicked
                       ' toolbar item are both checked, while the other members of each group are
                       ' cleared.
                       Assert.Equal({True, False, True, False}, {Main.TlbToolBkFormatSame.Checked, Main.MnuToolBkFormatDiff.Checked, Main.MnuToolTitlePosTop.Checked, Main.MnuToolTitlePosLeft.Checked})
                       Ui.CloseMain()
                       ' A freshly started main window shows the same choices, so they outlast the
                       ' restart.
                       Main = Ui.StartMain()
                       Assert.Equal({True, True, True, True}, {Main.MnuToolBkFormatSame.Checked, Main.TlbToolTitlePosTop.Checked, Main.MnuToolTgtExpSheetsDataOnly.Checked, Main.TlbToolTgtExpSheetsDataOnly.Checked})
                       Assert.False(Main.MnuToolTitlePosNone.Checked OrElse Main.MnuToolTgtExpSheetsDataAndStat.Checked)
                   Finally
                       ' The choices persist across restarts, so the defaults are clicked back for
                       ' the tests that follow.
                       Ui.Click(Main.MnuToolBkFormatDiff)
                       Ui.Click(Main.MnuToolTitlePosLeft)
                       Ui.Click(Main.MnuToolTgtExpSheetsDataAndStat)
                       Ui.CloseMain()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub CheckedMenuAndToolbarItemsShowTheirCheckMark()
        Ui.Run(Sub()
                   Dim Main As MdiMain = Ui.StartMain()
                   ' The format submenu on the menu bar and its dropdown on the toolbar are
                   ' checked alike.
                   For Each Menu As ToolStripDropDownItem In {Main.MnuToolBkFormat, Main.TlbToolBkFormat}
                       ' A nested submenu can only drop down while its parent's dropdown is open,
                       ' so the owner is opened first.
                       If Menu.OwnerItem IsNot Nothing Then CType(Menu.OwnerItem, ToolStripDropDownItem).ShowDropDown()
                       Menu.ShowDropDown()
                       ' Lets the dropdown lay out and paint before it is drawn into a bitmap.
                       Application.DoEvents()
                       Dim Shown As New Drawing.Bitmap(Menu.DropDown.Width, Menu.DropDown.Height)
                       Menu.DropDown.DrawToBitmap(Shown, New Drawing.Rectangle(Drawing.Point.Empty, Menu.DropDown.Size))
                       For Each Item As ToolStripMenuItem In Menu.DropDownItems
                           Dim Dark As Integer = 0
                           ' Scans 21 pixel columns from the item's left edge, where the check
                           ' mark sits, over the item's full height, counting pixels darker than
                           ' brightness 0.4.
                           For X As Integer = Item.Bounds.Left To Item.Bounds.Left + 20
                               For Y As Integer = Item.Bounds.Top To Item.Bounds.Bottom - 1
                                   If Shown.GetPixel(X, Y).GetBrightness() < 0.4 Then Dark += 1
                               Next
                           Next
                           ' An item passes only when it has dark pixels exactly when it is
                           ' checked; the message names which way it failed.
                           Assert.True(Item.Checked = (Dark > 0), Item.Name & If(Item.Checked, " shows no check", " shows a check"))
                       Next
                       ' The child dropdown is closed before its parent, the reverse of the
                       ' opening order.
                       Menu.HideDropDown()
                       If Menu.OwnerItem IsNot Nothing Then CType(Menu.OwnerItem, ToolStripDropDownItem).HideDropDown()
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub ToolbarAndStatusBarHideLayOutAgainAndStayHidden()
        Ui.Run(Sub()
                   Dim Main As MdiMain = Ui.StartMain()
                   Try
                       ' Height of the source-list window before the bars are hidden.
                       Dim Height As Integer = MyProject.Forms.FrmSrcFile.Height
                       Ui.Click(Main.MnuViewTlbsMain)
                       Ui.Click(Main.MnuViewStbsMain)
                       Assert.False(Main.TlbsMain.Visible OrElse Main.StbsMain.Visible)
                       ' Hiding the bars frees space, and the child windows are laid out again
                       ' taller.
                       Assert.True(MyProject.Forms.FrmSrcFile.Height > Height)
                       Ui.CloseMain()
                       Main = Ui.StartMain()
                       ' After a restart both bars stay hidden and the toolbar item in the view
                       ' menu stays unchecked.
                       Assert.False(Main.MnuViewTlbsMain.Checked OrElse Main.TlbsMain.Visible OrElse Main.StbsMain.Visible)
                   Finally
                       ' These items toggle, so a second click shows the bars again for later
                       ' tests.
                       Ui.Click(Main.MnuViewTlbsMain)
                       Ui.Click(Main.MnuViewStbsMain)
                       Ui.CloseMain()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub WindowMenuActivatesLaysOutAndClosingOnlyMinimises()
        Ui.Run(Sub()
                   Dim Main As MdiMain = Ui.StartMain()
                   Ui.Click(Main.MnuWindowFrmBkTgt)
                   Assert.Same(MyProject.Forms.FrmBkTgt, Main.ActiveMdiChild)
                   ' Only the window just activated carries the check in the window menu.
                   Assert.True(Main.MnuWindowFrmBkTgt.Checked AndAlso Not Main.MnuWindowFrmSrcFile.Checked)
                   Dim Place As Drawing.Point = MyProject.Forms.FrmBkSrc.Location
                   ' The source workbook window is moved away so the auto-layout button has
                   ' something to put back.
                   MyProject.Forms.FrmBkSrc.Location = New Drawing.Point(5, 5)
                   Ui.Click(Main.TlbWindowAutoLayout)
                   ' Auto layout returns it to where the startup layout had placed it.
                   Assert.Equal(Place, MyProject.Forms.FrmBkSrc.Location)
                   MyProject.Forms.FrmSrcFile.Close()
                   ' The backing field m_FrmSrcFile is read directly because the My.Forms property
                   ' creates a new form when the old one is disposed, which would hide the result.
                   Assert.False(MyProject.Forms.m_FrmSrcFile.IsDisposed)
                   ' Closing the source list only minimises it.
                   Assert.Equal(FormWindowState.Minimized, MyProject.Forms.FrmSrcFile.WindowState)
               End Sub)
    End Sub

    <Fact>
    Public Sub AboutShowsProductVersionCopyrightAndTheUnregisteredState()
        Ui.Run(Sub()
                   Dim Main As MdiMain = Ui.StartMain()
                   Dim Said As New List(Of String)
                   Ui.AnswerAlert(1, Said)
                   Ui.Click(Main.MnuHelpAppAbout)
                   ' Product name and version are read from the program's own assembly, so the
                   ' check follows them whatever they are.
                   Dim Program As Reflection.Assembly = GetType(MdiMain).Assembly
                   Assert.Contains("产品：" & Program.GetCustomAttributes(GetType(Reflection.AssemblyProductAttribute), False).Cast(Of Reflection.AssemblyProductAttribute)().Single().Product, Said(0))
                   Assert.Contains("版本：" & Program.GetName().Version.ToString(), Said(0))
                   Assert.Contains("Copyright(C) Xinghe Team", Said(0))
                   ' The about text also states the unregistered row limit.
                   Assert.Contains("未注册，一次提取数据的行数不能超过10行。", Said(0))
               End Sub)
    End Sub

    <Fact>
    Public Sub UsageOpensTheReadMeWithTheProgramAssociatedWithDocAgainOnceItHasExited()
        Ui.Run(Sub()
                   Dim Dir As String = Ui.NewFolder()
                   Dim Record As String = Path.Combine(Dir, "opened.txt")
                   Dim Opener As String = Path.Combine(Dir, "opener.sh")
                   ' The opener script appends its own process id and its first argument to the
                   ' record file, one line per run.
                   File.WriteAllText(Opener, "#!/bin/sh" & vbLf & "echo ""$$ $1"" >> '" & Record & "'" & vbLf)
                   ' The script has to be executable to be started as the associated program.
                   Process.Start("chmod", "+x " & Opener).WaitForExit()
                   Dim Classes As Microsoft.Win32.RegistryKey = My.Computer.Registry.ClassesRoot
                   ' .doc is tied to a test file class whose open command runs the script with the
                   ' quoted document path.
                   Classes.CreateSubKey(".doc").SetValue("", "AlraTixTest.Doc")
                   Classes.CreateSubKey("AlraTixTest.Doc\Shell\Open\Command").SetValue("", """" & Opener & """ ""%1""")
                   Dim Main As MdiMain = Ui.StartMain()
                   Try
                       For Time As Integer = 1 To 3
                           ' The third time the command names the program without quotes.
                           If Time = 3 Then Classes.CreateSubKey("AlraTixTest.Doc\Shell\Open\Command").SetValue("", Opener & " ""%1""")
                           Ui.Click(Main.MnuHelpAppUsage)
                           Dim Waited As Integer = 0
                           ' Waits up to 50 × 100 ms for this run's line to appear.
                           While (Not File.Exists(Record) OrElse File.ReadAllLines(Record).Length < Time) AndAlso Waited < 50
                               Threading.Thread.Sleep(100)
                               Waited += 1
                           End While
                           Dim Lines As String() = File.ReadAllLines(Record)
                           Assert.Equal(Time, Lines.Length)
                           ' Splitting into at most two parts keeps a document path with spaces
                           ' whole.
                           Dim Opened As String() = Lines(Time - 1).Split(New Char() {" "c}, 2)
                           ' The document handed to the opener is the readme in the program's
                           ' folder, and it exists on disk.
                           Assert.Equal(ClsMain.p0GetAppPath() & "AlraTixReadMe.doc", Opened(1))
                           Assert.True(File.Exists(Opened(1)))
                           ' The recorder ends right after it writes (asking Mono about it would change what it then answers).
                           Waited = 0
                           ' Waits up to 20 × 100 ms for the recorder's /proc entry to vanish, so
                           ' the next click meets a process that has exited.
                           While Directory.Exists("/proc/" & Opened(0)) AndAlso Waited < 20
                               Threading.Thread.Sleep(100)
                               Waited += 1
                           End While
                       Next
                   Finally
                       Ui.CloseMain()
                       ' Both registry keys written above are removed.
                       Classes.DeleteSubKeyTree("AlraTixTest.Doc")
                       Classes.DeleteSubKeyTree(".doc")
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub RegistrationShowsTheNumberAndNotesAndRefusesAWrongCode()
        Ui.Run(Sub()
                   Dim Main As MdiMain = Ui.StartMain()
                   Dim Shown As New List(Of String)
                   Try
                       ' Only the registration dialog is handled: the shown number and notes are
                       ' read, a wrong code is entered, registration is tried, its message read
                       ' and the dialog closed.
                       Ui.Answer(Function(F)
                                     Dim Dlg As FrmAppRegist = TryCast(F, FrmAppRegist)
                                     If Dlg Is Nothing Then Return False
                                     Shown.Add(Dlg.TxtAppHardKey.Text)
                                     Shown.Add(Dlg.TxtAppNotes.Text)
                                     ' The code is entered with surrounding spaces; the stored
                                     ' value checked below is trimmed.
                                     Dlg.TxtAppRegistCode.Text = " 1234 "
                                     Dlg.CmdRegist.PerformClick()
                                     Shown.Add(Dlg.LblMsg.Text)
                                     Dlg.CmdReturn.PerformClick()
                                     Return True
                                 End Function)
                       Ui.Click(Main.MnuHelpAppRegist)
                       ' The machine number shows as four groups of four digits and equals what
                       ' ClsMain computes.
                       Assert.Matches("^\d{4}-\d{4}-\d{4}-\d{4}$", Shown(0))
                       Assert.Equal(ClsMain.p0GetAppRegistNo(), Shown(0))
                       Assert.Equal(MySettings.Default.AppNotes, Shown(1))
                       Assert.Contains("错误", Shown(2))
                       ' The refused code is still saved, trimmed, while the program stays
                       ' unregistered.
                       Assert.Equal("1234", MySettings.Default.AppRegistCode)
                       Assert.False(Main.AppRegistIf)
                   Finally
                       ' The stored code is cleared and saved so later tests, which expect an
                       ' unregistered program, start from that state.
                       MySettings.Default.AppRegistCode = ""
                       MySettings.Default.Save()
                       Ui.CloseMain()
                   End Try
               End Sub)
    End Sub
End Class
