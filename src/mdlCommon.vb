''' <summary>
''' Types, state and procedures shared by the forms.
''' </summary>
Module mdlCommon

    ''' <summary>
    ''' One distinct value of a column: checked includes its rows, clr colours its group.
    ''' </summary>
    Public Class CChecked
        Public checked As Boolean
        Public val As String
        Public clr As Color
    End Class

    ''' <summary>
    ''' One pivot group. flag 1 means sheet1 only, 3 means also found in sheet2.
    ''' </summary>
    Public Class CGroupRecord
        Public flag As Integer
        Public name As String
        Public clr1 As Color
        Public multi1 As Boolean
        Public clr2 As Color
        Public multi2 As Boolean
        Public tot1 As Double
        Public tot2 As Double
    End Class

    Public DefaultGroupColor As Color = Color.White
    ''' <summary>
    ''' Set when the data of main sheet 1 or 2 changes, so the pivot wizard warns.
    ''' </summary>
    Public bPvtRebuildRequest1 As Boolean
    Public bPvtRebuildRequest2 As Boolean
    ''' <summary>
    ''' Progress bar the main window steps while it filters, when set.
    ''' </summary>
    Public pbCurrentPB As ProgressBar
    ''' <summary>
    ''' Grid tables of the names tool: group ID, value, replacement.
    ''' </summary>
    Public rs1 As DataTable = NewNamesTable()
    Public rs2 As DataTable = NewNamesTable()

    Private Function NewNamesTable() As DataTable
        NewNamesTable = New DataTable
        NewNamesTable.Columns.Add("group_id", GetType(Integer))
        NewNamesTable.Columns.Add("s_value", GetType(String))
        NewNamesTable.Columns.Add("s_replace", GetType(String))
    End Function

    ''' <summary>
    ''' Splits a full path into its folder (with the trailing separator), name and extension.
    ''' </summary>
    Public Sub ParseFileName(ByVal sPath As String, ByRef sFolder As String, ByRef sName As String, ByRef sExtension As String)
        sFolder = IO.Path.GetDirectoryName(sPath) & IO.Path.DirectorySeparatorChar
        sName = IO.Path.GetFileNameWithoutExtension(sPath)
        sExtension = IO.Path.GetExtension(sPath)
    End Sub

    Public Sub DeleteFileName(ByVal sPath As String)
        If IO.File.Exists(sPath) Then IO.File.Delete(sPath)
    End Sub

    ''' <summary>
    ''' Writes the workbook of xls to sTmpName as XML Spreadsheet, then lets Excel save it as
    ''' sFileName in iFormat. Returns False on any error.
    ''' </summary>
    Public Function SaveExcelWorkbook(ByVal xls As AxOWC11.AxSpreadsheet, ByVal sTmpName As String, ByVal sFileName As String, ByVal iFormat As Integer) As Boolean
        Dim xl As Object = Nothing
        Try
            IO.File.WriteAllText(sTmpName, xls.XMLData)
            xl = CreateObject("Excel.Application")
            xl.DisplayAlerts = False
            Dim wb As Object = xl.Workbooks.Open(sTmpName)
            wb.SaveAs(sFileName, iFormat)
            wb.Close(False)
            Return True
        Catch ex As Exception
            Return False
        Finally
            If xl IsNot Nothing Then xl.Quit()
        End Try
    End Function

    ''' <summary>
    ''' Adds the active sheet of xls to the existing workbook sFileName as its last sheet.
    ''' </summary>
    Public Function SaveWorksheetToWorkbook(ByVal xls As AxOWC11.AxSpreadsheet, ByVal sFileName As String, ByVal sSheetName As String) As Boolean
        Dim xl As Object = Nothing
        Try
            xl = CreateObject("Excel.Application")
            xl.DisplayAlerts = False
            Dim wb As Object = xl.Workbooks.Open(sFileName)
            Dim ws As Object = wb.Worksheets.Add(Nothing, wb.Worksheets(wb.Worksheets.Count))
            ws.Name = sSheetName
            CopySheet(xls.ActiveSheet, ws)
            wb.Save()
            wb.Close(False)
            Return True
        Catch ex As Exception
            Return False
        Finally
            If xl IsNot Nothing Then xl.Quit()
        End Try
    End Function

    ''' <summary>
    ''' Adds the active sheet of source to target as its last sheet, named sSheetName.
    ''' </summary>
    Public Function AddToAxSpreadsheet(ByVal source As AxOWC11.AxSpreadsheet, ByVal target As AxOWC11.AxSpreadsheet, ByVal sSheetName As String) As Boolean
        Dim ws As Object = target.Worksheets.Add(Nothing, target.Worksheets(target.Worksheets.Count))
        Try
            ws.Name = sSheetName
        Catch ex As Exception
            ws.Delete()
            Return False
        End Try
        CopySheet(source.ActiveSheet, ws)
        Return True
    End Function

    ''' <summary>
    ''' Copies the values and formats of the used range of one sheet into another.
    ''' </summary>
    Private Sub CopySheet(ByVal src As Object, ByVal dst As Object)
        Dim r, c As Integer
        For c = 1 To src.UsedRange.Columns.Count
            dst.Columns(c).ColumnWidth = src.Columns(c).ColumnWidth
            For r = 1 To src.UsedRange.Rows.Count
                With dst.Cells(r, c)
                    .Value = src.Cells(r, c).Value
                    .HorizontalAlignment = src.Cells(r, c).HorizontalAlignment
                    .Interior.Color = src.Cells(r, c).Interior.Color
                    .Font.Bold = src.Cells(r, c).Font.Bold
                End With
            Next
        Next
    End Sub

    ''' <summary>
    ''' Prints the visible used range of the active sheet of xls.
    ''' </summary>
    Public Sub PrintSheet(ByVal xls As AxOWC11.AxSpreadsheet)
        Dim doc As New System.Drawing.Printing.PrintDocument
        Dim dlg As New PrintDialog
        Try
            dlg.Document = doc
            If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
            PrintWs = xls.ActiveSheet
            PrintRow = 1
            doc.DocumentName = PrintWs.Name
            AddHandler doc.PrintPage, AddressOf PrintPage
            doc.Print()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private PrintWs As Object
    Private PrintRow As Integer

    ''' <summary>
    ''' Draws the visible rows from PrintRow down as far as the page holds them.
    ''' </summary>
    Private Sub PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim fnt As New Font("Arial", 9)
        Dim h As Single = fnt.GetHeight(e.Graphics) + 4
        Dim x, w As Single
        Dim y As Single = e.MarginBounds.Top
        Dim c As Integer
        Do While PrintRow <= PrintWs.UsedRange.Rows.Count AndAlso y + h <= e.MarginBounds.Bottom
            If Not PrintWs.Rows(PrintRow).Hidden Then
                x = e.MarginBounds.Left
                For c = 1 To PrintWs.UsedRange.Columns.Count
                    If Not PrintWs.Columns(c).Hidden Then
                        w = PrintWs.Columns(c).ColumnWidth * 8
                        ' Moved there first: Mono's printer graphics place DrawString's point in points, not in 1/100 inch.
                        e.Graphics.TranslateTransform(x, y)
                        e.Graphics.DrawString(PrintWs.Cells(PrintRow, c).Text, fnt, Brushes.Black, 0, 0)
                        e.Graphics.ResetTransform()
                        x += w
                    End If
                Next
                y += h
            End If
            PrintRow += 1
        Loop
        e.HasMorePages = PrintRow <= PrintWs.UsedRange.Rows.Count
    End Sub

    ''' <summary>
    ''' Sends the workbook of xls as an attachment to the address given in frmEMail.
    ''' </summary>
    Public Sub MailSheet(ByVal xls As AxOWC11.AxSpreadsheet, ByVal session As AxMSMAPI.AxMAPISession, ByVal messages As AxMSMAPI.AxMAPIMessages)
        Dim sFile As String = IO.Path.Combine(IO.Path.GetTempPath(), xls.ActiveSheet.Name & ".xls")
        Dim sTmp As String = IO.Path.ChangeExtension(sFile, ".xml")
        Try
            DeleteFileName(sFile)
            If Not SaveExcelWorkbook(xls, sTmp, sFile, -4143) Then Throw New Exception("Error saving file" & vbCrLf & sFile)
            session.SignOn()
            messages.SessionID = session.SessionID
            messages.Compose()
            messages.RecipAddress = frmEMail.tTo.Text
            messages.MsgSubject = frmEMail.tSubject.Text
            messages.MsgNoteText = frmEMail.tMessage.Text
            messages.AttachmentPathName = sFile
            messages.Send(False)
            session.SignOff()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        DeleteFileName(sTmp)
        DeleteFileName(sFile)
    End Sub

    ''' <summary>
    ''' Shows all rows and columns when some are hidden; otherwise hides the selected rows.
    ''' </summary>
    Public Sub DoHideShow(ByVal xls As AxOWC11.AxSpreadsheet)
        Dim i As Integer
        Dim bHidden As Boolean = False
        With xls.ActiveSheet
            For i = 1 To .UsedRange.Rows.Count
                If .Rows(i).Hidden Then bHidden = True
            Next
            For i = 1 To .UsedRange.Columns.Count
                If .Columns(i).Hidden Then bHidden = True
            Next
            If bHidden Then
                .Rows.Hidden = False
                .Columns.Hidden = False
            Else
                For i = xls.Selection.Row To xls.Selection.Row + xls.Selection.Rows.Count - 1
                    .Rows(i).Hidden = True
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Sum, Average, Count, Max or Min (index 0 to 4) of the numeric values in the selection of
    ''' xls, as text; "" for any other index or when there is no value to show.
    ''' </summary>
    Public Function CalculateTotal(ByVal xls As AxOWC11.AxSpreadsheet, ByVal index As Integer) As String
        Dim n As Integer = 0
        Dim sum, mx, mn, v As Double
        For Each cell As Object In xls.Selection.Cells
            If IsNumeric(cell.Value) Then
                v = CDbl(cell.Value)
                If n = 0 OrElse v > mx Then mx = v
                If n = 0 OrElse v < mn Then mn = v
                sum += v
                n += 1
            End If
        Next
        Select Case index
            Case 0
                Return CStr(sum)
            Case 2
                Return CStr(n)
        End Select
        If n = 0 Then Return ""
        Select Case index
            Case 1
                Return CStr(sum / n)
            Case 3
                Return CStr(mx)
            Case 4
                Return CStr(mn)
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Edit distance between the two values, trimmed and upper-cased.
    ''' </summary>
    Public Function StrCompare(ByVal s1 As String, ByVal s2 As String) As Integer
        Dim a As String = s1.Trim.ToUpper
        Dim b As String = s2.Trim.ToUpper
        Dim d(a.Length, b.Length) As Integer
        Dim i, j As Integer
        For i = 0 To a.Length
            d(i, 0) = i
        Next
        For j = 0 To b.Length
            d(0, j) = j
        Next
        For i = 1 To a.Length
            For j = 1 To b.Length
                d(i, j) = Math.Min(Math.Min(d(i - 1, j) + 1, d(i, j - 1) + 1), d(i - 1, j - 1) + If(a(i - 1) = b(j - 1), 0, 1))
            Next
        Next
        Return d(a.Length, b.Length)
    End Function

    ''' <summary>
    ''' In rows 2 and down of column iCol, replaces a value equal to Vals(k, 0) (trimmed, upper-cased)
    ''' with Vals(k, 1), for k from 0 to iCount - 1.
    ''' </summary>
    Public Sub ReplaceValueList(ByVal xls As AxOWC11.AxSpreadsheet, ByVal iCol As Integer, ByVal iCount As Integer, ByVal Vals(,) As String)
        Dim r, k As Integer
        Dim s As String
        Dim bChanged As Boolean = False
        With xls.ActiveSheet
            For r = 2 To .UsedRange.Rows.Count
                s = .Cells(r, iCol).Text.Trim.ToUpper
                For k = 0 To iCount - 1
                    If s = Vals(k, 0) Then
                        .Cells(r, iCol).Value = Vals(k, 1)
                        bChanged = True
                        Exit For
                    End If
                Next
            Next
        End With
        If bChanged Then
            If xls Is frmMain.AxSpreadsheet1 Then bPvtRebuildRequest1 = True
            If xls Is frmMain.AxSpreadsheet2 Then bPvtRebuildRequest2 = True
        End If
    End Sub

End Module
