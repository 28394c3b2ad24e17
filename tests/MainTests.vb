' The main window: two sheets loaded through its Open buttons, the matched values, View All / Matched.
Public Class MainTests
    ''' <summary>
    ''' Every item is cast to String, so a combo box holding any other item type would make the cast
    ''' throw.
    ''' </summary>
    Private Shared Function Items(c As ComboBox) As String()
        Return UI.Run(Function() c.Items.Cast(Of String)().ToArray())
    End Function

    ' The data rows (2 and down) a sheet shows.
    Private Shared Function Shown(x As AxOWC11.AxSpreadsheet) As Integer()
        ' Range(2, Count - 1) yields rows 2 to Count, so a used range of 5 rows (a header plus
        ' four data rows) gives 2, 3, 4, 5 before the hidden ones are dropped.
        Return UI.Run(Function() Enumerable.Range(2, x.ActiveSheet.UsedRange.Rows.Count - 1).Where(Function(r) Not x.ActiveSheet.Rows(r).Hidden).ToArray())
    End Function

    ' Job 1: the application shows the splash screen with its image, then the main window.
    <Fact>
    Public Sub StartsWithSplashThenMainWindow()
        ' My.Application is a non-public static property of the generated MyProject type, so it is
        ' read by reflection. OnCreateSplashScreen and OnCreateMainForm are protected, which is
        ' why the NonPublic instance flags are used below.
        Dim app = GetType(frmMain).Assembly.GetType("Reconciliation.My.MyProject").GetProperty("Application", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        UI.Run(Sub()
                   app.GetType().GetMethod("OnCreateSplashScreen", flags).Invoke(app, Nothing)
                   app.GetType().GetMethod("OnCreateMainForm", flags).Invoke(app, Nothing)
               End Sub)
        Assert.IsType(Of frmSplashScreen)(app.SplashScreen)
        Assert.NotNull(app.SplashScreen.BackgroundImage)
        Assert.Same(UI.MyForm(Of frmMain)(), app.ApplicationContext.MainForm)
    End Sub

    <Fact>
    Public Sub LoadsBothSheetsWithColumnsAndRowCounts()
        Dim main = UI.Run(Function() New frmMain)
        UI.Run(Sub() main.Show())
        ' Both flags are cleared first, so the final check proves that loading the two sheets sets
        ' both rebuild flags.
        bPvtRebuildRequest1 = False : bPvtRebuildRequest2 = False
        UI.Expect(UI.File(MakeFile("main1", "Client|Amount", "Acme|100", "Bolt|50", "acme |25")))
        UI.Run(Sub() main.bOpen1.PerformClick())
        Assert.Equal({"Client", "Amount"}, Items(main.cbxCol1))
        Assert.Equal("Rows: 3 of 3", UI.Run(Function() main.lRows1.Text))
        Assert.False(UI.Run(Function() main.bNames.Enabled Or main.bPivot.Enabled))      ' until both sheets hold data

        UI.Expect(UI.File(MakeFile("main2", "Customer|Invoiced", "ACME|125", "Cargo|70")))
        UI.Run(Sub() main.bOpen2.PerformClick())
        Assert.Equal({"Customer", "Invoiced"}, Items(main.cbxCol2))
        Assert.Equal("Rows: 2 of 2", UI.Run(Function() main.lRows2.Text))
        ' Acme, "acme " and ACME count as one value, listed with its first spelling. Bolt is only
        ' on sheet 1 and Cargo is only on sheet 2, so neither is matched.
        Assert.Equal({"Acme"}, Items(main.cbxValues))
        Assert.True(UI.Run(Function() main.bNames.Enabled And main.bPivot.Enabled))
        Assert.True(bPvtRebuildRequest1 And bPvtRebuildRequest2)
        UI.Run(Sub() main.Close())
    End Sub

    <Fact>
    Public Sub MatchedAndViewAllFilterBothSheets()
        Dim main = LoadMain({"Client|Amount", "Acme|100", "Bolt|50", "acme |25", "Cargo|5"}, {"Customer|Invoiced", " ACME|125", "Cargo|50", "Bolt|9", "bolt|1"})
        Assert.Equal({"Acme", "Bolt", "Cargo"}, Items(main.cbxValues))
        UI.Run(Sub()
                   main.rbMatched.Checked = True
                   main.cbxValues.SelectedItem = "Bolt"
               End Sub)
        ' Bolt is row 3 of sheet 1 and rows 4 and 5 (Bolt, bolt) of sheet 2, so only those rows
        ' stay visible.
        Assert.Equal({3}, Shown(main.AxSpreadsheet1))
        Assert.Equal({4, 5}, Shown(main.AxSpreadsheet2))
        Assert.Equal("Rows: 1 of 4|Rows: 2 of 4", UI.Run(Function() main.lRows1.Text & "|" & main.lRows2.Text))

        UI.Run(Sub() main.cbxValues.SelectedItem = "Acme")                                ' filters again
        ' Acme matches sheet 1 row 2 and the trimmed "acme " at row 4, and " ACME" at sheet 2 row
        ' 2.
        Assert.Equal({2, 4}, Shown(main.AxSpreadsheet1))
        Assert.Equal({2}, Shown(main.AxSpreadsheet2))
        Assert.Equal("Rows: 2 of 4|Rows: 1 of 4", UI.Run(Function() main.lRows1.Text & "|" & main.lRows2.Text))

        UI.Run(Sub() main.rbViewAll.Checked = True)
        Assert.Equal({2, 3, 4, 5}, Shown(main.AxSpreadsheet1))
        Assert.Equal({2, 3, 4, 5}, Shown(main.AxSpreadsheet2))
        Assert.Equal("Rows: 4 of 4|Rows: 4 of 4", UI.Run(Function() main.lRows1.Text & "|" & main.lRows2.Text))

        UI.Run(Sub() main.cbxCol2.SelectedIndex = 1)                                       ' another column: rebuilt
        ' Client names share no value with Invoiced amounts. With Amount {100, 50, 25, 5} against
        ' Invoiced {125, 50, 9, 1}, only 50 is on both sides.
        Assert.Empty(Items(main.cbxValues))
        UI.Run(Sub() main.cbxCol1.SelectedIndex = 1)
        Assert.Equal({"50"}, Items(main.cbxValues))
    End Sub
End Class
