' Stand-in for Excel (a host program reached by CreateObject("Excel.Application")): a plain replacement
' that reads and writes workbooks as XML Spreadsheet 2003 whatever the file format code (so saved .xls
' files hold XML Spreadsheet, which Excel opens). It shares the workbook model and XML code of the
' spreadsheet control stand-in (OWC11.Workbook).

Namespace Excel

    <ProgId("Excel.Application")>
    Public Class Application
        Public DisplayAlerts As Boolean
        Public ReadOnly Workbooks As New Workbooks

        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        ' Reads an XML Spreadsheet file; a missing file throws.
        Public Function Open(fileName As String) As OWC11.Workbook
            Dim wb As New OWC11.Workbook
            wb.FromXml(File.ReadAllText(fileName))
            wb.FileName = fileName
            Return wb
        End Function
    End Class
End Namespace
