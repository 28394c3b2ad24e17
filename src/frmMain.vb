''' <summary>
''' The main window: Spreadsheet 1 and 2, their key columns, the matched values and the filters.
''' </summary>
Public Class frmMain

    Private Sub bOpen1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bOpen1.Click
        If OpenSheet(AxSpreadsheet1, cbxCol1) Then bPvtRebuildRequest1 = True
    End Sub

    Private Sub bOpen2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bOpen2.Click
        If OpenSheet(AxSpreadsheet2, cbxCol2) Then bPvtRebuildRequest2 = True
    End Sub

    ''' <summary>
    ''' Loads an XML Spreadsheet file into xls and lists the header texts of its columns in cbx.
    ''' </summary>
    Private Function OpenSheet(ByVal xls As AxOWC11.AxSpreadsheet, ByVal cbx As ComboBox) As Boolean
        If dlgOpen.ShowDialog() <> DialogResult.OK Then Return False
        Try
            xls.XMLData = IO.File.ReadAllText(dlgOpen.FileName)
        Catch ex As Exception
            MsgBox("Error opening file" & vbCrLf & dlgOpen.FileName)
            Return False
        End Try
        cbx.Items.Clear()
        For i As Integer = 1 To xls.ActiveSheet.UsedRange.Columns.Count
            cbx.Items.Add(xls.ActiveSheet.Cells(1, i).Text)
        Next
        ' Selecting the first column rebuilds the matched values and filters both sheets.
        If cbx.Items.Count > 0 Then cbx.SelectedIndex = 0
        FilterSheets()
        bPivot.Enabled = cbxCol1.Items.Count > 0 And cbxCol2.Items.Count > 0
        bNames.Enabled = bPivot.Enabled
        Return True
    End Function

    ''' <summary>
    ''' n counts the visible rows of xls with the header.
    ''' </summary>
    Public Sub SetRowCnt(ByVal xls As AxOWC11.AxSpreadsheet, ByVal lbl As Label, ByVal n As Integer)
        lbl.Text = "Rows: " & (n - 1) & " of " & (xls.ActiveSheet.UsedRange.Rows.Count - 1)
    End Sub

    ''' <summary>
    ''' Lists the values of column cbxCol1 in Spreadsheet 1 that also stand in column cbxCol2 of
    ''' Spreadsheet 2, trimmed and in any case.
    ''' </summary>
    Private Sub BuildValues()
        Dim s As String
        Dim Found As New Collection
        Dim Listed As New Collection

        cbxValues.Items.Clear()
        If cbxCol1.SelectedIndex >= 0 And cbxCol2.SelectedIndex >= 0 Then
            ' Collection keys ignore case.
            For r As Integer = 2 To AxSpreadsheet2.ActiveSheet.UsedRange.Rows.Count
                s = AxSpreadsheet2.ActiveSheet.Cells(r, cbxCol2.SelectedIndex + 1).Text.Trim
                If s <> "" AndAlso Not Found.Contains(s) Then Found.Add(s, s)
            Next
            For r As Integer = 2 To AxSpreadsheet1.ActiveSheet.UsedRange.Rows.Count
                s = AxSpreadsheet1.ActiveSheet.Cells(r, cbxCol1.SelectedIndex + 1).Text.Trim
                If Found.Contains(s) AndAlso Not Listed.Contains(s) Then
                    Listed.Add(s, s)
                    cbxValues.Items.Add(s)
                End If
            Next
        End If
        If rbMatched.Checked Then FilterSheets()
    End Sub

    Private Sub FilterSheets()
        FilterSheet(AxSpreadsheet1, cbxCol1.SelectedIndex + 1, lRows1)
        FilterSheet(AxSpreadsheet2, cbxCol2.SelectedIndex + 1, lRows2)
    End Sub

    ''' <summary>
    ''' View All shows every row; Matched only the rows whose column c holds the selected value.
    ''' </summary>
    Private Sub FilterSheet(ByVal xls As AxOWC11.AxSpreadsheet, ByVal c As Integer, ByVal lbl As Label)
        Dim n As Integer = 1
        Dim w As String = cbxValues.Text.Trim.ToUpper
        Dim rows As Integer = xls.ActiveSheet.UsedRange.Rows.Count

        If c < 1 Then Exit Sub
        If pbCurrentPB IsNot Nothing Then
            pbCurrentPB.Value = 0
            pbCurrentPB.Maximum = rows - 1
        End If
        xls.ScreenUpdating = False
        For r As Integer = 2 To rows
            xls.ActiveSheet.Rows(r).Hidden = rbMatched.Checked AndAlso xls.ActiveSheet.Cells(r, c).Text.Trim.ToUpper <> w
            If Not xls.ActiveSheet.Rows(r).Hidden Then n += 1
            If pbCurrentPB IsNot Nothing Then pbCurrentPB.Value += 1
        Next
        xls.ScreenUpdating = True
        SetRowCnt(xls, lbl, n)
    End Sub

    Private Sub cbxCol_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxCol1.SelectedIndexChanged, cbxCol2.SelectedIndexChanged
        BuildValues()
    End Sub

    Private Sub cbxValues_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxValues.SelectedIndexChanged
        If rbMatched.Checked Then FilterSheets()
    End Sub

    Private Sub rb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbViewAll.CheckedChanged, rbMatched.CheckedChanged
        ' Both buttons raise this on a change; only the one that became checked filters.
        If sender.Checked Then FilterSheets()
    End Sub

    Private Sub bPivot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bPivot.Click
        frmPivotWiz.xls1 = AxSpreadsheet1
        frmPivotWiz.xls2 = AxSpreadsheet2
        frmPivotWiz.xlColList1 = cbxCol1
        frmPivotWiz.xlColList2 = cbxCol2
        frmPivotWiz.Show()
    End Sub

    Private Sub bNames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bNames.Click
        Dim f As New frmNames
        f.xls1 = AxSpreadsheet1
        f.xls2 = AxSpreadsheet2
        f.ShowDialog()
        f.Dispose()
        ' The tool may have changed the sheets.
        BuildValues()
    End Sub
End Class
