' Job 10 (save the pivot table: new workbook, existing workbook, new sheet in Spreadsheet 1 or 2) and job 17 (names log save).
Public Class SaveTests
    ''' <summary>
    ''' Temporary folder for saved workbooks; Target creates it on demand.
    ''' </summary>
    Private Shared ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "savetests")

    ' The main window with two small sheets and the wizard's pivot of Amount and Invoiced by Client.
    Friend Shared Function BuildPivot() As frmPivotWiz
        ' Only Acme is in both sheets: Bolt has only an Amount, and Cargo has only an Invoiced
        ' value.
        Dim main = LoadMain({"Client|Amount", "Acme|100", "Bolt|50"}, {"Customer|Invoiced", "Acme|125", "Cargo|70"})
        UI.Run(Sub() main.bPivot.PerformClick())
        Dim wiz = UI.MyForm(Of frmPivotWiz)()
        UI.Run(Sub()
                   ' Going by the header asserted later (Client|Amount|Invoiced), index 1 in each
                   ' box selects Amount and Invoiced.
                   wiz.cbxValue1.SelectedIndex = 1
                   wiz.cbxValue2.SelectedIndex = 1
                   wiz.bBuild.PerformClick()
               End Sub)
        Return wiz
    End Function

    ' The cells of a sheet, one "a|b|c" line per row (trailing blanks dropped).
    Friend Shared Function Rows(ws As OWC11.Worksheet) As String()
        ' Each cell's displayed Text within UsedRange is joined with "|", and TrimEnd drops
        ' trailing empty cells only; for example, "Acme","100","" gives "Acme|100", while blanks
        ' in the middle keep their separators.
        Return Enumerable.Range(1, ws.UsedRange.Rows.Count).Select(Function(r) String.Join("|",
            Enumerable.Range(1, ws.UsedRange.Columns.Count).Select(Function(c) ws.Cells(r, c).Text)).TrimEnd("|"c)).ToArray()
    End Function

    Friend Shared Function ReadBook(file As String) As OWC11.Workbook
        Dim wb As New OWC11.Workbook
        ' The file is read as XML text, so a saved workbook must be XML Spreadsheet content even
        ' when its extension is .xls.
        wb.FromXml(IO.File.ReadAllText(file))
        Return wb
    End Function

    ''' <summary>
    ''' Ensures the folder exists and deletes any leftover file, so a pass cannot come from an
    ''' earlier run.
    ''' </summary>
    Private Shared Function Target(name As String) As String
        Directory.CreateDirectory(Dir)
        Dim f = Path.Combine(Dir, name)
        IO.File.Delete(f)
        Return f
    End Function

    ' Answers dlgSavePivot: choose the target (0 to 3), type the name, OK.
    Private Shared Function Choose(idx As Integer, name As String) As UI.Answer
        Return UI.Dialog(Of dlgSavePivot)(Sub(d)
                                              ' The index selects the target: 0 new workbook, 1
                                              ' existing workbook, 2 Spreadsheet 1, 3 Spreadsheet
                                              ' 2.
                                              Dim rb = {d.rbNewWorkbook, d.rbExWorkbook, d.rbSpreadsheet1, d.rbSpreadsheet2}(idx)
                                              rb.PerformClick()
                                              d.tWorksheetName.Text = name
                                              d.OK_Button.PerformClick()
                                          End Sub)
    End Function

    <Fact>
    Public Sub SavesPivotToNewWorkbookFile()
        Dim wiz = BuildPivot(), file = Target("new.xls")
        ' The grid text is captured before saving, to compare with the file afterwards.
        Dim shown = UI.Run(Function() Rows(wiz.AxSpreadsheet1.ActiveSheet))
        ' The answers are used in this order: save dialog, then file dialog, then the confirming
        ' message box.
        UI.Expect(Choose(0, ""), UI.File(file), UI.Msg(MsgBoxResult.Ok))
        UI.Run(Sub() wiz.bSave1.PerformClick())
        Assert.Equal({"The workbook has been saved"}, UI.Messages)
        Dim wb = ReadBook(file)
        Assert.Equal("Pivot Table", wb.ActiveSheet.Name)
        Assert.Equal(shown, Rows(wb.ActiveSheet))
        Assert.StartsWith("Client|Amount|Invoiced|", shown(0))
        Assert.Contains(shown, Function(r) r.StartsWith("Acme|100|125|"))
        ' Saving must leave no .xml file beside the target.
        Assert.False(IO.File.Exists(Path.ChangeExtension(file, ".xml")), "temporary file left")
        UI.Run(Sub() wiz.Close())
    End Sub

    <Fact>
    Public Sub AddsPivotSheetToExistingWorkbookAfterItsSheets()
        Dim wiz = BuildPivot(), file = Target("existing.xls")
        ' MakeFile writes a one-sheet workbook named Old holding kept|1; it is copied over the
        ' target path.
        IO.File.Copy(MakeFile("Old", "kept|1"), file)
        ' Two message boxes follow, and only the last text is asserted.
        UI.Expect(Choose(1, "May"), UI.File(file), UI.Msg(MsgBoxResult.Ok), UI.Msg(MsgBoxResult.Ok))
        UI.Run(Sub() wiz.bSave1.PerformClick())
        Assert.Equal("The pivot table has been saved successfully", UI.Messages.Last())
        Dim wb = ReadBook(file)
        ' The new sheet goes after the existing one.
        Assert.Equal({"Old", "May"}, wb.Worksheets.Cast(Of OWC11.Worksheet).Select(Function(s) s.Name))
        Assert.Equal({"kept|1"}, Rows(wb.Worksheets(1)))
        Assert.Equal(UI.Run(Function() Rows(wiz.AxSpreadsheet1.ActiveSheet)), Rows(wb.Worksheets(2)))

        ' A name the workbook already has: refused, the file unchanged.
        Dim before = IO.File.ReadAllText(file)
        ' "old" differs from the existing "Old" only in case, and it is still refused.
        UI.Expect(Choose(1, "old"), UI.File(file), UI.Msg(MsgBoxResult.Ok), UI.Msg(MsgBoxResult.Ok))
        UI.Run(Sub() wiz.bSave1.PerformClick())
        Assert.Equal("Error saving the pivot table" & vbCrLf & file, UI.Messages.Last())
        Assert.Equal(before, IO.File.ReadAllText(file))
        UI.Run(Sub() wiz.Close())
    End Sub

    <Fact>
    Public Sub AddsPivotSheetLastInSpreadsheet1KeepingItsActiveSheet()
        ' MyForm returns the same main window that BuildPivot loaded.
        Dim wiz = BuildPivot(), main = UI.MyForm(Of frmMain)()
        ' Sheet targets open no file dialog, so only the message box follows.
        UI.Expect(Choose(2, "Pivot May"), UI.Msg(MsgBoxResult.Ok))
        UI.Run(Sub() wiz.bSave1.PerformClick())
        Assert.Equal({"Worksheet 'Pivot May' successfully added to the Spreadsheet 1"}, UI.Messages)
        UI.Run(Sub()
                   Dim ax = main.AxSpreadsheet1
                   Assert.Equal({"sheet1", "Pivot May"}, ax.Worksheets.Cast(Of OWC11.Worksheet).Select(Function(s) s.Name))
                   Assert.Equal("sheet1", ax.ActiveSheet.Name)
                   Assert.Equal(Rows(wiz.AxSpreadsheet1.ActiveSheet), Rows(ax.Worksheets(2)))
                   ' Spreadsheet 2 is untouched and keeps its one sheet.
                   Assert.Equal(1, main.AxSpreadsheet2.Worksheets.Count)
                   wiz.Close()
               End Sub)
    End Sub

    ' The dialog's checks: no name, an invalid name (the dialog stays open), a name Spreadsheet 2 already has.
    <Fact>
    Public Sub SaveDialogRefusesMissingInvalidAndTakenNames()
        Dim wiz = BuildPivot(), main = UI.MyForm(Of frmMain)()
        ' Handles the redisplayed dialog: it must still be open, and is then cancelled.
        Dim stays = Sub(d As dlgSavePivot)
                        Assert.True(d.Visible, "dialog closed")
                        d.Cancel_Button.PerformClick()
                    End Sub
        ' Six answers cover two clicks: an empty name for target 3 and then "a/b" for target 1;
        ' each is followed by its message box and the cancel on the dialog that stays open.
        UI.Expect(Choose(3, ""), UI.Msg(MsgBoxResult.Ok), UI.Dialog(Of dlgSavePivot)(stays),
                  Choose(1, "a/b"), UI.Msg(MsgBoxResult.Ok), UI.Dialog(Of dlgSavePivot)(stays))
        UI.Run(Sub()
                   wiz.bSave1.PerformClick()
                   ' Both clicks run in one Run, so Messages collects both texts.
                   wiz.bSave1.PerformClick()
               End Sub)
        Assert.Equal({"Worksheet name not specified", "Invalid worksheet name!"}, UI.Messages)

        ' "SHEET2" matches the existing "sheet2" apart from case.
        UI.Expect(Choose(3, "SHEET2"), UI.Msg(MsgBoxResult.Ok))
        UI.Run(Sub() wiz.bSave1.PerformClick())
        Assert.Equal({"Error saving pivot table"}, UI.Messages)
        UI.Run(Sub()
                   ' Spreadsheet 2 still holds only its original sheet.
                   Assert.Equal({"sheet2"}, main.AxSpreadsheet2.Worksheets.Cast(Of OWC11.Worksheet).Select(Function(s) s.Name))
                   wiz.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub NamesLogSavesToFile()
        Dim file = Target("log.xls"), log = UI.MyForm(Of frmNameLog)()
        UI.Run(Sub()
                   log.Show()
                   ' The log form's default instance persists between tests, so old cells are
                   ' cleared.
                   log.AxSpreadsheet1.ActiveSheet.UsedRange.Clear()
                   log.AxSpreadsheet1.ActiveSheet.Cells(1, 1).Value = "Acme"
                   log.AxSpreadsheet1.ActiveSheet.Cells(1, 2).Value = "ACME Ltd"
               End Sub)
        ' The log save goes straight to the file dialog, with no target dialog.
        UI.Expect(UI.File(file), UI.Msg(MsgBoxResult.Ok))
        UI.Run(Sub() log.bSave1.PerformClick())
        Assert.Equal({"The log has been saved"}, UI.Messages)
        Assert.Equal({"Acme|ACME Ltd"}, Rows(ReadBook(file).ActiveSheet))
        UI.Run(Sub() log.Close())
    End Sub
End Class
