''' <summary>
''' Button handlers that save the spreadsheet control's contents to a user-chosen file, staging
''' through a temporary .xml file beside the target, or print the sheet.
''' </summary>
Public Class frmNameLog

    Private Sub bSave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave1.Click
        Dim sFileNameOnly As String = ""
        Dim sFilePathOnly As String = ""
        Dim sExtension As String = ""

        If dlgSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim sTempWorkbook As String

            ParseFileName(dlgSave.FileName, sFilePathOnly, sFileNameOnly, sExtension)

            ' The temporary path is built from the parsed folder and base name with an .xml
            ' extension.
            sTempWorkbook = sFilePathOnly & sFileNameOnly & ".xml"
            ' Both the target and any leftover temporary file are removed before saving.
            DeleteFileName(dlgSave.FileName)
            DeleteFileName(sTempWorkbook)
            If SaveExcelWorkbook(AxSpreadsheet1, sTempWorkbook, dlgSave.FileName, -4143) Then
                MsgBox("The log has been saved")
            Else
                MsgBox("Error saving file" & vbCrLf & dlgSave.FileName)
            End If
            ' The temporary file is deleted whether or not the save succeeded.
            DeleteFileName(sTempWorkbook)
        End If

    End Sub

    Private Sub bPrint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bPrint1.Click

        PrintSheet(AxSpreadsheet1)

    End Sub
End Class
