''' <summary>
''' Small sheets made in a test: written as XML Spreadsheet files and loaded through the main
''' window's Open buttons, as a user loads them.
''' </summary>
Public Module Sheets

    ''' <summary>
    ''' Writes a one-sheet workbook; each row is its cells separated by "|", and a cell that parses
    ''' as a number is stored as a Number.
    ''' </summary>
    Public Function MakeFile(name As String, ParamArray rows() As String) As String
        Dim sb As New Text.StringBuilder("<?xml version=""1.0""?><Workbook xmlns=""urn:schemas-microsoft-com:office:spreadsheet"" xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet""><Worksheet ss:Name=""" & name & """><Table>")
        Dim d As Double
        For Each r In rows
            sb.Append("<Row>")
            For Each c In r.Split("|"c)
                If Double.TryParse(c, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then
                    sb.Append("<Cell><Data ss:Type=""Number"">" & c & "</Data></Cell>")
                Else
                    sb.Append("<Cell><Data ss:Type=""String"">" & Security.SecurityElement.Escape(c) & "</Data></Cell>")
                End If
            Next
            sb.Append("</Row>")
        Next
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), name & ".xml")
        IO.File.WriteAllText(path, sb.Append("</Table></Worksheet></Workbook>").ToString())
        Return path
    End Function

    ''' <summary>
    ''' Shows the main window (View All) and loads the two sheets through its Open buttons.
    ''' </summary>
    Public Function LoadMain(sheet1() As String, sheet2() As String) As frmMain
        Dim main = UI.MyForm(Of frmMain)()
        Dim f1 = MakeFile("sheet1", sheet1), f2 = MakeFile("sheet2", sheet2)
        UI.Run(Sub()
                   ' A window a failed test left open would change what this test sees.
                   For Each f In Application.OpenForms.Cast(Of Form).Where(Function(o) o IsNot main).ToArray()
                       f.Close()
                   Next
                   main.Show()
                   main.rbViewAll.Checked = True
               End Sub)
        UI.Expect(UI.File(f1))
        UI.Run(Sub() main.bOpen1.PerformClick())
        UI.Expect(UI.File(f2))
        UI.Run(Sub() main.bOpen2.PerformClick())
        Return main
    End Function
End Module
