' Jobs 11 (print the pivot table), 12 (e-mail it) and 17 (names log print). Printing goes to the cups-pdf queue.
Public Class PrintMailTests
    ''' <summary>
    ''' Per-user folder under the home directory where printed PDFs are expected to land; Print
    ''' polls it, so it must match the print queue's output folder.
    ''' </summary>
    Private Shared ReadOnly PdfDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")

    ' Clicks a Print button, answers the PrintDialog, and returns the text of the new PDF holding marker and its page count.
    Private Shared Function Print(button As Button, marker As String) As (Text As String, Pages As Integer)
        ' Snapshot of the PDFs already present, so that Except later keeps only files from this
        ' print; if the folder is missing, the empty array makes every later PDF count as new.
        Dim before = If(Directory.Exists(PdfDir), Directory.GetFiles(PdfDir, "*.pdf"), {})
        ' The answer must be queued before the click, because Tick answers dialogs only from the
        ' queue; an unqueued PrintDialog would be recorded and dismissed.
        UI.Expect(UI.Print())
        UI.Run(Sub() button.PerformClick())
        ' Run cleared Messages before the click, so any message box raised while printing fails
        ' the test here.
        Assert.Empty(UI.Messages)
        Dim t = Date.Now
        ' The PDF appears some time after the click, so the folder is polled every 300 ms for up
        ' to 60 seconds.
        Do While (Date.Now - t).TotalSeconds < 60
            If Directory.Exists(PdfDir) Then
                For Each f In Directory.GetFiles(PdfDir, "*.pdf").Except(before)
                    ' With -layout, columns stay side by side, which lets callers match a row with
                    ' \s+ between cells; the trailing "-" sends the text to standard output.
                    Dim s = Tool("pdftotext", "-layout """ & f & """ -")
                    ' A new PDF counts only if its text holds the marker, so other new files are
                    ' skipped; the page count is the number after "Pages:" in pdfinfo output, e.g.
                    ' "Pages:   2" gives 2.
                    If s.Contains(marker) Then Return (s, CInt(System.Text.RegularExpressions.Regex.Match(Tool("pdfinfo", """" & f & """"), "Pages:\s+(\d+)").Groups(1).Value))
                Next
            End If
            Threading.Thread.Sleep(300)
        Loop
        Throw New Xunit.Sdk.XunitException("no PDF with " & marker & " in " & PdfDir)
    End Function

    ''' <summary>
    ''' Runs a command-line tool and returns its standard output, read to the end before waiting for
    ''' exit.
    ''' </summary>
    Private Shared Function Tool(exe As String, args As String) As String
        Dim p = Process.Start(New ProcessStartInfo(exe, args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        Dim s = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return s
    End Function

    <Fact>
    Public Sub PrintsPivotTable()
        Dim wiz = SaveTests.BuildPivot()
        Dim pdf = Print(wiz.bPrint1, "Reference Not Found")
        Assert.Matches("Client\s+Amount\s+Invoiced\s+DIFFERENCE", pdf.Text)
        ' Acme has Amount 100 in sheet1 and Invoiced 125 in sheet2, and the DIFFERENCE column
        ' shows 125 - 100 = 25.
        Assert.Matches("Acme\s+100\s+125\s+25\s", pdf.Text)
        ' Bolt exists only in sheet1, so its Invoiced cell reads N/A.
        Assert.Matches("Bolt\s+50\s+N/A", pdf.Text)
        Assert.Equal(1, pdf.Pages)
        UI.Run(Sub() wiz.Close())
    End Sub

    ' A long log goes on as many pages as it takes; hidden rows and columns are not printed.
    <Fact>
    Public Sub PrintsNamesLogVisibleCellsOnAllPages()
        ' MyForm returns the program's default instance, which persists between tests, so the
        ' sheet is cleared before filling.
        Dim log = UI.MyForm(Of frmNameLog)()
        UI.Run(Sub()
                   log.Show()
                   With log.AxSpreadsheet1.ActiveSheet
                       .UsedRange.Clear()
                       ' 150 rows are more than one printed page holds, which the page-count
                       ' assertion relies on.
                       For r = 1 To 150
                           .Cells(r, 1).Value = "Old" & r
                           .Cells(r, 2).Value = "Secret" & r
                           .Cells(r, 3).Value = "New" & r
                       Next
                       .Rows(7).Hidden = True
                       .Columns(2).Hidden = True
                   End With
               End Sub)
        ' Old150 is the last row, so the PDF that holds it contains the whole log.
        Dim pdf = Print(log.bPrint1, "Old150")
        Assert.Matches("Old1\s+New1\s", pdf.Text)
        Assert.Matches("Old150\s+New150", pdf.Text)
        ' The trailing space keeps Old70 to Old79 from matching this check.
        Assert.DoesNotContain("Old7 ", pdf.Text)
        Assert.DoesNotContain("Secret", pdf.Text)
        Assert.True(pdf.Pages >= 2, pdf.Pages & " page(s)")
        UI.Run(Sub()
                   ' The form instance outlives the test, so all rows and columns are unhidden for
                   ' later tests.
                   log.AxSpreadsheet1.ActiveSheet.Rows.Hidden = False
                   log.AxSpreadsheet1.ActiveSheet.Columns.Hidden = False
                   log.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' Each call gives a fresh unique folder path and puts it in RECONCILIATION_OUTBOX for the
    ''' whole process; the folder is not created here, and the mail tests read the message and
    ''' attachment from it.
    ''' </summary>
    Private Shared Function Outbox() As String
        Dim d = Path.Combine(Path.GetTempPath(), "outbox-" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("RECONCILIATION_OUTBOX", d)
        Return d
    End Function

    <Fact>
    Public Sub MailsPivotTableAsAttachedWorkbook()
        Dim wiz = SaveTests.BuildPivot(), box = Outbox()
        UI.Expect(UI.Dialog(Of frmEMail)(Sub(f)
                                             Assert.Equal("Send Spreadsheet1 via E-mail", f.Text)
                                             f.tTo.Text = "audit@example.com"
                                             f.tSubject.Text = "May pivot"
                                             f.tMessage.Text = "See the table."
                                             f.OK_Button.PerformClick()
                                         End Sub))
        UI.Run(Sub() wiz.bMail1.PerformClick())
        Assert.Empty(UI.Messages)
        ' Single fails if no message or attachment was written, or if more than one was.
        Dim msg = Directory.GetFiles(box, "*.txt").Single(), att = Directory.GetFiles(box, "*.xls").Single()
        ' The message file is CRLF-separated: To, Subject and attachment name, a blank line, then
        ' the body.
        Assert.Equal("To: audit@example.com" & vbCrLf & "Subject: May pivot" & vbCrLf & "Attachment: Pivot Table.xls" & vbCrLf & vbCrLf & "See the table.", File.ReadAllText(msg))
        ' Run(Of T) reads the grid on the UI thread and, unlike Run(Sub), does not clear Messages;
        ' the attachment is loaded back through FromXml.
        Assert.Equal(UI.Run(Function() SaveTests.Rows(wiz.AxSpreadsheet1.ActiveSheet)), SaveTests.Rows(SaveTests.ReadBook(att).ActiveSheet))
        Assert.False(File.Exists(Path.Combine(Path.GetTempPath(), "Pivot Table.xls")), "temporary workbook left")
        UI.Run(Sub() wiz.Close())
    End Sub

    ' An empty address is refused and the dialog stays open; Cancel sends nothing; a failing send is shown.
    <Fact>
    Public Sub MailRefusesEmptyAddressAndShowsSendError()
        Dim wiz = SaveTests.BuildPivot(), box = Outbox()
        ' The dialog stays open after the refusal, and Tick hands the still-open form the next
        ' fitting answer after 2 s, so the second Dialog answer reaches the same form.
        UI.Expect(UI.Dialog(Of frmEMail)(Sub(f)
                                             f.tTo.Text = "  "
                                             f.OK_Button.PerformClick()
                                         End Sub), UI.Msg(MsgBoxResult.Ok),
                  UI.Dialog(Of frmEMail)(Sub(f)
                                             Assert.True(f.Visible, "dialog closed")
                                             f.Cancel_Button.PerformClick()
                                         End Sub))
        UI.Run(Sub() wiz.bMail1.PerformClick())
        Assert.Equal({"E-mail address not specified"}, UI.Messages)
        ' Passes when the folder was never created or is empty.
        Assert.False(Directory.Exists(box) AndAlso Directory.GetFiles(box).Any(), "mail sent")

        ' A plain file at the outbox path makes writing into it fail, which produces the send
        ' error.
        File.WriteAllText(box, "not a folder")
        UI.Expect(UI.Dialog(Of frmEMail)(Sub(f)
                                             f.tTo.Text = "audit@example.com"
                                             f.OK_Button.PerformClick()
                                         End Sub), UI.Msg(MsgBoxResult.Ok))
        UI.Run(Sub() wiz.bMail1.PerformClick())
        ' The error text is not fixed; the test requires only one non-empty message.
        Assert.NotEmpty(Assert.Single(UI.Messages))
        Assert.False(File.Exists(Path.Combine(Path.GetTempPath(), "Pivot Table.xls")), "temporary workbook left")
        ' The blocking file is removed so it does not outlive the test.
        File.Delete(box)
        UI.Run(Sub() wiz.Close())
    End Sub
End Class
