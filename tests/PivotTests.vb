' The Pivot Table Wizard through the main window's button, on small sheets: settings, Build Table, double-click,
' selection total, Find, Hide/Show, Copy Comments, main data changed; then the rules these rest on.
Public Class PivotTests
    Implements IDisposable

    ''' <summary>
    ''' Acme appears three times among the seven data rows (once as "acme " and once in East), so
    ''' grouping with trimming and any case gives five clients.
    ''' </summary>
    Private Shared ReadOnly S1 As String() = {"Client|Amount|Region", "Acme|100|North", "Bolt|50|South", "acme |25|North",
        "Cargo|30|North", "Delta|30|West", "Acme|7|East", "Echo|9|East"}
    Private Shared ReadOnly S2 As String() = {"Customer|Invoiced|Kind", "ACME|150|A", "Bolt|50|A", "Delta|20|A", "Zed|99|A", "Delta|5|B"}
    ''' <summary>
    ''' This is the table after SetFilters. Acme is 100 + 25 (the East row of 7 is unchecked)
    ''' against 150, so DIFFERENCE is 25 and PERCENTAGE is 150 / 125 = 120%. Delta loses its Kind B
    ''' row, giving 20 against 30: -10 and 66.67%. Bolt has both the Lime client colour and South's
    ''' blue, hence the note in the extra last column. Echo is only in East and is left out.
    ''' </summary>
    Private Shared ReadOnly Built As String() = {"Client|Amount|Invoiced|DIFFERENCE|PERCENTAGE|COMMENT|",
        "Acme|125|150|25|120%|Overpaid|", "Bolt|50|50|0|100%|Paid|Multiple conditions met for Column B",
        "Cargo|30|N/A|N/A|N/A|Reference Not Found|", "Delta|30|20|-10|66.67%|Underpaid|"}
    ''' <summary>
    ''' Wizard sets this field so that the tests can check the main window the wizard works on.
    ''' </summary>
    Private main As frmMain

    ' Main window loaded, wizard opened by its button, value columns chosen.
    Private Function Wizard(Optional s1 As String() = Nothing, Optional s2 As String() = Nothing) As frmPivotWiz
        ' VB names are case-insensitive, so the parameters s1 and s2 hide the shared S1 and S2,
        ' and the defaults must be qualified with the class name.
        main = LoadMain(If(s1, PivotTests.S1), If(s2, PivotTests.S2))
        UI.Run(Sub() main.bPivot.PerformClick())
        Dim w = UI.MyForm(Of frmPivotWiz)()
        UI.Run(Sub()
                   ' Index 1 picks Amount and Invoiced as the value columns; every expected table
                   ' relies on this.
                   w.cbxValue1.SelectedIndex = 1
                   w.cbxValue2.SelectedIndex = 1
               End Sub)
        Return w
    End Function

    ' The usual filters: East (Spreadsheet 1 Region) and B (Spreadsheet 2 Kind) unchecked; North red, Bolt green, South blue.
    Private Shared Sub SetFilters(w As frmPivotWiz)
        ' The colours are listed in the order of the right-clicks below: Bolt gets Lime, North Red
        ' and South Blue. Bolt is coloured while the filter column is still Client, before index 2
        ' switches it to Region.
        UI.Expect(UI.Color(Color.Lime), UI.Color(Color.Red), UI.Color(Color.Blue))
        UI.Run(Sub()
                   RightClick(w.lvValues1, "Bolt")
                   w.cbxFilter1.SelectedIndex = 2
                   Item(w.lvValues1, "East").Checked = False
                   RightClick(w.lvValues1, "North")
                   RightClick(w.lvValues1, "South")
                   w.cbxFilter2.SelectedIndex = 2
                   Item(w.lvValues2, "B").Checked = False
               End Sub)
    End Sub

    Private Shared Sub Build(w As frmPivotWiz)
        UI.Run(Sub()
                   ' Build is clicked from the first tab; after a successful build the wizard
                   ' shows tab 1, as the table test checks.
                   w.tc1.SelectedIndex = 0
                   w.bBuild.PerformClick()
               End Sub)
    End Sub

    Private Shared Function Item(lv As ListView, text As String) As ListViewItem
        ' First throws when no item has that text, which fails the test at the value that was not
        ' found.
        Return lv.Items.Cast(Of ListViewItem).First(Function(i) i.Text = text)
    End Function

    Private Shared Sub RightClick(lv As ListView, text As String)
        Item(lv, text).Selected = True
        ' OnMouseUp is protected on Control, so it is invoked by reflection with a right-button
        ' event. This runs the list view's mouse-up handling on the item just selected.
        GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
            Invoke(lv, {New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)})
    End Sub

    ' Used rows of a sheet, cells joined by "|"; hidden rows left out when visibleOnly.
    Private Shared Function Rows(x As AxOWC11.AxSpreadsheet, Optional visibleOnly As Boolean = False) As String()
        Return UI.Run(Function()
                          Dim s = x.ActiveSheet, n = s.UsedRange.Columns.Count
                          ' Rows and columns run from 1 up to the used range's counts. Hidden rows
                          ' are skipped only when visibleOnly is set.
                          Return Enumerable.Range(1, s.UsedRange.Rows.Count).Where(Function(r) Not (visibleOnly AndAlso s.Rows(r).Hidden)).
                              Select(Function(r) String.Join("|", Enumerable.Range(1, n).Select(Function(c) s.Cells(r, c).Text))).ToArray()
                      End Function)
    End Function

    Private Shared Function Colour(w As frmPivotWiz, r As Integer, c As Integer) As Integer
        ' Interior.Color holds the colour as a BGR integer, so red reads as 255, lime as 65280,
        ' yellow as 65535 and white as 16777215.
        Return UI.Run(Function() w.AxSpreadsheet1.ActiveSheet.Cells(r, c).Interior.Color)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        UI.Run(Sub()
                   ' ToList copies the matches first, because closing a form changes
                   ' Application.OpenForms while it is being enumerated. xUnit calls Dispose after
                   ' each test, so no wizard or Find window carries over into the next test.
                   For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x Is frmPivotWiz OrElse TypeOf x Is frmFind).ToList()
                       f.Close()
                   Next
               End Sub)
    End Sub

    ' ---- One test per job

    <Fact>
    Public Sub SettingsListColumnsValuesTitlesChecksAndColours()
        Dim w = Wizard()
        UI.Run(Sub()
                   Assert.Equal({"Client", "Amount", "Region"}, w.cbxGroup1.Items.Cast(Of String))
                   Assert.Equal({"Customer", "Invoiced", "Kind"}, w.cbxFilter2.Items.Cast(Of String))
                   Assert.Equal({"Client", "Amount", "Invoiced"}, {w.tGroupTitle1.Text, w.tValueTitle1.Text, w.tValueTitle2.Text})
                   ' Client values are listed once each, so the two Acme rows and "acme " give a
                   ' single Acme.
                   Assert.Equal({"Acme", "Bolt", "Cargo", "Delta", "Echo"}, w.lvValues1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                   Assert.True(w.lvValues1.Items.Cast(Of ListViewItem).All(Function(i) i.Checked))
                   w.bClearAll1.PerformClick()
                   Assert.True(w.lvValues1.Items.Cast(Of ListViewItem).All(Function(i) Not i.Checked))
                   w.bCheckAll1.PerformClick()
                   Assert.True(w.lvValues1.Items.Cast(Of ListViewItem).All(Function(i) i.Checked))
               End Sub)
        SetFilters(w)
        UI.Run(Sub()
                   Assert.Equal({"East", "North", "South", "West"}, w.lvValues1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                   Assert.Equal({False, True, True, True}, w.lvValues1.Items.Cast(Of ListViewItem).Select(Function(i) i.Checked))
                   ' After the filter column becomes Region, only North and South have colours;
                   ' East and West stay white.
                   Assert.Equal({Color.White.ToArgb, Color.Red.ToArgb, Color.Blue.ToArgb, Color.White.ToArgb}, w.lvValues1.Items.Cast(Of ListViewItem).Select(Function(i) i.BackColor.ToArgb))
                   w.cbxFilter1.SelectedIndex = 0
                   ' Switching back to Client shows Bolt's Lime again, so colours are kept per
                   ' filter column.
                   Assert.Equal(Color.Lime.ToArgb, Item(w.lvValues1, "Bolt").BackColor.ToArgb)
               End Sub)
    End Sub

    <Fact>
    Public Sub BuildTableSumsBothSheetsWithColoursNotesAndFilters()
        Dim w = Wizard()
        SetFilters(w)
        Build(w)
        Assert.Empty(UI.Messages)
        Assert.Equal(Built, Rows(w.AxSpreadsheet1))
        Assert.Equal(1, UI.Run(Function() w.tc1.SelectedIndex))
        ' Rows 2 and 4 (Acme, Cargo) are North and red. Delta in West has no colour. Bolt keeps
        ' Lime, the first colour set, over South's blue.
        Assert.Equal({255, 255, 16777215, 65280}, {Colour(w, 2, 2), Colour(w, 4, 2), Colour(w, 5, 2), Colour(w, 3, 2)})
        Dim g = UI.Grid(w.AxSpreadsheet1)                     ' the table is read-only
        UI.Run(Sub()
                   g.CurrentCell = g(1, 1)
                   Assert.False(g.BeginEdit(True))
               End Sub)
    End Sub

    <Fact>
    Public Sub DoubleClickShowsTheGroupRowsOnTheMainWindow()
        Dim w = Wizard()
        SetFilters(w)
        Build(w)
        UI.DoubleClickCell(w.AxSpreadsheet1, 2, 1)
        UI.Run(Sub()
                   ' Double-clicking Acme switches the main window to Matched on Acme. The rows
                   ' follow the wizard's filters, so the East Acme row stays hidden: 2 of 7.
                   Assert.True(main.rbMatched.Checked)
                   Assert.Equal("Acme", main.cbxValues.Text)
                   ' Only values present on both sheets are offered; Cargo, Echo and Zed are each
                   ' on one sheet only.
                   Assert.Equal({"Acme", "Bolt", "Delta"}, main.cbxValues.Items.Cast(Of String))
                   Assert.Equal({"Rows: 2 of 7", "Rows: 1 of 5"}, {main.lRows1.Text, main.lRows2.Text})
               End Sub)
        Assert.Equal({"Client|Amount|Region", "Acme|100|North", "acme |25|North"}, Rows(main.AxSpreadsheet1, True))
        Assert.Equal({"Customer|Invoiced|Kind", "ACME|150|A"}, Rows(main.AxSpreadsheet2, True))
        UI.DoubleClickCell(w.AxSpreadsheet1, 5, 1)           ' Delta: its Kind B row is filtered out
        Assert.Equal({"Customer|Invoiced|Kind", "Delta|20|A"}, Rows(main.AxSpreadsheet2, True))
        Assert.Equal("Rows: 1 of 5", UI.Run(Function() main.lRows2.Text))
        UI.DoubleClickCell(w.AxSpreadsheet1, 4, 1)           ' Cargo, only in Spreadsheet 1: View All, then its rows
        UI.Run(Sub()
                   Assert.True(main.rbViewAll.Checked)
                   Assert.Equal({"Rows: 1 of 7", "Rows: 0 of 5"}, {main.lRows1.Text, main.lRows2.Text})
               End Sub)
        Assert.Equal({"Client|Amount|Region", "Cargo|30|North"}, Rows(main.AxSpreadsheet1, True))
    End Sub

    <Fact>
    Public Sub SelectionTotalFollowsTheSelectionAndTheChosenFunction()
        Dim w = Wizard()
        Build(w)
        UI.SelectCells(w.AxSpreadsheet1, 2, 2, 5, 5)          ' numbers, N/A and percentages: only numbers count
        ' Without SetFilters the table holds Acme 132/150/18, Bolt 50/50/0, Cargo 30/N/A and Delta
        ' 30/25/-5. The numeric cells give 242 + 225 + 13 = 480 over ten cells, so indices 0 to 4
        ' yield sum 480, average 48, count 10, max 150 and min -5, and index 5 shows nothing.
        Dim results = UI.Run(Function() Enumerable.Range(0, 6).Select(Function(i)
                                                                           w.cbxTotal1.SelectedIndex = i
                                                                           Return w.lResult1.Text
                                                                       End Function).ToArray())
        Assert.Equal({"480", "48", "10", "150", "-5", ""}, results)
        UI.Run(Sub() w.cbxTotal1.SelectedIndex = 0)
        ' Row 3 is Bolt: 50 + 50 = 100.
        UI.SelectCells(w.AxSpreadsheet1, 3, 2, 3, 3)
        Assert.Equal("100", UI.Run(Function() w.lResult1.Text))
    End Sub

    <Fact>
    Public Sub CtrlFFindsTextInAnyCaseWrapsAndSaysWhenNone()
        Dim w = Wizard()
        Build(w)
        ' This is Delta's comment cell. Unfiltered, Delta is 30 against 25, so the comment is
        ' Underpaid, which the Find box takes as its text.
        UI.SelectCells(w.AxSpreadsheet1, 5, 6, 5, 6)
        UI.PressKey(w.AxSpreadsheet1, Keys.Control Or Keys.F)
        Dim f = UI.MyForm(Of frmFind)()
        Dim at = Function() UI.Run(Function() w.AxSpreadsheet1.ActiveCell.Row & "," & w.AxSpreadsheet1.ActiveCell.Column)
        Assert.Equal("Underpaid", UI.Run(Function() If(f.Visible, f.tWhat.Text, "not shown")))
        UI.Run(Sub() f.tWhat.Text = "PAID")
        ' The search starts after the active cell 5,6. Echo's "Reference Not Found" below it has
        ' no "paid", so the search wraps to Acme's "Overpaid", matching PAID in any case.
        UI.Run(Sub() f.OK_Button.PerformClick())
        Assert.Equal("2,6", at())                              ' wrapped to the top
        UI.Run(Sub() f.OK_Button.PerformClick())
        Assert.Equal("3,6", at())
        UI.Run(Sub() f.tWhat.Text = "zzz")
        UI.Run(Sub() f.OK_Button.PerformClick())
        Assert.Equal({"Cannot find ""zzz"""}, UI.Messages)
        ' A failed search leaves the active cell where it was.
        Assert.Equal("3,6", at())
        UI.Run(Sub() f.Cancel_Button.PerformClick())
        Assert.True(UI.Run(Function() f.IsDisposed))
    End Sub

    <Fact>
    Public Sub HideShowHidesTheSelectedRowsThenShowsAll()
        Dim w = Wizard()
        Build(w)
        UI.SelectCells(w.AxSpreadsheet1, 2, 1, 3, 2)
        ' Rows 2 and 3 (Acme, Bolt) are selected and hidden.
        UI.Run(Sub() w.bHideShow1.PerformClick())
        Assert.Equal({"Client", "Cargo", "Delta", "Echo"}, Rows(w.AxSpreadsheet1, True).Select(Function(r) r.Split("|"c)(0)))
        UI.SelectCells(w.AxSpreadsheet1, 4, 1, 4, 1)
        UI.Run(Sub() w.bHideShow1.PerformClick())
        ' The second click shows every row again: the header plus five clients.
        Assert.Equal(6, Rows(w.AxSpreadsheet1, True).Length)
    End Sub

    <Fact>
    Public Sub CopyCommentsToANewAndToAnExistingColumn()
        Dim w = Wizard()
        SetFilters(w)
        Build(w)
        Dim name = ""
        UI.Expect(UI.Dialog(Of dlgSaveComments)(Sub(d)
                                                   name = d.tNewColName.Text
                                                   d.OK_Button.PerformClick()
                                               End Sub), UI.Msg(MsgBoxResult.Ok))
        UI.Run(Sub() w.bCopyComments.PerformClick())
        ' The dialog offers the table's comment title as the new column's name.
        Assert.Equal("COMMENT", name)
        Assert.Equal({"The comments have been successfully copied to the main form"}, UI.Messages)
        ' Rows with no group in the table (Acme East and Echo, both in the unchecked East) get an
        ' empty comment, while "acme " shares Acme's Overpaid.
        Assert.Equal({"Client|Amount|Region|COMMENT", "Acme|100|North|Overpaid", "Bolt|50|South|Paid", "acme |25|North|Overpaid",
            "Cargo|30|North|Reference Not Found", "Delta|30|West|Underpaid", "Acme|7|East|", "Echo|9|East|"}, Rows(main.AxSpreadsheet1))
        UI.Expect(UI.Dialog(Of dlgSaveComments)(Sub(d)
                                                   Assert.Equal({"(New Column)", "Client", "Amount", "Region", "COMMENT"}, d.cbxColumns.Items.Cast(Of String))
                                                   ' Index 3 is Region, so the comments overwrite that
                                                   ' column, except on the two East rows, which have no
                                                   ' comment and keep East.
                                                   d.cbxColumns.SelectedIndex = 3
                                                   d.OK_Button.PerformClick()
                                               End Sub), UI.Msg(MsgBoxResult.Ok))
        UI.Run(Sub() w.bCopyComments.PerformClick())
        Assert.Equal({"Region", "Overpaid", "Paid", "Overpaid", "Reference Not Found", "Underpaid", "East", "East"},
                     Rows(main.AxSpreadsheet1).Select(Function(r) r.Split("|"c)(2)))
    End Sub

    <Fact>
    Public Sub MainDataChangedWarnsAndUpdateSettingsReloads()
        Dim w = Wizard()
        Build(w)
        ' Replacing Spreadsheet 2 while the wizard is open leaves the wizard's settings built from
        ' the old data.
        UI.Expect(UI.File(MakeFile("pivot-changed", "Customer|Invoiced|Kind", "ACME|10|A", "Fox|5|C")))
        UI.Run(Sub() main.bOpen2.PerformClick())
        Const changed = "The data on the main form has been changed." & vbCrLf
        UI.Run(Sub() w.tc1.SelectedIndex = 0)
        Assert.StartsWith(changed & vbCrLf & "The pivot table settings", Assert.Single(UI.Messages))
        Assert.EndsWith("Use <Update Settings> button to reload correct filter values", UI.Messages(0))
        UI.Expect(UI.Msg(MsgBoxResult.No))
        ' Answering No to the build question leaves the wizard on tab 0 and the old table in
        ' place.
        UI.Run(Sub() w.bBuild.PerformClick())
        Assert.EndsWith("Do you want to continue?", Assert.Single(UI.Messages))
        Assert.Equal(0, UI.Run(Function() w.tc1.SelectedIndex))
        UI.Run(Sub() w.tc1.SelectedIndex = 1)
        UI.Expect(UI.Msg(MsgBoxResult.No))
        UI.Run(Sub() w.bCopyComments.PerformClick())
        Assert.Equal({changed & "Saving comments may cause errors!" & vbCrLf & vbCrLf & "Do you want to continue?"}, UI.Messages)
        ' This is still the unfiltered table: 100 + 25 + 7 = 132 against 150.
        Assert.Equal("Acme|132|150|18|113.64%|Overpaid", Rows(w.AxSpreadsheet1)(1))   ' not rebuilt
        UI.Run(Sub() w.tc1.SelectedIndex = 0)
        UI.Expect(UI.Msg(MsgBoxResult.Yes))
        ' Yes discards the settings and reloads the filter values from the new sheet 2; a second
        ' click finds nothing to reload.
        UI.Run(Sub() w.bUpdateSettings.PerformClick())
        Assert.Equal({"All the current pivot table settings will be discarded." & vbCrLf & "Do you want to continue?"}, UI.Messages)
        UI.Run(Sub() Assert.Equal({"ACME", "Fox"}, w.lvValues2.Items.Cast(Of ListViewItem).Select(Function(i) i.Text)))
        UI.Run(Sub() w.bUpdateSettings.PerformClick())
        Assert.Equal({"There is no need to reload the settings"}, UI.Messages)
        UI.Run(Sub()
                   ' The reload cleared the value columns, so they are chosen again before
                   ' building.
                   w.cbxValue1.SelectedIndex = 1
                   w.cbxValue2.SelectedIndex = 1
               End Sub)
        Build(w)
        Assert.Empty(UI.Messages)
        ' Acme's 132 is now set against the new ACME 10: 10 - 132 = -122 and 10 / 132 = 7.58%.
        Assert.Equal("Acme|132|10|-122|7.58%|Underpaid", Rows(w.AxSpreadsheet1)(1))
    End Sub

    ' ---- Rules and branches

    <Fact>
    Public Sub CountCountsRowsAndTheOptionalColumnsCanBeLeftOff()
        Dim w = Wizard()
        UI.Run(Sub()
                   ' Index 1 of the function list counts rows instead of summing them.
                   w.cbxFunction.SelectedIndex = 1
                   w.flDifference.Checked = False
                   w.flPercentage.Checked = False
                   w.tCommentsTitle.Text = "Note"
               End Sub)
        Build(w)
        ' Acme has 3 rows against one ACME, so Underpaid. Delta has 1 row against 2 in Spreadsheet
        ' 2, so Overpaid. The comment column takes the title Note, and DIFFERENCE and PERCENTAGE
        ' are left off.
        Assert.Equal({"Client|Amount|Invoiced|Note", "Acme|3|1|Underpaid", "Bolt|1|1|Paid", "Cargo|1|N/A|Reference Not Found",
            "Delta|1|2|Overpaid", "Echo|1|N/A|Reference Not Found"}, Rows(w.AxSpreadsheet1))
    End Sub

    <Fact>
    Public Sub MultipleConditionsAreNotedPerColumnAndTheFirstColourStays()
        Dim w = Wizard()
        ' The answers follow the right-click order: North Red, East Blue, A Yellow, B Lime.
        UI.Expect(UI.Color(Color.Red), UI.Color(Color.Blue), UI.Color(Color.Yellow), UI.Color(Color.Lime))
        UI.Run(Sub()
                   w.cbxFilter1.SelectedIndex = 2
                   RightClick(w.lvValues1, "North")
                   RightClick(w.lvValues1, "East")
                   w.cbxFilter2.SelectedIndex = 2
                   RightClick(w.lvValues2, "A")
                   RightClick(w.lvValues2, "B")
               End Sub)
        Build(w)
        Dim t = Rows(w.AxSpreadsheet1)
        Assert.EndsWith("|Multiple conditions met for Column B", t(1))             ' Acme: North, North, East
        Assert.EndsWith("|Multiple conditions met for Column C", t(4))             ' Delta: West; A, B
        ' Acme's Amount keeps North's red (255), the first of its colours. Acme's and Delta's
        ' Invoiced cells keep Kind A's yellow (65535) ahead of B's lime.
        Assert.Equal({255, 65535, 65535}, {Colour(w, 2, 2), Colour(w, 2, 3), Colour(w, 5, 3)})
        ' Delta's only Region is West, which has no colour, so its Amount cell stays white.
        Assert.Equal(16777215, Colour(w, 5, 2))
    End Sub

    <Fact>
    Public Sub InvalidNumbersAreIgnoredAsZeroOrStopTheBuildWithTheirPlace()
        ' "abc" in Amount and "oops" in Invoiced are the invalid numbers.
        Dim w = Wizard({"Client|Amount", "Acme|10.456", "Acme|abc", "Bolt|5"}, {"Customer|Invoiced", "ACME|12", "Bolt|oops", "Bolt|5"})
        Build(w)
        Assert.Empty(UI.Messages)
        ' Invalid cells count as zero. Acme's 10.456 against 12 gives 1.544, shown as 1.54, and 12
        ' / 10.456 = 114.77%. Bolt's oops adds nothing, leaving 5 against 5.
        Assert.Equal({"Client|Amount|Invoiced|DIFFERENCE|PERCENTAGE|COMMENT", "Acme|10.46|12|1.54|114.77%|Overpaid", "Bolt|5|5|0|100%|Paid"}, Rows(w.AxSpreadsheet1))
        UI.Run(Sub() w.rbError.Checked = True)
        Build(w)
        ' Row 3 is the sheet row of "abc", counting the header as row 1. After the stop, the table
        ' keeps only its header.
        Assert.Equal({"Spreadsheet1: Row 3, Column Amount" & vbCrLf & "Invalid Numeric Value." & vbCrLf & "The process has been stopped."}, UI.Messages)
        Assert.Equal({"Client|Amount|Invoiced|DIFFERENCE|PERCENTAGE|COMMENT"}, Rows(w.AxSpreadsheet1))
    End Sub
End Class
