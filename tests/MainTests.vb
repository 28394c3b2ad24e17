Public Class MainTests
    <Fact>
    Public Sub LoadsBothSheetsWithColumnsAndRowCounts()
        Dim main = LoadMain({"Client|Amount", "Acme|100", "Bolt|50", "acme |25"}, {"Customer|Invoiced", "ACME|125", "Cargo|70"})
        Assert.Equal({"Client", "Amount"}, UI.Run(Function() main.cbxCol1.Items.Cast(Of String).ToArray()))
        Assert.Equal("Rows: 3 of 3", UI.Run(Function() main.lRows1.Text))
        Assert.Equal("Rows: 2 of 2", UI.Run(Function() main.lRows2.Text))
        Assert.Equal({"Acme"}, UI.Run(Function() main.cbxValues.Items.Cast(Of String).ToArray()))
    End Sub
End Class
