' This part of the pivot wizard dialog collects the distinct trimmed cell values of each column of
' two worksheets, then uses them to fill the filter lists and to decide which rows to include. On
' load, ReInit fills the group, value and filter combo boxes from the two column lists and creates
' one Collection per column in ValList1 and ValList2. BuildValueLists then fills each collection
' with CChecked entries keyed by their value. Choosing a filter column shows that column's
' collection in lvValues1, while ToInclude1 and ToInclude2 look up each cell of a row by key to
' get its checked state and group color. Closing the form releases the collections and sets both
' field counts back to zero.
Partial Public Class frmPivotWiz
    Inherits System.Windows.Forms.Form

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Row 1 is skipped as the header row, so only data rows are scanned, from row 2 to the last
    ''' used row.
    ''' </summary>
    Private Sub BuildValueLists()
        'enumerate all values in all columns ang group them
        Dim i, j As Integer
        Dim sCell As String
        Dim sValue As String
        Dim CV As CChecked

        ' reset progress bar
        frmProgress.ProgressBar1.Value = 0
        ' The maximum equals the number of data cells visited, because each inner pass adds one.
        ' For example, 3 fields and 11 used rows in the first sheet give 3*10 = 30, and the second
        ' sheet's cells are added to that.
        frmProgress.ProgressBar1.Maximum = FldCount1 * (xls1.ActiveSheet.UsedRange.Rows.Count - 1) + _
                                         FldCount2 * (xls2.ActiveSheet.UsedRange.Rows.Count - 1)
        frmProgress.Show()

        'SOURCE 1 --------------------------------------------------------------------------------
        For i = 1 To FldCount1
            For j = 2 To xls1.ActiveSheet.UsedRange.Rows.Count
                sCell = xls1.ActiveSheet.Cells(j, i).Text
                sValue = sCell.Trim()
                ' Blank cells become "<EMPTY>" so they can serve as a Collection key and be
                ' filtered. ToInclude1 and ToInclude2 apply the same substitution.
                If sValue = "" Then sValue = "<EMPTY>"
                ' Contains tests the key, so only the first occurrence of a value is stored. Each
                ' new value starts checked, with the default group color.
                If Not (ValList1(i).Contains(sValue)) Then
                    CV = New CChecked
                    CV.checked = True
                    CV.val = sValue
                    CV.clr = DefaultGroupColor
                    ' The value is also the key, so ToInclude1 can index ValList1(c)(sCell)
                    ' directly.
                    ValList1(i).Add(CV, sValue)
                End If
                frmProgress.ProgressBar1.Value += 1
            Next
        Next

        'SOURCE 2 --------------------------------------------------------------------------------
        For i = 1 To FldCount2
            For j = 2 To xls2.ActiveSheet.UsedRange.Rows.Count
                sCell = xls2.ActiveSheet.Cells(j, i).Text
                sValue = sCell.Trim()
                If sValue = "" Then sValue = "<EMPTY>"
                If Not (ValList2(i).Contains(sValue)) Then
                    CV = New CChecked
                    CV.checked = True
                    CV.val = sValue
                    CV.clr = DefaultGroupColor
                    ValList2(i).Add(CV, sValue)
                End If
                frmProgress.ProgressBar1.Value += 1
            Next
        Next

        frmProgress.Close()
    End Sub

    ''' <summary>
    ''' The Collection is 1-based, so items are added in first-seen order with their stored checked
    ''' state.
    ''' </summary>
    Private Sub SelectFilterColumn(ByRef cbx As CheckedListBox, ByRef ValList() As Collection, ByVal c As Integer)
        Dim i As Integer

        cbx.Items.Clear()
        For i = 1 To ValList(c).Count
            cbx.Items.Add(ValList(c).Item(i).val, ValList(c).Item(i).checked)
        Next
    End Sub


    Private Sub frmPivotWiz_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        lvValues1.Refresh()
        lvValues2.Refresh()
    End Sub

    Private Sub frmPivotWiz_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i As Integer
        ' Only the first FldCount1 entries are released, because those are the only ones ReInit
        ' created.
        For i = 1 To FldCount1
            ValList1(i).Clear()
            ValList1(i) = Nothing
        Next
        For i = 1 To FldCount2
            ValList2(i).Clear()
            ValList2(i) = Nothing
        Next
        Groups.Clear()
        Groups = Nothing

        ' The counts are reset so that a later ReInit rebuilds them from zero.
        FldCount1 = 0
        FldCount2 = 0
    End Sub

    Private Sub ReInit()
        Dim i As Integer

        cbxFunction.SelectedIndex = 0
        cbxGroup1.Items.Clear()
        cbxGroup2.Items.Clear()
        cbxValue1.Items.Clear()
        cbxValue2.Items.Clear()
        cbxFilter1.Items.Clear()
        cbxFilter2.Items.Clear()

        'clear value lists
        For i = 1 To 256
            Try
                ValList1(i).Clear()
                ValList1(i) = Nothing
                ValList2(i).Clear()
                ValList2(i) = Nothing
            Catch ex As Exception
            End Try
        Next
        'build group column combo-box
        FldCount1 = 0
        ' The column list items are 0-based while ValList1 is 1-based, so column i uses item i-1.
        For i = 1 To xlColList1.Items.Count
            'FIRST DATAFILE ----------------------------------------------------------------------------------------
            cbxGroup1.Items.Add(xlColList1.Items(i - 1))
            cbxValue1.Items.Add(xlColList1.Items(i - 1))
            cbxFilter1.Items.Add(xlColList1.Items(i - 1))
            ValList1(i) = New Collection
            FldCount1 += 1
        Next
        cbxGroup1.SelectedIndex = 0
        cbxValue1.SelectedIndex = 0

        FldCount2 = 0
        For i = 1 To xlColList2.Items.Count
            'SECOND DATAFILE ----------------------------------------------------------------------------------------
            cbxGroup2.Items.Add(xlColList2.Items(i - 1))
            cbxValue2.Items.Add(xlColList2.Items(i - 1))
            cbxFilter2.Items.Add(xlColList2.Items(i - 1))
            ValList2(i) = New Collection
            FldCount2 += 1
        Next
        ' This call needs both field counts set and every collection created, so it runs only
        ' after both loops.
        BuildValueLists()

        cbxGroup2.SelectedIndex = 0
        cbxValue2.SelectedIndex = 0
        cbxFilter2.SelectedIndex = 0

        ' Setting this index raises cbxFilter1_SelectedIndexChanged, which reads ValList1. It
        ' therefore comes after BuildValueLists has filled the lists.
        cbxFilter1.SelectedIndex = 0

        bPvtRebuildRequest1 = False
        bPvtRebuildRequest2 = False
        bFromDblClick = False
    End Sub

    Private Sub frmPivotWiz_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' BuildValueLists stamps this color on every value, so it must be set before ReInit runs.
        DefaultGroupColor = Color.White

        Groups = New Collection

        ReInit()
        tc1.SelectedIndex = 0
        lResult1.Text = ""
        cbxTotal1.SelectedIndex = 0

        ' The comment column number starts at 1.
        CommentColN = 1

        bPvtRebuildRequest1 = False
        bPvtRebuildRequest2 = False
        bFromDblClick = False
    End Sub

    Private Sub cbxGroup1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxGroup1.SelectedIndexChanged
        tGroupTitle1.Text = cbxGroup1.Text
    End Sub

    Private Sub cbxValue1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxValue1.SelectedIndexChanged
        tValueTitle1.Text = cbxValue1.Text
    End Sub

    Private Sub cbxValue2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxValue2.SelectedIndexChanged
        tValueTitle2.Text = cbxValue2.Text
    End Sub

    Private Sub cbxFilter1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxFilter1.SelectedIndexChanged
        Dim iCBIdx As Integer
        Dim i As Integer

        'get selected column index
        lvValues1.Items.Clear()
        ' Adding 1 maps the combo box position to the 1-based ValList1 slot for that column.
        iCBIdx = cbxFilter1.SelectedIndex + 1
        For i = 1 To ValList1(iCBIdx).Count
            Dim l As ListViewItem
            ' The list view rows follow the collection order, and each row shows its value's
            ' checked state and group color.
            l = lvValues1.Items.Add(ValList1(iCBIdx).Item(i).val)
            l.Checked = ValList1(iCBIdx).Item(i).checked
            l.BackColor = ValList1(iCBIdx).Item(i).clr
        Next
    End Sub

    ''' <summary>
    ''' Columns 1 to 3 always show group, value 1 and value 2. The optional columns are packed from
    ''' column 4 onward in the order difference, percentage, comments. For example, with only
    ''' percentage and comments checked, percentage goes in column 4 and comments in column 5.
    ''' </summary>
    Public Sub InitTitles()
        'init titles
        '-foreach flag used update spreadsheet
        Dim i As Integer

        With AxSpreadsheet1.ActiveSheet
            'view grouping and values columns
            .Columns(1).ColumnWidth = xls1.ActiveSheet.Columns(cbxGroup1.SelectedIndex + 1).ColumnWidth
            .Cells(1, 1).Value = tGroupTitle1.Text
            .Columns(2).ColumnWidth = xls1.ActiveSheet.Columns(cbxValue1.SelectedIndex + 1).ColumnWidth
            .Cells(1, 2).Value = tValueTitle1.Text
            .Columns(3).ColumnWidth = xls2.ActiveSheet.Columns(cbxValue2.SelectedIndex + 1).ColumnWidth
            .Cells(1, 3).Value = tValueTitle2.Text

            i = 4
            'view difference column
            If flDifference.Checked = True Then
                .Columns(i).ColumnWidth = 13
                .Cells(1, i).Value = tDifferenceTitle.Text
                i += 1
            End If

            'view percentage column
            If flPercentage.Checked = True Then
                .Columns(i).ColumnWidth = 14
                .Cells(1, i).Value = tPercentageTitle.Text
                i += 1
            End If

            'view comments column
            If flComment.Checked = True Then
                .Columns(i).ColumnWidth = 14
                .Cells(1, i).Value = tCommentsTitle.Text
            End If

        End With
    End Sub

    ''' <summary>
    ''' Scans row r across every filter column, left to right, and stops at the first column whose
    ''' value is unchecked. The first non-default color found becomes clr. A later, different
    ''' non-default color sets multiple, and after that no more colors are compared. For example,
    ''' White, Red, Red gives Red with multiple False, while Red then Blue gives Red with multiple
    ''' True.
    ''' </summary>
    Private Function ToInclude1(ByVal r As Integer, ByRef clr As Color, ByRef multiple As Boolean) As Boolean
        Dim c As Integer = 1
        Dim sCell As String
        ToInclude1 = True
        multiple = False
        clr = DefaultGroupColor
        ' cbxFilter1 holds one item per column of the first sheet, so c covers the same range as
        ' FldCount1.
        While c <= cbxFilter1.Items.Count And ToInclude1
            'check value validity as filter
            sCell = xls1.ActiveSheet.Cells(r, c).Text.Trim
            If sCell = "" Then sCell = "<EMPTY>"
            ' This lookup needs row r to lie within the rows scanned by BuildValueLists, so that
            ' every trimmed value exists as a key.
            ToInclude1 = ValList1(c)(sCell).checked
            If multiple = False AndAlso ValList1(c)(sCell).clr <> DefaultGroupColor Then
                If clr = DefaultGroupColor Then
                    clr = ValList1(c)(sCell).clr
                Else
                    If clr <> ValList1(c)(sCell).clr Then
                        multiple = True
                    End If
                End If
            End If
            c += 1
        End While
    End Function

    ''' <summary>
    ''' Same as ToInclude1, but for the second sheet and ValList2.
    ''' </summary>
    Private Function ToInclude2(ByVal r As Integer, ByRef clr As Color, ByRef multiple As Boolean) As Boolean
        Dim c As Integer = 1
        Dim sCell As String
        ToInclude2 = True
        multiple = False
        clr = DefaultGroupColor
        ' The loop ends after the last filter column or as soon as ToInclude2 becomes False.
        While c <= cbxFilter2.Items.Count And ToInclude2
            'check value validity as filter
            sCell = xls2.ActiveSheet.Cells(r, c).Text.Trim
            If sCell = "" Then sCell = "<EMPTY>"
            ToInclude2 = ValList2(c)(sCell).checked
            If multiple = False AndAlso ValList2(c)(sCell).clr <> DefaultGroupColor Then
                If clr = DefaultGroupColor Then
                    clr = ValList2(c)(sCell).clr
                Else
                    If clr <> ValList2(c)(sCell).clr Then
                        multiple = True
                    End If
                End If
            End If
            c += 1
        End While
    End Function

End Class
