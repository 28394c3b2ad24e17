' Proves the harness on the program's names log: a SaveFileDialog, a message box, a PrintDialog, an unexpected dialog.
Public Class HarnessTests
    <Fact>
    Public Sub AnswersDialogsOfTheNamesLog()
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "harness-log.xls")
        Dim pdf = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        IO.File.Delete(path)
        Dim log = UI.MyForm(Of frmNameLog)()
        UI.Run(Sub()
                   log.Show()
                   log.AxSpreadsheet1.ActiveSheet.Cells(1, 1).Value = "Harness line"
               End Sub)

        UI.Expect(UI.File(path), UI.Msg(MsgBoxResult.Ok))
        UI.Run(Sub() log.bSave1.PerformClick())
        Assert.Equal({"The log has been saved"}, UI.Messages)
        Assert.True(IO.File.Exists(path))

        Dim before = If(IO.Directory.Exists(pdf), IO.Directory.GetFiles(pdf).Length, 0)
        UI.Expect(UI.Print())
        UI.Run(Sub() log.bPrint1.PerformClick())
        Assert.Empty(UI.Messages)
        Dim t = Date.Now
        Do Until IO.Directory.Exists(pdf) AndAlso IO.Directory.GetFiles(pdf).Length > before OrElse (Date.Now - t).TotalSeconds > 30
            Threading.Thread.Sleep(200)
        Loop
        Assert.True(IO.Directory.GetFiles(pdf).Length > before, "no PDF printed to " & pdf)

        UI.Run(Sub() log.bSave1.PerformClick())     ' nothing queued: the save dialog is cancelled, nothing hangs
        Assert.StartsWith("SaveFileDialog", Assert.Single(UI.Unexpected))
        UI.Run(Sub() log.Close())
    End Sub
End Class
