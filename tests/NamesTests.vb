' The Names Matching Tool, opened from the main window as the program opens it (a new frmNames, modal); its
' questions and the change log (frmNameLog, modal) are answered while the tool is open.
Public Class NamesTests
    Private Shared ReadOnly Sheet1 As String() = {"Id|Client|Amount", "1|Acme|100", "2| acme |50", "3|Acme Ltd|25", "4|Bolt|10", "5|ACME|5"}
    Private Shared ReadOnly Sheet2 As String() = {"Customer|Invoiced", "ACME|125", "Cargo|70", "Bolt|10"}

    ' Loads the two sheets, opens the tool and runs act in it (the dialogs it opens answered inside), then closes it.
    Private Shared Function Tool(s1 As String(), s2 As String(), act As Action(Of frmNames)) As frmMain
        Dim main = LoadMain(s1, s2)
        UI.Expect(UI.Dialog(Of frmNames)(Sub(f)
                                             act(f)
                                             f.Close()
                                         End Sub))
        UI.Run(Sub() main.bNames.PerformClick())
        Return main
    End Function

    ' Column c (1 the value, 2 "Replace with") of a grid of the tool.
    Private Shared Function Col(g As DataGridView, Optional c As Integer = 1) As String()
        Return g.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(c).Value)).ToArray()
    End Function

    ' Clicks the value's row (column c), as the user selects it.
    Private Shared Sub Pick(g As DataGridView, value As String, Optional c As Integer = 1)
        g.CurrentCell = g(c, Array.IndexOf(Col(g), value))
    End Sub

    ' Types a replacement into the value's "Replace with" cell.
    Private Shared Sub Type(g As DataGridView, value As String, text As String)
        Pick(g, value, 2)
        g.BeginEdit(True)
        g.EditingControl.Text = text
        g.EndEdit()
    End Sub

    ' Clicks an Update button, answering its question (if any) and closing the log; returns the log's rows.
    Private Shared Function Update(b As Button, ParamArray answers As UI.Answer()) As String()
        bPvtRebuildRequest1 = False : bPvtRebuildRequest2 = False
        UI.Expect(answers)
        UI.Expect(UI.Dialog(Of frmNameLog)(Sub(g) g.Close()))
        b.PerformClick()
        Return Rows(UI.MyForm(Of frmNameLog)().AxSpreadsheet1)
    End Function

    ' The used range of a sheet, a row a line, cells separated by "|".
    Private Shared Function Rows(x As AxOWC11.AxSpreadsheet) As String()
        Dim s = x.ActiveSheet
        Return Enumerable.Range(1, s.UsedRange.Rows.Count).Select(Function(r) String.Join("|",
            Enumerable.Range(1, s.UsedRange.Columns.Count).Select(Function(c) s.Cells(r, c).Text))).ToArray()
    End Function

    <Fact>
    Public Sub FindSimilarSetAndReplaceWithEtalon()
        ' Distances to "Acme": "Acme Ltd" 4, blank 4, "Acme Holdings" 9; to "Northwind": +" Trade" 6, +" Trader" 7.
        Tool({"Client", "Northwind", "Acme", "NORTHWIND", "Bolt"},
             {"Customer|Id", "Northwind Trade|1", "Northwind Trader|2", " northwind|3", "Northwind Trade|4", "Acme Ltd|5", "|6", "Acme Holdings|7", "|8"},
             Sub(f)
                 Assert.Equal({"Acme", "Bolt", "Northwind"}, Col(f.dbg1))     ' distinct in any case, sorted
                 Pick(f.dbg1, "Northwind")
                 f.bFind.PerformClick()
                 Assert.Equal({"Northwind Trade", " northwind"}, Col(f.dbg2))
                 Pick(f.dbg1, "Acme")
                 f.bFind.PerformClick()
                 Assert.Equal({"Acme Ltd", ""}, Col(f.dbg2))                  ' the blanks once
                 Assert.Equal("Acme", f.tMainValue.Text)

                 Pick(f.dbg2, "Acme Ltd")
                 f.bSetEtalon2.PerformClick()
                 f.Button1.PerformClick()
                 Assert.Equal({"Acme Ltd", "", ""}, Col(f.dbg1, 2))
                 f.bSetEtalon1.PerformClick()
                 Assert.Equal("Acme", f.tMainValue.Text)
                 f.Button2.PerformClick()
                 Assert.Equal({"Acme", ""}, Col(f.dbg2, 2))
             End Sub)
    End Sub

    <Fact>
    Public Sub UpdateBothChangesMatchingCellsAndLogs()
        Dim log As String() = Nothing
        Dim main = Tool(Sheet1, {"Customer|Invoiced", "ACME|125", "Cargo|70", " cargo|3", "Acme|4"},
             Sub(f)
                 f.cbxCol1.SelectedIndex = 1
                 Type(f.dbg1, "Acme", "ACME Corp")
                 f.bFind.PerformClick()
                 Assert.Equal({"ACME", "Cargo", " cargo", "Acme"}, Col(f.dbg2))
                 Type(f.dbg2, "Cargo", "Cargo Inc")
                 log = Update(f.bUpdateBoth, UI.Msg(MsgBoxResult.Yes))
                 Assert.Equal({"All data in both grids in the current window will be updated." & vbCrLf & vbCrLf & "Do you want to countinue?"}, UI.Messages)
                 Assert.Equal({"ACME Corp", "Acme Ltd", "Bolt"}, Col(f.dbg1))     ' refilled
                 Assert.DoesNotContain("Cargo", Col(f.dbg2))
                 Assert.All(Col(f.dbg1, 2).Concat(Col(f.dbg2, 2)), Sub(v) Assert.Equal("", v))
             End Sub)
        Assert.Equal({"Client (Old)|Client (New)|Customer (Old)|Customer (New)", "Acme|ACME Corp|Cargo|Cargo Inc"}, log)
        Assert.Equal({"Id|Client|Amount", "1|ACME Corp|100", "2|ACME Corp|50", "3|Acme Ltd|25", "4|Bolt|10", "5|ACME Corp|5"}, Rows(main.AxSpreadsheet1))
        Assert.Equal({"Customer|Invoiced", "ACME|125", "Cargo Inc|70", "Cargo Inc|3", "Acme|4"}, Rows(main.AxSpreadsheet2))
        Assert.True(bPvtRebuildRequest1 And bPvtRebuildRequest2)
    End Sub

    <Fact>
    Public Sub UpdateSpreadsheet1ChangesOnlyItsSheet()
        Dim log As String() = Nothing
        Dim main = Tool(Sheet1, Sheet2,
             Sub(f)
                 f.cbxCol1.SelectedIndex = 1
                 Type(f.dbg1, "Acme Ltd", " Acme Limited ")
                 f.bFind.PerformClick()
                 Type(f.dbg2, "ACME", "Acme Limited")                    ' grid 2 is not Update 1's
                 log = Update(f.bUpdate1, UI.Msg(MsgBoxResult.Yes))
                 Assert.Equal({" acme ", "Acme", "Acme Limited", "Bolt"}, Col(f.dbg1))
             End Sub)
        Assert.Equal({"Client (Old)|Client (New)|Customer (Old)|Customer (New)", "Acme Ltd|Acme Limited||"}, log)
        Assert.Equal({"Id|Client|Amount", "1|Acme|100", "2| acme |50", "3|Acme Limited|25", "4|Bolt|10", "5|ACME|5"}, Rows(main.AxSpreadsheet1))
        Assert.Equal(Sheet2, Rows(main.AxSpreadsheet2))
        Assert.True(bPvtRebuildRequest1)
        Assert.False(bPvtRebuildRequest2)
    End Sub

    <Fact>
    Public Sub UpdateWithoutGoAheadChangesNothing()
        Dim main = Tool(Sheet1, Sheet2,
             Sub(f)
                 Assert.Equal({"Id (Old)|Id (New)|Customer (Old)|Customer (New)"}, Update(f.bUpdate2, UI.Msg(MsgBoxResult.Ok)))
                 Assert.Equal({"No data to update"}, UI.Messages)
                 f.bFind.PerformClick()
                 Type(f.dbg2, "Cargo", "Cargo Inc")
                 UI.Messages.Clear()
                 Update(f.bUpdate2, UI.Msg(MsgBoxResult.No))
                 Assert.Equal({"All data in the grid will be updated." & vbCrLf & vbCrLf & "Do you want to countinue?"}, UI.Messages)
                 Assert.Equal({"", "Cargo Inc", ""}, Col(f.dbg2, 2))
                 Type(f.dbg1, "4", "Four")
                 UI.Messages.Clear()
                 Update(f.bUpdateBoth, UI.Msg(MsgBoxResult.No))                ' No covers both sheets
                 Assert.Equal({"All data in both grids in the current window will be updated." & vbCrLf & vbCrLf & "Do you want to countinue?"}, UI.Messages)
             End Sub)
        Assert.Equal(Sheet2, Rows(main.AxSpreadsheet2))
        Assert.False(bPvtRebuildRequest1 Or bPvtRebuildRequest2)
    End Sub

    <Fact>
    Public Sub FindSimilarWithoutSpreadsheet2ColumnListsNothing()
        Tool(Sheet1, Sheet2,
             Sub(f)
                 f.cbxCol2.SelectedIndex = -1                            ' no column (a name typed that is none)
                 f.bFind.PerformClick()
                 Assert.Empty(Col(f.dbg2))
             End Sub)
    End Sub
End Class
