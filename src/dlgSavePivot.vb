' Collects where a pivot table should be saved and under what worksheet name, and exposes both
' through shared fields that callers read after the dialog returns OK. Each radio-button handler
' stores its destination code in iIdx and enables the name box for every destination except a new
' workbook. Load resets the name and the choice, then trims ax1 to its first worksheet, which OK
' uses to test the typed name.
Imports System.Windows.Forms

Public Class dlgSavePivot

    ''' <summary>
    ''' Set only when OK succeeds; Load resets it to "Pivot Table".
    ''' </summary>
    Public Shared sNewSheetName As String
    Public Shared iIdx As Integer ' 0=new workbook; 1=existing workbook; 2=in spreadsheet1 ; 3=in spreadsheet2


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' A name is required only when the destination is not a new workbook (iIdx 0).
        If iIdx > 0 And tWorksheetName.Text = "" Then
            MsgBox("Worksheet name not specified")
        Else
            If iIdx > 0 Then
                ' The name is tested by assigning it to the first worksheet; if that throws, the
                ' dialog stays open. The sheet is then renamed to "_" rather than keeping the
                ' typed name.
                Try
                    ' validate the new worksheet name:
                    ax1.Worksheets(1).Name = tWorksheetName.Text
                    ax1.Worksheets(1).Name = "_"
                Catch ex As Exception
                    MsgBox("Invalid worksheet name!")
                    Exit Sub
                End Try
            End If
            ' For a new workbook the name is stored without that test.
            sNewSheetName = tWorksheetName.Text
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub rbNewWorkbook_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbNewWorkbook.CheckedChanged
        tWorksheetName.Enabled = Not rbNewWorkbook.Checked
        ' This handler also runs when the button is unchecked and sets iIdx to 0 either way, while
        ' the other handlers change iIdx only when their own button becomes checked.
        iIdx = 0
    End Sub

    Private Sub rbExWorkbook_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbExWorkbook.CheckedChanged
        If rbExWorkbook.Checked Then
            tWorksheetName.Enabled = True
            tWorksheetName.Focus()
            iIdx = 1
        End If
    End Sub

    Private Sub rbSpreadsheet1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSpreadsheet1.CheckedChanged
        If rbSpreadsheet1.Checked Then
            tWorksheetName.Enabled = True
            tWorksheetName.Focus()
            iIdx = 2
        End If
    End Sub

    Private Sub rbSpreadsheet2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSpreadsheet2.CheckedChanged
        If rbSpreadsheet2.Checked Then
            tWorksheetName.Enabled = True
            tWorksheetName.Focus()
            iIdx = 3
        End If
    End Sub

    Private Sub dlgSavePivot_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sNewSheetName = "Pivot Table"
        tWorksheetName.Text = sNewSheetName
        rbNewWorkbook.Checked = True
        ' Deletes worksheets from the last one down to index 2, leaving only the first. Counting
        ' downward keeps every remaining index valid; for example, a Count of 3 deletes sheet 3,
        ' then sheet 2.
        iIdx = ax1.Worksheets.Count
        While iIdx >= 2
            ax1.Worksheets(iIdx).Delete()
            iIdx -= 1
        End While
        ' The loop reused iIdx as a counter, so it is reset here to match the new-workbook option
        ' checked above.
        iIdx = 0
    End Sub
End Class
