''' <summary>
''' Dialog whose OK and Cancel buttons set DialogResult and then close, so the caller can read which
''' was pressed; the column combo controls whether a new column name can be typed.
''' </summary>
Public Class dlgSaveComments

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cbxColumns_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxColumns.SelectedIndexChanged
        ' Only index 0 enables the name box; any other entry, or no selection (-1), disables it.
        tNewColName.Enabled = (cbxColumns.SelectedIndex = 0)
    End Sub
End Class
