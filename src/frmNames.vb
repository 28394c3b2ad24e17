' Lets the user pick a column in each of two spreadsheet controls, list the distinct values of the
' first, find close values in the second, and enter replacements for both. FillGrid1 fills rs1
' (shown in dbg1) with one row per distinct value and a group number, and bFind passes the
' selected row to FillGrid2, which fills rs2 (shown in dbg2). tMainValue holds a scratch value
' that is copied from and into the grids' replacement column. The update buttons call ClearLog and
' then UpdateSpreadsheet, which hands the filled replacements to ReplaceValueList, records each
' old and new pair in frmNameLog's sheet, and refills the grids before the log is shown.
Imports OWC11

Public Class frmNames
    Public xls1 As AxOWC11.AxSpreadsheet
    Public xls2 As AxOWC11.AxSpreadsheet

    ''' <summary>
    ''' Holds one set of already listed values per column, keyed by cell text. Load creates slots 1
    ''' up to the item count of frmMain.cbxCol1, which matches the SelectedIndex + 1 column numbers;
    ''' slot 0 is unused.
    ''' </summary>
    Private ValList1(256) As Collection
    ''' <summary>
    ''' Holds the last group number given to an rs1 row; it is reset on each refill, so numbers run
    ''' 1, 2, 3 in sheet order.
    ''' </summary>
    Private MaxGroupID As Integer

    ''' <summary>
    ''' Checks whether a value is already in the 2nd grid list
    ''' </summary>
    ''' <param name="What">Value to check</param>
    ''' <returns>True if Value is already in the list, otherwise False</returns>
    ''' <remarks></remarks>
    Private Function InList2(ByVal What As String) As Boolean
        ' Nothing returns the default False.
        If What Is Nothing Then Exit Function
        ' Res stays True until a match is found, and the first match ends the loop, so the result
        ' is its negation. Both sides are trimmed: with "Smith" listed, "  Smith " returns True.
        Dim Res As Boolean = True
        Dim r As Integer = 0
        Dim c As Integer = dbg2.RowCount
        Dim s As String = What.Trim

        Do While r < c And Res
            If dbg2.Rows(r).Cells(1).Value.Trim = s Then Res = False
            r = r + 1
        Loop

        Return Not Res
    End Function

    ''' <summary>
    ''' Copies each dbg row whose replacement is not blank into the next free row of Vals, so the
    ''' used rows are packed at the front; Vals needs at least dbg.RowCount rows. Column 0 gets the
    ''' upper-cased old value, 1 the replacement and 2 the old value as shown, all trimmed. With
    ''' three grid rows and only the second filled, that row goes to Vals(0, *) and 1 is returned.
    ''' </summary>
    Private Function BuildValuesToUpdate(ByVal dbg As DataGridView, ByRef Vals(,) As String) As Integer
        Dim r As Integer = 0
        For i As Integer = 0 To dbg.RowCount - 1
            If Not String.IsNullOrEmpty(dbg.Rows(i).Cells(2).Value.Trim) Then
                Vals(r, 0) = dbg.Rows(i).Cells(1).Value.Trim.ToUpper
                Vals(r, 1) = dbg.Rows(i).Cells(2).Value.Trim
                Vals(r, 2) = dbg.Rows(i).Cells(1).Value.Trim

                r = r + 1
            End If
        Next
        Return r
    End Function

    Private Sub frmNames_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim c As Integer = cbxCol1.Items.Count

        ' Indexes 1 to c are the collections Load created, one per column item.
        For i As Integer = 1 To c
            ValList1(i).Clear()
            ValList1(i) = Nothing
        Next

        GC.Collect()
    End Sub

    Private Sub frmNames_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Column 0 holds the hidden group number, column 1 the read-only sheet value and column 2
        ' the editable replacement; the code reads cells by these positions throughout.
        With dbg1
            .DataSource = rs1
            .Columns(0).Visible = False

            .Columns(1).HeaderCell.Value = "Spreadsheet 1 Value"
            .Columns(1).ReadOnly = True

            .Columns(2).HeaderCell.Value = "Replace with"

            .Refresh()
        End With

        With dbg2
            .DataSource = rs2
            .Columns(0).Visible = False

            .Columns(1).HeaderCell.Value = "Spreadsheet 2 Values"
            .Columns(1).ReadOnly = True

            .Columns(2).HeaderCell.Value = "Replace with"
            .Refresh()
        End With

        With frmMain.cbxCol1
            For i As Integer = 0 To .Items.Count - 1
                Me.cbxCol1.Items.Add(.Items(i))
                ' Collection i + 1 serves column i + 1, the number FillGrid1 derives from
                ' SelectedIndex + 1.
                ValList1(i + 1) = New Microsoft.VisualBasic.Collection
            Next

            ' Setting SelectedIndex raises SelectedIndexChanged, which runs FillGrid1 during Load,
            ' so xls1 and the collections above must already be in place.
            If Me.cbxCol1.Items.Count > 0 Then Me.cbxCol1.SelectedIndex = 0
        End With

        With frmMain.cbxCol2
            For i As Integer = 0 To .Items.Count - 1
                Me.cbxCol2.Items.Add(.Items(i))
            Next

            If Me.cbxCol2.Items.Count > 0 Then Me.cbxCol2.SelectedIndex = 0
        End With

        MaxGroupID = 0

    End Sub

    Private Sub frmNames_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' With a form 764 wide, each grid is 600 wide and the four value columns each get (600 -
        ' 24) / 2 = 288.
        dbg1.Width = Me.Width - 164
        dbg1.Height = Me.ClientRectangle.Height - dbg2.Height - dbg1.Top - tMainValue.Height - 28
        dbg2.Width = Me.Width - 164

        tMainValue.Top = dbg1.Top + dbg1.Height + 8
        lSelectedValue.Top = tMainValue.Top + 3

        Dim w As Integer = ((dbg1.Width - 24) / 2)
        dbg1.Columns(1).Width = w
        dbg1.Columns(2).Width = w
        dbg2.Columns(1).Width = w
        dbg2.Columns(2).Width = w

        ' CurrentRow is Nothing when dbg1 has no rows; the exception is ignored and the text is
        ' left as it was.
        Try
            tMainValue.Text = dbg1.CurrentRow.Cells(1).Value
        Catch ex As Exception
        End Try

    End Sub

    Private Sub FillGrid1()
        Dim CV As mdlCommon.CChecked
        Dim NewRow As DataRow
        Dim TopCol As Integer
        Dim r As Integer
        Dim sKey As String
        Dim s As String

        ' With no column chosen, both grids keep their content.
        If cbxCol1.SelectedIndex < 0 Then Exit Sub

        TopCol = cbxCol1.SelectedIndex + 1

        For i As Integer = 1 To 255
            ValList1(TopCol).Clear()
        Next

        ' rs2 is emptied too, because its rows carry group numbers from the list being rebuilt.
        rs1.Clear()
        rs2.Clear()
        MaxGroupID = 0

        ProgressBar1.Maximum = xls1.ActiveSheet.UsedRange.Rows.Count
        ProgressBar1.Visible = True

        ' Row 1 is skipped as the header, and hidden rows are ignored.
        For r = 2 To xls1.ActiveSheet.UsedRange.Rows.Count
            ProgressBar1.Value = r
            If Not xls1.ActiveSheet.Rows(r).Hidden Then
                s = xls1.ActiveSheet.Cells(r, TopCol).Text
                sKey = s

                ' All blank cells share one key, so they give a single row whose shown value stays
                ' empty.
                If sKey = "" Then sKey = "<EMPTY>"

                ' Only the first occurrence of a value adds a row; a second "Smith" further down
                ' is skipped.
                If Not ValList1(TopCol).Contains(sKey) Then
                    CV = New mdlCommon.CChecked
                    CV.checked = True
                    CV.val = s
                    ValList1(TopCol).Add(CV, sKey)

                    MaxGroupID = MaxGroupID + 1
                    NewRow = rs1.Rows.Add()

                    NewRow(0) = MaxGroupID
                    NewRow(1) = s
                    NewRow(2) = ""
                End If
            End If
        Next

        ' Rows are numbered in sheet order but shown sorted by the s_value column.
        rs1.DefaultView.Sort = "s_value Asc"

        dbg1.Refresh()
        ProgressBar1.Visible = False

    End Sub

    ''' <summary>
    ''' Lists visible values of the chosen xls2 column whose StrCompare score against sWhat is below
    ''' 7, each tagged with the iGroupID of the dbg1 row.
    ''' </summary>
    Private Sub FillGrid2(ByVal iGroupID As Integer, ByVal sWhat As String)
        Dim NewRow As DataRow
        Dim TopCol As Integer = cbxCol2.SelectedIndex + 1
        Dim LastRow As Integer = xls2.ActiveSheet.UsedRange.Rows.Count
        Dim r As Integer

        ' With no column chosen, or with only a header row, rs2 keeps its rows.
        If TopCol < 1 Or LastRow < 2 Then Exit Sub

        ProgressBar1.Maximum = LastRow
        ProgressBar1.Visible = True

        rs2.Clear()

        For r = 2 To LastRow
            ProgressBar1.Value = r
            If Not xls2.ActiveSheet.Rows(r).Hidden Then
                Dim s As String = xls2.ActiveSheet.Cells(r, TopCol).Text

                ' InList2 scans dbg2, which shows rs2, so a value added earlier in this pass is
                ' not added again.
                If StrCompare(sWhat, s) < 7 AndAlso Not InList2(s) Then
                    NewRow = rs2.Rows.Add()
                    NewRow(0) = iGroupID
                    NewRow(1) = s
                    NewRow(2) = ""
                End If
            End If
        Next

        ProgressBar1.Visible = False
        tMainValue.Text = sWhat
    End Sub

    Private Sub cbxCol1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxCol1.SelectedIndexChanged
        FillGrid1()
    End Sub

    Private Sub bFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bFind.Click
        If dbg1.CurrentRow Is Nothing Then Exit Sub
        ' Passes the hidden group number and the shown value of the current dbg1 row.
        FillGrid2(dbg1.CurrentRow.Cells(0).Value, dbg1.CurrentRow.Cells(1).Value)
    End Sub

    Private Sub bSetEtalon1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bSetEtalon1.Click
        If dbg1.CurrentRow Is Nothing Then Exit Sub
        tMainValue.Text = dbg1.CurrentRow.Cells(1).Value

    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        If dbg1.CurrentRow Is Nothing Then Exit Sub
        ' UpdateSpreadsheet only acts on rows whose replacement column is not blank.
        dbg1.CurrentRow.Cells(2).Value = tMainValue.Text
    End Sub

    Private Sub bUpdate1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bUpdate1.Click
        ClearLog()
        UpdateSpreadsheet(1, False, False)
        frmNameLog.ShowDialog()
    End Sub

    Private Sub bSetEtalon2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bSetEtalon2.Click
        If dbg2.CurrentRow Is Nothing Then Exit Sub
        tMainValue.Text = dbg2.CurrentRow.Cells(1).Value
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        If dbg2.CurrentRow Is Nothing Then Exit Sub
        dbg2.CurrentRow.Cells(2).Value = tMainValue.Text
    End Sub

    Private Sub bUpdate2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bUpdate2.Click
        ClearLog()
        UpdateSpreadsheet(2, False, False)
        frmNameLog.ShowDialog()
    End Sub

    Private Sub dbg1_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dbg1.CellEnter
        Try
            ' Any failure reading the cell leaves the text unchanged.
            tMainValue.Text = dbg1.Rows(e.RowIndex).Cells(1).Value
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' SheetNo selects spreadsheet 1 or 2. bSilent skips the confirmation. bForBoth skips refilling the
    ''' grids so the caller refills them once after both updates. Returns True when the sheet was
    ''' updated.
    ''' </summary>
    Private Function UpdateSpreadsheet(ByVal SheetNo As Integer, ByVal bSilent As Boolean, ByVal bForBoth As Boolean) As Boolean
        Dim rCol As Integer
        Dim cbx As ComboBox
        Dim dbg As DataGridView
        Dim xls As AxOWC11.AxSpreadsheet
        Dim c As Integer
        Dim r As Integer
        Dim v(,) As String

        If SheetNo = 1 Then
            cbx = cbxCol1
            dbg = dbg1
            xls = xls1
        Else
            cbx = cbxCol2
            dbg = dbg2
            xls = xls2
        End If

        If cbx.SelectedIndex < 0 Then Exit Function

        ' Sized to one row per grid row, the most BuildValuesToUpdate can fill; c tells how many
        ' rows are used.
        ReDim v(dbg.RowCount - 1, 2)

        c = BuildValuesToUpdate(dbg, v)
        If c = 0 Then
            ' Shown even when bSilent is set, and the function then returns False.
            MsgBox("No data to update")
            Exit Function
        End If

        If Not bSilent Then
            If SheetNo = 1 Then
                If MsgBox("All data in both grids in the current window will be updated." & vbNewLine & vbNewLine & "Do you want to countinue?", MsgBoxStyle.YesNo, "Replace Names") <> MsgBoxResult.Yes Then
                    Exit Function
                End If
            ElseIf SheetNo = 2 Then
                If MsgBox("All data in the grid will be updated." & vbNewLine & vbNewLine & "Do you want to countinue?", MsgBoxStyle.YesNo, "Replace Names") <> MsgBoxResult.Yes Then
                    Exit Function
                End If
            End If
        End If

        ' Only the first c rows of v hold data. The column number is the combo index plus one, as
        ' in FillGrid1.
        ReplaceValueList(xls, cbx.SelectedIndex + 1, c, v)

        ' Sheet 1 pairs go to log columns 1 and 2 and sheet 2 pairs to columns 3 and 4, matching
        ' ClearLog's headers. With c = 2, the pairs land in rows 2 and 3.
        rCol = IIf(SheetNo = 1, 1, 3)
        For r = 1 To c
            frmNameLog.AxSpreadsheet1.ActiveSheet.Cells(r + 1, rCol).Value = v(r - 1, 2)
            frmNameLog.AxSpreadsheet1.ActiveSheet.Cells(r + 1, rCol + 1).Value = v(r - 1, 1)
        Next

        ' An update of sheet 1 changes its distinct values, so rs1 is rebuilt; FillGrid1 also
        ' empties rs2, and FillGrid2 then rescans xls2 for the current dbg1 row.
        If Not bForBoth Then
            If SheetNo = 1 Then
                FillGrid1()
            End If

            If Not dbg1.CurrentRow Is Nothing Then
                FillGrid2(dbg1.CurrentRow.Cells(0).Value, dbg1.CurrentRow.Cells(1).Value)
            End If

        End If

        Return True
    End Function

    Private Sub bUpdateBoth_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bUpdateBoth.Click
        ClearLog()
        ' Runs silently because the spreadsheet 1 prompt already covered both grids, and only if
        ' spreadsheet 1 was updated.
        If UpdateSpreadsheet(1, False, True) Then UpdateSpreadsheet(2, True, True)

        ' The grids are refilled once here, because both calls passed bForBoth.
        FillGrid1()

        If Not dbg1.CurrentRow Is Nothing Then
            FillGrid2(dbg1.CurrentRow.Cells(0).Value, dbg1.CurrentRow.Cells(1).Value)
        End If

        frmNameLog.ShowDialog()

    End Sub

    Private Function ClearLog() As Boolean
        Dim CurrentCol As Integer
        Dim sHeader As String

        Try
            With frmNameLog.AxSpreadsheet1
                'Clear any other existing worksheets (set to 1)
                Dim sheetCount As Integer = .Worksheets.Count

                ' Sheets are deleted from the last one down so the remaining indexes stay valid,
                ' leaving only sheet 1.
                For i As Integer = sheetCount To 2 Step -1
                    .Worksheets(i).Delete()
                Next

                'Clear the contents of the first sheet
                .ActiveSheet.UsedRange.Clear()
                .ActiveSheet.Name = "Names Change Log"

                For i As Integer = 1 To 4
                    .ActiveSheet.Columns(i).ColumnWidth = 18
                    .ActiveSheet.Cells(1, i).Font.Bold = True
                Next

                'Populate column headings
                CurrentCol = cbxCol1.SelectedIndex + 1
                ' The headers come from row 1 of the chosen columns in frmMain's spreadsheets.
                sHeader = frmMain.AxSpreadsheet1.Cells(1, CurrentCol).Text
                .ActiveSheet.Cells(1, 1).Value = sHeader & " (Old)"
                .ActiveSheet.Cells(1, 2).Value = sHeader & " (New)"

                CurrentCol = cbxCol2.SelectedIndex + 1
                sHeader = frmMain.AxSpreadsheet2.Cells(1, CurrentCol).Text
                .ActiveSheet.Cells(1, 3).Value = sHeader & " (Old)"
                .ActiveSheet.Cells(1, 4).Value = sHeader & " (New)"

            End With

            Return True
        Catch ex As Exception
            ' Any failure is reported and returns False, and the log may then be only partly
            ' reset.
            MsgBox(ex.Message)
            Return False
        End Try
    End Function
End Class
