' Builds and handles the result sheet of the pivot wizard. The build handler turns the group
' records in Groups into one spreadsheet row each, with two totals and optional difference,
' percentage, comment and note columns. The other handlers print, mail or save that sheet, or copy
' it into one of the two source spreadsheets. A double-click on a result row selects that group on
' frmMain and filters rows in xls1 and xls2 through FilterWindow1. bListIsBuilt is cleared by each
' rebuild, so the group list on frmMain is refilled on the next double-click.
Partial Public Class frmPivotWiz
    Inherits System.Windows.Forms.Form

    Private Sub bBuild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bBuild.Click
        Dim Total1, Total2 As Double
        Dim bPercentage As Boolean = (cbxFunction.SelectedIndex = 0)
        Dim r1ColN As Integer
        Dim GroupRecord As CGroupRecord
        Dim r As Integer
        Dim CmnString, Total2Text As String
        Dim bLoadNextGroup As Boolean

        Dim NewSheet As Object
        Dim ShNo As Integer

        ' Either rebuild flag means the wizard settings may be out of date; the user can cancel
        ' before anything on the sheet is replaced.
        If bPvtRebuildRequest1 Or bPvtRebuildRequest2 Then
            If MsgBox("The data on the main form has been changed." & vbCrLf & vbCrLf _
                      & "The pivot table settings have not been refreshed " & vbCrLf _
                      & "with the new changes and may be inconsistent." & vbCrLf & vbCrLf & _
                       "Do you want to continue?", MsgBoxStyle.YesNo, "Warning") <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If

        ' Adds a fresh sheet, then deletes every sheet from the last index down to 2, leaving only
        ' the first sheet, which is then named and activated.
        NewSheet = Me.AxSpreadsheet1.Sheets.Add
        ShNo = AxSpreadsheet1.Sheets.Count
        Do While ShNo >= 2
            AxSpreadsheet1.Worksheets(ShNo).Delete()
            ShNo = ShNo - 1
        Loop
        NewSheet.Name = "Pivot Table"
        NewSheet.Activate()

        InitTitles()

        ProgressBar1.Visible = True
        ' bLoadNextGroup is not changed inside the loop, so a False result from BuildGroups means
        ' no group rows are written at all.
        bLoadNextGroup = BuildGroups(Groups)
        r = 1

        ProgressBar1.Maximum = Groups.Count
        ProgressBar1.Value = 0

        ' Group r is written to sheet row r + 1, leaving row 1 free. The progress bar moves one
        ' step per group, so it fills exactly at Groups.Count.
        Do While r <= Groups.Count And bLoadNextGroup
            GroupRecord = Groups.Item(r)

            ' Columns B and C show "N/A" unless the flag says that side has a total: 1 for column
            ' B only, 2 for column C only, 3 for both.
            CmnString = "N/A"
            Total2Text = "N/A"

            ' Total1 and Total2 are not reset between groups. They are only read under the same flag
            ' test that just set them, or under flag 3, where both were set.
            If GroupRecord.flag = 1 Or GroupRecord.flag = 3 Then Total1 = GroupRecord.tot1
            If bLoadNextGroup And (GroupRecord.flag = 2 Or GroupRecord.flag = 3) Then Total2 = GroupRecord.tot2

            If bLoadNextGroup Then
                AxSpreadsheet1.ActiveSheet.Cells(r + 1, 1).Value = GroupRecord.name
                If GroupRecord.flag = 1 Or GroupRecord.flag = 3 Then CmnString = IIf(bPercentage, Format(Total1, "0.##"), String.Format(Total1, "#"))
                If GroupRecord.flag = 2 Or GroupRecord.flag = 3 Then Total2Text = IIf(bPercentage, Format(Total2, "0.##"), String.Format(Total2, "#"))
                AxSpreadsheet1.ActiveSheet.Cells(r + 1, 2).HorizontalAlignment = -4152
                AxSpreadsheet1.ActiveSheet.Cells(r + 1, 3).HorizontalAlignment = -4152
                AxSpreadsheet1.ActiveSheet.Cells(r + 1, 2).Value = CmnString
                AxSpreadsheet1.ActiveSheet.Cells(r + 1, 3).Value = Total2Text
                If GroupRecord.clr1 <> DefaultGroupColor Then AxSpreadsheet1.ActiveSheet.Cells(r + 1, 2).Interior.Color = RGB(GroupRecord.clr1.R, GroupRecord.clr1.G, GroupRecord.clr1.B)
                If GroupRecord.clr2 <> DefaultGroupColor Then AxSpreadsheet1.ActiveSheet.Cells(r + 1, 3).Interior.Color = RGB(GroupRecord.clr2.R, GroupRecord.clr2.G, GroupRecord.clr2.B)


                ' Optional columns start at column 4 and shift left when earlier ones are off. For
                ' example, with difference and percentage both checked, difference is column 4,
                ' percentage 5, comment 6 and the multiple-conditions note 7.
                r1ColN = 4
                If flDifference.Checked Then
                    AxSpreadsheet1.ActiveSheet.Cells(r + 1, r1ColN).HorizontalAlignment = -4152
                    If GroupRecord.flag = 3 Then     ' Calculate only for matching groups!
                        AxSpreadsheet1.ActiveSheet.Cells(r + 1, r1ColN).Value = IIf(bPercentage, Format(Total2 - Total1, "0.##"), String.Format(Total2 - Total1, "#"))
                    Else
                        AxSpreadsheet1.ActiveSheet.Cells(r + 1, r1ColN).Value = "N/A"
                    End If
                    r1ColN = r1ColN + 1
                End If

                If flPercentage.Checked Then
                    AxSpreadsheet1.ActiveSheet.Cells(r + 1, r1ColN).HorizontalAlignment = -4152
                    ' The zero check keeps the Double division from giving Infinity or NaN. For
                    ' example, Total1 = 200 and Total2 = 250 gives "125%".
                    If GroupRecord.flag = 3 And Total1 <> 0 Then     ' Calculate only for matching groups!
                        AxSpreadsheet1.ActiveSheet.Cells(r + 1, r1ColN).Value = Format(Total2 / Total1 * 100, "0.##") & "%"
                    Else
                        AxSpreadsheet1.ActiveSheet.Cells(r + 1, r1ColN).Value = "N/A"
                    End If
                    r1ColN = r1ColN + 1
                End If

                ' CommentColN keeps the column chosen for the comment, even when the comment
                ' option is off.
                CommentColN = r1ColN
                If flComment.Checked Then
                    If GroupRecord.flag = 3 Then     ' Calculate only for matching groups!
                        ' The sign of Total2 - Total1 picks the text: 250 against 200 gives the
                        ' positive comment, 200 against 250 the negative one, equal totals the
                        ' zero comment.
                        If Total2 - Total1 > 0 Then
                            AxSpreadsheet1.ActiveSheet.Cells(r + 1, r1ColN).Value = tCommentPos.Text
                        ElseIf Total2 - Total1 < 0 Then
                            AxSpreadsheet1.ActiveSheet.Cells(r + 1, r1ColN).Value = tCommentNeg.Text
                        Else
                            AxSpreadsheet1.ActiveSheet.Cells(r + 1, r1ColN).Value = tCommentZero.Text
                        End If
                    Else
                        AxSpreadsheet1.ActiveSheet.Cells(r + 1, r1ColN).Value = tCommentNA.Text
                    End If
                End If

                ' CmnString is reused here for the note about multiple conditions; it is written
                ' one column past the comment column only when at least one flag is set.
                CmnString = ""
                If GroupRecord.multi1 Then
                    CmnString = "Multiple conditions met for Column B"
                    If GroupRecord.multi2 Then CmnString = CmnString & " and Column C"
                ElseIf GroupRecord.multi2 Then
                    CmnString = "Multiple conditions met for Column C"
                End If

                If CmnString <> "" Then AxSpreadsheet1.ActiveSheet.Cells(r + 1, r1ColN + 1).Value = CmnString

            End If

            r = r + 1
            ProgressBar1.Value = ProgressBar1.Value + 1
        Loop
        ProgressBar1.Visible = False
        ' AutoFilter covers the used range, so the title row and every written group row can be
        ' filtered.
        AxSpreadsheet1.ActiveSheet.UsedRange.AutoFilter()
        ' Clearing this flag makes the next double-click rebuild the frmMain value list from the
        ' new Groups.
        bListIsBuilt = False
        tc1.SelectedIndex = 1
    End Sub

    Private Sub bPrint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bPrint1.Click
        PrintSheet(AxSpreadsheet1)
    End Sub

    Private Sub bMail1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bMail1.Click
        frmEMail.Text = "Send Spreadsheet1 via E-mail"
        If frmEMail.ShowDialog() = DialogResult.OK Then MailSheet(AxSpreadsheet1, AxSession1, AxMsg1)
    End Sub

    Private Sub bHideShow1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bHideShow1.Click
        DoHideShow(AxSpreadsheet1)
    End Sub

    ''' <summary>
    ''' ParseFileName fills the three strings from the chosen path. The temporary ".xml" name is
    ''' built from the first two of them.
    ''' </summary>
    Private Sub SaveAsNewWorkbook()
        Dim FileName, FileShortName, Password As String
        FileName = ""
        FileShortName = ""
        Password = ""
        If dlgSave.ShowDialog() = DialogResult.OK Then
            ParseFileName(dlgSave.FileName, FileShortName, FileName, Password)
            Dim TmpName As String = FileShortName & FileName & ".xml"
            ' The target and the temporary file are deleted before saving. The temporary file is
            ' deleted again afterwards, whether or not the save worked.
            DeleteFileName(dlgSave.FileName)
            DeleteFileName(TmpName)
            If SaveExcelWorkbook(AxSpreadsheet1, TmpName, dlgSave.FileName, -4143) Then
                MsgBox("The workbook has been saved")
            Else
                MsgBox("Error saving file" & vbCrLf & dlgSave.FileName)
            End If
            DeleteFileName(TmpName)
        End If
    End Sub

    Private Sub AddToExistingWorkbook(ByVal SheetName As String)
        If dlgSave.ShowDialog() = DialogResult.OK Then
            If SaveWorksheetToWorkbook(AxSpreadsheet1, dlgSave.FileName, SheetName) Then
                MsgBox("The pivot table has been saved successfully")
            Else
                MsgBox("Error saving the pivot table" & vbCrLf & dlgSave.FileName)
            End If
        End If
    End Sub
    ''' <summary>
    ''' iIdx chooses the target: 0 a new workbook, 1 an existing workbook, 2 spreadsheet xls1 and 3
    ''' spreadsheet xls2.
    ''' </summary>
    Private Sub bSave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave1.Click
        If dlgSavePivot.ShowDialog() = DialogResult.OK Then
            Dim SheetName As String = dlgSavePivot.sNewSheetName
            Select Case dlgSavePivot.iIdx
                Case 0
                    SaveAsNewWorkbook()
                Case 1
                    AddToExistingWorkbook(SheetName)
                Case 2, 3
                    Dim ws As AxOWC11.AxSpreadsheet
                    Dim wstitle As String
                    Dim wsname As String
                    ws = IIf(dlgSavePivot.iIdx = 2, xls1, xls2)
                    wstitle = "Spreadsheet " + IIf(dlgSavePivot.iIdx = 2, "1", "2")
                    ' Screen updates are off while the sheet is added. The saved name lets the
                    ' user's active sheet be shown again afterwards.
                    wsname = ws.ActiveSheet.Name            ' Save current active worksheet name
                    ws.ScreenUpdating = False
                    If AddToAxSpreadsheet(AxSpreadsheet1, ws, SheetName) = True Then
                        ' The message reports the name of the last worksheet in ws.
                        MsgBox("Worksheet '" + ws.Worksheets(ws.Sheets.Count).Name + "' successfully added to the " + wstitle)
                    Else
                        MsgBox("Error saving pivot table")
                    End If
                    ws.Worksheets(wsname).Activate()        ' Restore active worksheet
                    ws.ScreenUpdating = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Hides rows of xls whose column cg does not hold What1 or that the ToInclude check for sheet
    ''' SNo rejects. Row 1 is skipped as the header row.
    ''' </summary>
    Public Sub FilterWindow1(ByVal xls As AxOWC11.AxSpreadsheet, ByVal cg As Integer, ByVal What1 As String, ByVal SNo As Integer)
        ' rn starts at 1 to count the header row; each row left visible adds one, and the total is
        ' passed to frmMain.SetRowCnt.
        Dim rn As Integer = 1

        ProgressBar2.Maximum = xls.ActiveSheet.UsedRange.Rows.Count - 1
        ProgressBar2.Value = 0
        ProgressBar2.Visible = True
        Dim r As Integer
        Dim bOk As Boolean
        Dim clrLineColor As System.Drawing.Color
        Dim bMultiple As Boolean
        ' "<EMPTY>" stands for a blank cell. The comparison trims the cell text and ignores case.
        Dim w As String = IIf(What1 = "<EMPTY>", "", What1)
        w = w.ToUpper

        xls.ScreenUpdating = False
        For r = 2 To xls.ActiveSheet.UsedRange.Rows.Count
            ProgressBar2.Value = ProgressBar2.Value + 1
            bOk = (xls.ActiveSheet.Cells(r, cg).Text.Trim.ToUpper = w)
            Dim bIncluded As Boolean = False
            ' The Else belongs to the inner If, so bIncluded stays False when the group does not match.
            If bOk Then If SNo = 1 Then bIncluded = ToInclude1(r, clrLineColor, bMultiple) Else bIncluded = ToInclude2(r, clrLineColor, bMultiple)
            ' Rows that are already hidden are never shown again here, so repeated calls only
            ' narrow the visible set.
            If Not xls.ActiveSheet.Rows(r).Hidden Then xls.ActiveSheet.Rows(r).Hidden = Not (bOk And bIncluded)
            rn = rn + IIf(xls.ActiveSheet.Rows(r).Hidden, 0, 1)
        Next
        ProgressBar2.Visible = False
        xls.ScreenUpdating = True
        frmMain.SetRowCnt(xls, IIf(SNo = 1, frmMain.lRows1, frmMain.lRows2), rn)
    End Sub

    ''' <summary>
    ''' Takes the group name from column A of the double-clicked row and shows that group's rows in
    ''' both source spreadsheets.
    ''' </summary>
    Private Sub AxSpreadsheet1_DblClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxSpreadsheet1.DblClick
        Dim i As Integer
        Dim GroupName As String

        ProgressBar2.Value = 0
        ProgressBar2.Maximum = Groups.Count

        With AxSpreadsheet1
            i = .Selection.Row
            ' A selection outside the used range ends the handler before anything on frmMain
            ' changes.
            If i < 1 Or i > .ActiveSheet.UsedRange.Rows.Count Then Exit Sub
            GroupName = .ActiveSheet.Cells(i, 1).Text
        End With

        xlColList1.SelectedIndex = cbxGroup1.SelectedIndex
        xlColList2.SelectedIndex = cbxGroup2.SelectedIndex

        ' Only groups with flag 3, which have totals on both sides, are offered in frmMain's value
        ' list. The list is rebuilt only after a new build cleared bListIsBuilt.
        If Not bListIsBuilt Then
            frmMain.cbxValues.Items.Clear()
            For i = 1 To Groups.Count
                If Groups(i).flag = 3 Then frmMain.cbxValues.Items.Add(Groups(i).name)
                ProgressBar2.Value = ProgressBar2.Value + 1
            Next
            bListIsBuilt = True
        End If
        ProgressBar2.Visible = False
        ' A blank name selects index 0. Otherwise FindStringExact gives -1 when the name is not in
        ' the list.
        If GroupName.Length < 1 Then
            i = 0
        Else
            i = frmMain.cbxValues.FindStringExact(GroupName)
        End If
        ' pbCurrentPB points at ProgressBar2 only while the frmMain controls below are changed,
        ' and is cleared again before filtering starts.
        pbCurrentPB = ProgressBar2  ' Set global Progress Bar Variable.

        If i >= 0 Then
            frmMain.cbxValues.SelectedIndex = i
            If Not frmMain.rbMatched.Checked Then frmMain.rbMatched.Checked = True
        Else
            frmMain.rbViewAll.Checked = True
            xls1.ActiveSheet.Rows.Hidden = False
            xls2.ActiveSheet.Rows.Hidden = False
        End If

        pbCurrentPB = Nothing       ' Remove global Progress Bar Variable.
        ' The group combo index is zero-based and sheet columns start at 1, hence the + 1.
        FilterWindow1(xls1, cbxGroup1.SelectedIndex + 1, GroupName, 1)
        FilterWindow1(xls2, cbxGroup2.SelectedIndex + 1, GroupName, 2)
        frmMain.Activate()
    End Sub

    Private Sub AxSpreadsheet1_KeyUpEvent(ByVal sender As System.Object, ByVal e As AxOWC11.ISpreadsheetEventSink_KeyUpEvent) Handles AxSpreadsheet1.KeyUpEvent
        ' shift = 2 is the Ctrl modifier, so Ctrl+F opens the find window on this sheet.
        If e.shift = 2 And e.keyCode = Keys.F Then
            frmFind.xlo = AxSpreadsheet1
            frmFind.oSource = Me
            frmFind.What = AxSpreadsheet1.ActiveCell.Text
            frmFind.Show()
        End If
    End Sub


    Private Sub AxSpreadsheet1_SelectionChanging(ByVal sender As System.Object, ByVal e As AxOWC11.ISpreadsheetEventSink_SelectionChangingEvent) Handles AxSpreadsheet1.SelectionChanging
        ' The total label is recalculated on each selection change, with the method chosen in
        ' cbxTotal1.
        lResult1.Text = CalculateTotal(AxSpreadsheet1, cbxTotal1.SelectedIndex)
    End Sub

    Private Sub AxSpreadsheet1_StartEdit(ByVal sender As System.Object, ByVal e As AxOWC11.ISpreadsheetEventSink_StartEditEvent) Handles AxSpreadsheet1.StartEdit
        ' Cancelling every edit keeps the result sheet read-only for the user.
        e.cancel.Value = True
    End Sub

    Private Sub frmPivotWiz_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim h1 As Integer
        ' The two value lists share GroupBox3, each taking half its height. For example, a height
        ' of 400 gives h1 = 200: lvValues1 is 168 high, and lvValues2 starts at 228 and is also
        ' 168 high.
        h1 = GroupBox3.Height \ 2
        Label18.Top = h1 + 9
        cbxFilter2.Top = h1 + 6
        lvValues1.Height = h1 - 32
        lvValues1.Columns(0).Width = lvValues1.Width
        lvValues2.Top = h1 + 28
        lvValues2.Height = h1 - 32
        lvValues2.Columns(0).Width = lvValues2.Width
        bCheckAll2.Top = h1 + 48
        bClearAll2.Top = h1 + 71
        Label17.Top = h1 + 30
        AxSpreadsheet1.Height = pgResult.Height - 52
    End Sub

    Private Sub cbxFilter2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxFilter2.SelectedIndexChanged
        Dim l As System.Windows.Forms.ListViewItem
        Dim iCBIdx As Integer
        Dim c2 As Integer
        Dim c2max As Integer

        ' ValList2 is indexed from 1, so the combo index is shifted by one. Each item's value,
        ' checked state and colour are copied into the list view.
        lvValues2.Items.Clear()
        iCBIdx = cbxFilter2.SelectedIndex + 1
        c2max = ValList2(iCBIdx).Count
        For c2 = 1 To c2max
            l = lvValues2.Items.Add(ValList2(iCBIdx).Item(c2).val)
            l.Checked = ValList2(iCBIdx).Item(c2).checked
            l.BackColor = ValList2(iCBIdx).Item(c2).clr
        Next
    End Sub

    Private Sub bCheckAll1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bCheckAll1.Click
        Dim c1 As Integer
        Dim iCBIdx As Integer

        iCBIdx = cbxFilter1.SelectedIndex + 1
        ' List view items count from 0 and ValList1 items from 1, so item c1 - 1 matches entry c1,
        ' provided both follow the same order.
        For c1 = 1 To lvValues1.Items.Count
            lvValues1.Items.Item(c1 - 1).Checked = True

            ValList1(iCBIdx).Item(c1).checked = True
        Next

    End Sub

End Class
