''' <summary>
''' Finds text in the spreadsheet xlo, from the cell after the active one, row by row and wrapping.
''' </summary>
Public Class frmFind

    ''' <summary>
    ''' Set by the caller before Show; OK searches its active sheet, starting from its active cell.
    ''' </summary>
    Public xlo As AxOWC11.AxSpreadsheet
    ''' <summary>
    ''' Window brought back to the front when this form closes; Nothing skips that.
    ''' </summary>
    Public oSource As Form

    Public Property What() As String
        Get
            Return tWhat.Text
        End Get
        Set(ByVal value As String)
            tWhat.Text = value
        End Set
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim nRows As Integer = xlo.ActiveSheet.UsedRange.Rows.Count
        Dim nCols As Integer = xlo.ActiveSheet.UsedRange.Columns.Count
        Dim r As Integer = xlo.ActiveCell.Row
        Dim c As Integer = xlo.ActiveCell.Column
        ' Both sides are upper-cased, so the match ignores case.
        Dim s As String = What.ToUpper

        ' Each used cell is tried at most once, and the active cell itself comes last; with 3
        ' columns and active cell (2,3), the first cell tried is (3,1).
        For i As Integer = 1 To nRows * nCols
            c += 1
            If c > nCols Then
                c = 1
                r += 1
                If r > nRows Then r = 1
            End If
            If xlo.ActiveSheet.Cells(r, c).Text.ToUpper.Contains(s) Then
                xlo.ActiveSheet.Cells(r, c).Select()
                Exit Sub
            End If
        Next
        MsgBox("Cannot find """ & What & """")
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub

    Private Sub frmFind_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If oSource IsNot Nothing Then oSource.Activate()
    End Sub
End Class
