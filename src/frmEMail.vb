''' <summary>
''' Confirms the e-mail dialog: OK returns DialogResult.OK only when the To box holds non-blank
''' text, otherwise it warns and stays open, and Cancel returns DialogResult.Cancel.
''' </summary>
Public Class frmEMail

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If tTo.Text.Trim = "" Then
            MsgBox("E-mail address not specified")
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
