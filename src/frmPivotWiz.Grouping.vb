' Aggregates rows of the xls1 and xls2 spreadsheet controls by a group key and copies matching
' comments from AxSpreadsheet1 into xls1. Each sheet has a header in row 1 and data from row 2,
' and columns come from combo box selections (SelectedIndex + 1). BuildGroups fills a Collection
' keyed by the trimmed, upper-cased group text: sheet1 creates the records and sheet2 only adds to
' records that already exist. CalcTotal gives the same sum-or-count result for one key of one
' sheet. cbxFunction index 0 means sum values and any other index means count rows, and rbIgnore
' or rbError decides whether a bad numeric cell stops the work.
Partial Public Class frmPivotWiz
    Inherits System.Windows.Forms.Form

    Private Sub CopyComments(ByVal ColN As Integer, ByVal bReplaceColumnName As Boolean, ByVal sColName As String)
        ' copies comments from AxSpreadsheet1 to xls1

        Dim clrLineColor As System.Drawing.Color
        Dim Multi1 As Boolean

        Dim bAcc1 As Boolean
        Dim rr2 As Integer
        Dim Sheet1RowsCount As Integer = xls1.ActiveSheet.UsedRange.Rows.Count
        Dim ValStr1 As String
        Dim Cat As String

        Dim GRCol1, GRRow1 As Integer

        GRCol1 = cbxGroup1.SelectedIndex + 1

        ' The data rows are 2 through Sheet1RowsCount, which is Sheet1RowsCount - 1 steps, so with
        ' 10 used rows the bar runs 0 to 9.
        ProgressBar2.Maximum = Sheet1RowsCount - 1
        ProgressBar2.Value = 0
        ProgressBar2.Visible = True

        ' When requested, the header cell of column ColN gets sColName, or the AxSpreadsheet1
        ' header at CommentColN if sColName is empty.
        If bReplaceColumnName Then
            If sColName <> "" Then
                xls1.ActiveSheet.Cells(1, ColN).Value = sColName
            Else
                xls1.ActiveSheet.Cells(1, ColN).Value = AxSpreadsheet1.ActiveSheet.Cells(1, CommentColN).Value
            End If
        End If

        For GRRow1 = 2 To Sheet1RowsCount

            ValStr1 = xls1.ActiveSheet.Cells(GRRow1, GRCol1).Text.Trim
            ' Blank keys are not turned into "<EMPTY>" here, so an empty group cell matches the
            ' first AxSpreadsheet1 row whose column 1 is also blank.
            Cat = ValStr1.ToUpper

            If ToInclude1(GRRow1, clrLineColor, Multi1) Then
                'sheet2 comments are taken into account
                rr2 = 2
                bAcc1 = False
                ' A linear search that stops at the first row whose column 1 matches Cat after
                ' trimming and upper-casing.
                Do While rr2 <= AxSpreadsheet1.ActiveSheet.UsedRange.Rows.Count And Not bAcc1
                    bAcc1 = (AxSpreadsheet1.ActiveSheet.Cells(rr2, 1).Text.Trim.ToUpper = Cat)
                    If Not bAcc1 Then
                        rr2 = rr2 + 1
                    End If
                Loop
                ' Rows with no match keep whatever column ColN already holds.
                If bAcc1 Then
                    xls1.ActiveSheet.Cells(GRRow1, ColN).Value = AxSpreadsheet1.ActiveSheet.Cells(rr2, CommentColN).Value
                End If
            End If

            ProgressBar2.Value += 1
        Next GRRow1

        ProgressBar2.Visible = False
    End Sub
    Private Function BuildGroups(ByVal Groups As Collection) As Boolean

        ' The result starts True and becomes rbIgnore.Checked after any failed cell read, so with
        ' Ignore unchecked the first error ends both loops.
        BuildGroups = True

        ' group rows from sheet1 and sheet2

        Dim GRCol1, GRCol2, GRCol3, GRCol4 As Integer
        Dim GRRow1, GRRow2 As Integer
        Dim clrLineColor As System.Drawing.Color
        Dim Multi1 As Boolean

        Dim FuncIsTotal As Boolean = (cbxFunction.SelectedIndex = 0)

        Dim GroupRecord As mdlCommon.CGroupRecord

        Dim Cat As String
        Dim ValStr1 As String
        Dim ValStr2 As String

        Groups.Clear()

        Dim Sheet1RowsCount As Integer = xls1.ActiveSheet.UsedRange.Rows.Count
        Dim Sheet2RowsCount As Integer = xls2.ActiveSheet.UsedRange.Rows.Count

        ' Both loops advance the bar once per data row, so the maximum is the data rows of the two
        ' sheets together.
        ProgressBar1.Maximum = Sheet1RowsCount + Sheet2RowsCount - 2
        ProgressBar1.Value = 0


        GRCol1 = cbxGroup1.SelectedIndex + 1
        GRCol3 = cbxValue1.SelectedIndex + 1
        GRCol4 = cbxValue2.SelectedIndex + 1

        GRRow1 = 2
        Do While GRRow1 <= Sheet1RowsCount And BuildGroups

            ValStr1 = xls1.ActiveSheet.Cells(GRRow1, GRCol1).Text.Trim
            Cat = ValStr1.ToUpper
            If String.IsNullOrEmpty(Cat) Then
                ' Blank group cells share one group under this key, the same one CalcTotal uses.
                Cat = "<EMPTY>"
            End If

            If ToInclude1(GRRow1, clrLineColor, Multi1) Then
                If Not Groups.Contains(Cat) Then
                    GroupRecord = New mdlCommon.CGroupRecord
                    GroupRecord.flag = 1
                    ' The key is upper-cased but the display name keeps the casing of the first
                    ' row seen for that group.
                    GroupRecord.name = ValStr1
                    GroupRecord.clr1 = clrLineColor
                    GroupRecord.multi1 = Multi1
                    GroupRecord.clr2 = DefaultGroupColor
                    GroupRecord.multi2 = False
                    Try
                        ' In count mode each row adds 1; in sum mode it adds the value cell, and a
                        ' failure leaves the total at 0.
                        GroupRecord.tot1 = IIf(FuncIsTotal, xls1.ActiveSheet.Cells(GRRow1, GRCol3).Value, 1)
                    Catch ex As Exception
                        ' any error 
                        GroupRecord.tot1 = 0
                        BuildGroups = rbIgnore.Checked
                    End Try
                    GroupRecord.tot2 = 0
                    Groups.Add(GroupRecord, Cat)
                Else
                    Try
                        Groups.Item(Cat).tot1 += IIf(FuncIsTotal, xls1.ActiveSheet.Cells(GRRow1, GRCol3).Value, 1)
                        ' Colour merge: once multi1 is set the colour is kept. A default stored
                        ' colour takes the row's colour and multi state, and a different
                        ' non-default colour marks the group as multi. For example, rows coloured
                        ' default, red, then blue end with clr1 red and multi1 True.
                        If Not Groups.Item(Cat).multi1 Then
                            If CType(Groups.Item(Cat).clr1, System.Drawing.Color) = DefaultGroupColor Then
                                Groups.Item(Cat).clr1 = clrLineColor
                                Groups.Item(Cat).multi1 = Multi1
                            Else
                                If ((Not clrLineColor = DefaultGroupColor) And (Not clrLineColor = CType(Groups.Item(Cat).clr1, System.Drawing.Color))) Then
                                    Groups.Item(Cat).multi1 = True
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        BuildGroups = rbIgnore.Checked
                    End Try
                End If
            End If
            ProgressBar1.Value += 1
            GRRow1 += 1
        Loop

        If Not BuildGroups Then
            ' The loop has already moved past the failing row, so GRRow1 - 1 names it; a failure
            ' on row 5 leaves GRRow1 at 6 and the message says row 5.
            MsgBox("Spreadsheet1: " + "Row " + CStr(GRRow1 - 1) + ", Column " + xls1.ActiveSheet.Cells(1, GRCol3).Text + vbCr + vbLf _
                   + "Invalid Numeric Value." + vbCr + vbLf + "The process has been stopped.")
            Return BuildGroups
        End If

        GRCol2 = cbxGroup2.SelectedIndex + 1

        GRRow2 = 2
        Do While GRRow2 <= Sheet2RowsCount And BuildGroups

            ' The key is upper-cased directly because sheet2 never stores a display name.
            ValStr2 = xls2.ActiveSheet.Cells(GRRow2, GRCol2).Text.Trim.ToUpper
            If ValStr2 = "" Then
                ValStr2 = "<EMPTY>"
            End If

            If ToInclude2(GRRow2, clrLineColor, Multi1) Then
                ' Sheet2 rows whose key has no group from sheet1 are skipped, so Groups only ever
                ' holds sheet1 keys.
                If Groups.Contains(ValStr2) Then
                    ' Flag 3 marks a group found in both sheets, and flag 1 one found in sheet1
                    ' only.
                    Groups.Item(ValStr2).flag = 3
                    Try
                        Groups.Item(ValStr2).tot2 += IIf(FuncIsTotal, xls2.ActiveSheet.Cells(GRRow2, GRCol4).Value, 1)
                        If Not Groups.Item(ValStr2).multi2 Then
                            If CType(Groups.Item(ValStr2).clr2, System.Drawing.Color) = DefaultGroupColor Then
                                Groups.Item(ValStr2).clr2 = clrLineColor
                                Groups.Item(ValStr2).multi2 = Multi1
                            Else
                                If ((Not clrLineColor = DefaultGroupColor) And (Not clrLineColor = CType(Groups.Item(ValStr2).clr2, System.Drawing.Color))) Then
                                    Groups.Item(ValStr2).multi2 = True
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        BuildGroups = rbIgnore.Checked
                    End Try
                End If
            End If
            GRRow2 += 1
            ProgressBar1.Value += 1
        Loop

        If Not BuildGroups Then
            MsgBox("Spreadsheet2: " + "Row " + CStr(GRRow2 - 1) + ", Column " + xls2.ActiveSheet.Cells(1, GRCol4).Text + vbCr + vbLf _
                  + "Invalid Numeric Value." + vbCr + vbLf + "The process has been stopped.")
        End If
        Return BuildGroups
    End Function


    Private Function CalcTotal(ByVal What1 As String, ByVal SheetNo As Integer, ByRef Res As Double) As Boolean
        'calculates total of values in Spreadsheet which correspond to cell text value by SheetNo

        Dim rr As Integer
        Dim PivotCol1 As Integer
        Dim PivotCol2 As Integer
        Dim LastRow As Integer
        Dim xl As AxOWC11.AxSpreadsheet
        Dim CopyAllowed As Boolean
        Dim Val1 As Double
        Dim cnt As Integer
        Dim sum As Double
        Dim bBlank As Boolean
        Dim Str1 As String
        Dim Str2 As String

        ' SheetNo 1 reads xls1 and its combos, and any other value reads xls2.
        If SheetNo = 1 Then
            xl = xls1
            PivotCol1 = cbxValue1.SelectedIndex + 1
            PivotCol2 = cbxGroup1.SelectedIndex + 1
            LastRow = xls1.ActiveSheet.UsedRange.Rows.Count
        Else
            xl = xls2
            PivotCol1 = cbxValue2.SelectedIndex + 1
            PivotCol2 = cbxGroup2.SelectedIndex + 1
            LastRow = xls2.ActiveSheet.UsedRange.Rows.Count
        End If

        ' Cells are upper-cased before they are compared, so What1 must already be upper case to
        ' match; an empty What1 looks for the "<EMPTY>" group.
        Str2 = IIf(What1 = "", "<EMPTY>", What1)
        cnt = 0
        sum = 0
        rr = 2
        CopyAllowed = True
        Do While rr <= LastRow And CopyAllowed
            Str1 = xl.ActiveSheet.Cells(rr, PivotCol2).Text.Trim.ToUpper
            ' A cell whose text starts with a null character counts as blank.
            bBlank = String.IsNullOrEmpty(Str1) OrElse Str1(0) = ControlChars.NullChar
            If bBlank Then
                Str1 = ""
            Else
                Str1 = Str1.Trim
            End If
            If Str1 = "" Then
                Str1 = "<EMPTY>"
            End If
            If (Str1 = Str2) And CopyAllowed Then
                Try
                    Val1 = xl.ActiveSheet.Cells(rr, PivotCol1).Value
                Catch ex As Exception
                    ' With rbError checked, the scan stops and reports the error, and the result
                    ' becomes 0 with a False return. Otherwise the bad cell counts as one row with
                    ' value 0.
                    If rbError.Checked Then
                        CopyAllowed = False
                        sum = 0
                        cnt = 0
                        MsgBox(ex.Message)
                    Else
                        Val1 = 0
                    End If
                End Try
                If CopyAllowed Then
                    cnt += 1
                    sum += Val1
                End If
            End If
            rr += 1
        Loop

        ' For matching values 2, 3 and 5, index 0 gives 10 and any other index gives 3.
        Res = IIf(cbxFunction.SelectedIndex = 0, sum, cnt)
        Return CopyAllowed
    End Function


End Class
