' Keeps the value lists of two pivot filters in step with the value collections ValList1 and
' ValList2, handles the total, comment and settings tabs, and warns when the main form's data has
' changed. Each value collection is picked by filter number, which is the filter combo box's
' SelectedIndex plus one. Within that collection an entry is reached either by 1-based position or
' by the list item's text. Check state and right-click colour choices are written to both the list
' view and the collection. Comments are copied back to the main sheet through dlgSaveComments, and
' the settings are rebuilt with ReInit.
Partial Public Class frmPivotWiz
    Inherits System.Windows.Forms.Form

    '''''''''''''''''''''''''''' Values tab event handlers ''''''''''''''''''''''''''''

    Private Sub bClearAll1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClearAll1.Click
        Dim curFilterN As Integer = cbxFilter1.SelectedIndex + 1
        ' Inner entries are read by 1-based position, so list item i-1 must hold the same value as
        ' entry i; setting Checked also raises ItemCheck, which writes the flag again by item
        ' text.
        For i As Integer = 1 To lvValues1.Items.Count
            lvValues1.Items(i - 1).Checked = False
            ValList1(curFilterN)(i).checked = False '-> lvValues1_ItemCheck() also
        Next

    End Sub

    Private Sub bCheckAll2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bCheckAll2.Click
        Dim curFilterN As Integer = cbxFilter2.SelectedIndex + 1
        ' Same position mapping as the clear loop: for a list of 3 items, entries 1 to 3 are set
        ' to match items 0 to 2.
        For i As Integer = 1 To lvValues2.Items.Count
            lvValues2.Items(i - 1).Checked = True
            ValList2(curFilterN)(i).checked = True '-> lvValues2_ItemCheck() also
        Next

    End Sub

    Private Sub bClearAll2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClearAll2.Click
        Dim curFilterN As Integer = cbxFilter2.SelectedIndex + 1
        For i As Integer = 1 To lvValues2.Items.Count
            lvValues2.Items(i - 1).Checked = False
            ValList2(curFilterN)(i).checked = False '-> lvValues2_ItemCheck() also
        Next

    End Sub

    Private Sub lvValues1_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lvValues1.ItemCheck
        Dim curFilterN As Integer = cbxFilter1.SelectedIndex + 1
        ' The entry is found by the item's text, so value texts must be unique within one filter;
        ' e.NewValue is the pending CheckState, stored before the list view shows it.
        ValList1(curFilterN)(lvValues1.Items(e.Index).Text).checked = e.NewValue

    End Sub

    Private Sub lvValues2_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lvValues2.ItemCheck
        Dim curFilterN As Integer = cbxFilter2.SelectedIndex + 1
        ' Same as filter 1, keyed by the item's text in the current filter's collection.
        ValList2(curFilterN)(lvValues2.Items(e.Index).Text).checked = e.NewValue

    End Sub

    Private Sub lvValues1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvValues1.MouseUp
        If lvValues1.SelectedItems.Count = 0 Then Exit Sub
        Dim curFilterN As Integer = cbxFilter1.SelectedIndex + 1
        ' Only a right-click on a checked selected item opens the colour dialog; unchecked values
        ' keep their colour.
        If e.Button = MouseButtons.Right And lvValues1.SelectedItems(0).Checked Then
            ' Presetting the dialog with the current colour means OK without a change stores the
            ' same colour.
            dlgColor.Color = lvValues1.SelectedItems(0).BackColor
            If dlgColor.ShowDialog = DialogResult.OK Then
                lvValues1.SelectedItems(0).BackColor = dlgColor.Color
                ' The colour is stored with the value's entry, next to its check state, keyed by
                ' item text.
                ValList1(curFilterN)(lvValues1.SelectedItems(0).Text).clr = dlgColor.Color
            End If
        End If

    End Sub

    Private Sub lvValues2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvValues2.MouseUp
        If lvValues2.SelectedItems.Count = 0 Then Exit Sub
        Dim curFilterN As Integer = cbxFilter2.SelectedIndex + 1
        If e.Button = MouseButtons.Right And lvValues2.SelectedItems(0).Checked Then
            dlgColor.Color = lvValues2.SelectedItems(0).BackColor
            If dlgColor.ShowDialog = DialogResult.OK Then
                lvValues2.SelectedItems(0).BackColor = dlgColor.Color
                ValList2(curFilterN)(lvValues2.SelectedItems(0).Text).clr = dlgColor.Color
            End If
        End If

    End Sub

    '''''''''''''''''''''''''''' Total tabs ''''''''''''''''''''''''''''

    Private Sub tc1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tc1.SelectedIndexChanged
        If tc1.SelectedIndex = 0 Then
            ' Either rebuild flag means the main data changed after these settings were loaded, so
            ' going back to the first tab warns the user.
            If bPvtRebuildRequest1 Or bPvtRebuildRequest2 Then MsgBox("The data on the main form has been changed." + vbCrLf + vbCrLf + "The pivot table settings have not been refreshed " + vbCrLf + _
                "with the new changes and may be inconsistent." + vbCrLf + vbCrLf + "Use <Update Settings> button to reload correct filter values")
            lvValues1.Refresh()
            lvValues2.Refresh()
        End If

    End Sub

    Private Sub cbxTotal1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxTotal1.SelectedIndexChanged
        ' The label shows whatever CalculateTotal returns for the spreadsheet and the chosen total
        ' type.
        lResult1.Text = CalculateTotal(AxSpreadsheet1, cbxTotal1.SelectedIndex)

    End Sub

    '''''''''''''''''''''''''''' Comment tab ''''''''''''''''''''''''''''
    Private Sub bCopyComments_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bCopyComments.Click
        ' Only when a rebuild is pending does the user have to confirm; a No answer leaves the
        ' sheet untouched.
        If bPvtRebuildRequest1 Or bPvtRebuildRequest2 Then
            If MsgBox("The data on the main form has been changed." + vbCrLf + "Saving comments may cause errors!" + vbCrLf + vbCrLf + _
            "Do you want to continue?", MsgBoxStyle.YesNo, "Warning") <> MsgBoxResult.Yes Then Exit Sub
        End If

        Dim NewColName As String = ""
        With dlgSaveComments
            .cbxColumns.Items.Clear()
            .cbxColumns.Items.Add("(New Column)")
            .cbxColumns.SelectedIndex = 0 ' "(New Column)" runs textbox.validate
            .tNewColName.Text = AxSpreadsheet1.ActiveSheet.Cells(1, CommentColN).Text ' Also runs .validate
            .tNewColName.Enabled = True
            ' Item 0 is "(New Column)", so combo index i points at main-sheet column i, taken from
            ' the header text in row 1.
            For i As Integer = 1 To xls1.ActiveSheet.UsedRange.Columns.Count
                .cbxColumns.Items.Add(xls1.ActiveSheet.Cells(1, i).Text)
            Next
            If .ShowDialog() = DialogResult.OK Then
                Dim toCol As Integer
                Dim MakeNewCol As Boolean
                If .cbxColumns.SelectedIndex = 0 Then
                    ' A new column goes right after the used range: with 5 used columns the
                    ' comments go to column 6.
                    toCol = xls1.ActiveSheet.UsedRange.Columns.Count + 1
                    MakeNewCol = True
                    ' An empty name falls back to the comment column's own header text.
                    NewColName = IIf(.tNewColName.Text = "", AxSpreadsheet1.ActiveSheet.Cells(1, CommentColN).Text, .tNewColName.Text)
                Else
                    ' Picking the third header gives index 3, which is column 3 of the main sheet.
                    toCol = .cbxColumns.SelectedIndex
                    MakeNewCol = False
                End If
                CopyComments(toCol, MakeNewCol, NewColName)
                MsgBox("The comments have been successfully copied to the main form")
            End If
        End With

    End Sub

    Private Sub bUpdateSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bUpdateSettings.Click
        If bPvtRebuildRequest1 Or bPvtRebuildRequest2 Then
            If MsgBox("All the current pivot table settings will be discarded." + vbCrLf + "Do you want to continue?", MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.Yes Then
                ' Settings are discarded only after Yes; otherwise the pending-rebuild flags stay
                ' set.
                ReInit()
            End If

        Else
            MsgBox("There is no need to reload the settings")
        End If

    End Sub
End Class
