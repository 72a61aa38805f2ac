''' <summary>
''' Starts the main window once and checks the state it opens in: three visible child windows, a
''' two-sheet target template whose second sheet is the statistics table, the first tab shown, the
''' product name as title, the file list active, and adding source files enabled.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainWindowOpensWithItsChildWindowsAndTheTemplate()
        Ui.Run(Sub()
                   Dim Main As MdiMain = Ui.StartMain()
                   Assert.Equal(3, Main.MdiChildren.Length)
                   Assert.True(MyProject.Forms.FrmSrcFile.Visible AndAlso MyProject.Forms.FrmBkSrc.Visible AndAlso MyProject.Forms.FrmBkTgt.Visible)
                   Dim Target As SpreadsheetGear.IWorkbook = MyProject.Forms.FrmBkTgt.BkMain.ActiveWorkbook
                   Assert.Equal(2, Target.Worksheets.Count)
                   Assert.Equal("提取结果统计表", Target.Worksheets(1).Name)
                   Assert.Equal(0, MyProject.Forms.FrmBkTgt.BkMain.ActiveTabIndex)
                   Assert.Equal(Application.ProductName, Main.Text)
                   Assert.Same(MyProject.Forms.FrmSrcFile, Main.ActiveMdiChild)
                   Assert.True(Main.MnuExecAddSrcFile.Enabled)
               End Sub)
    End Sub
End Class
