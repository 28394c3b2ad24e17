' Stand-in for the Office Web Components spreadsheet control (AxOWC11/OWC11): a small working replacement,
' a plain Control (an ActiveX host does not work under Mono) showing the active sheet of its workbook
' (the OWC11 model) in a virtual-mode DataGridView that is rebuilt lazily after model changes.

Namespace AxOWC11

    Public Class ISpreadsheetEventSink_KeyUpEvent
        Public keyCode As Integer, shift As Integer    ' shift: 1 Shift, 2 Ctrl, 4 Alt, or-ed
    End Class

    Public Class ISpreadsheetEventSink_SelectionChangingEvent
        Public range As Object
    End Class

    Public Class ISpreadsheetEventSink_StartEditEvent
        Public selection As Object, initialValue As Object
        Public cancel As New OWC11.[ByRef] With {.Value = False}, errorDescription As New OWC11.[ByRef]
    End Class

    Public Class AxSpreadsheet
        Inherits Control
        Implements ISupportInitialize

        Public Event DblClick(ByVal sender As Object, ByVal e As EventArgs)
        Public Event KeyUpEvent(ByVal sender As Object, ByVal e As ISpreadsheetEventSink_KeyUpEvent)
        Public Event SelectionChanging(ByVal sender As Object, ByVal e As ISpreadsheetEventSink_SelectionChangingEvent)
        Public Event StartEdit(ByVal sender As Object, ByVal e As ISpreadsheetEventSink_StartEditEvent)

        Public Property OcxState As AxHost.State        ' ignored
        Public Property DataSource As Object            ' ignored
        Public ReadOnly Property Workbook As New OWC11.Workbook

        Private WithEvents grid As New DataGridView With {.Dock = DockStyle.Fill, .VirtualMode = True, .AllowUserToAddRows = False,
            .AllowUserToDeleteRows = False, .AllowUserToResizeRows = False, .RowHeadersWidth = 50}
        Private ReadOnly boldFont As System.Drawing.Font
        Private sel, act As OWC11.Range, upd As Boolean = True, dirty As Boolean = True, pending, busy As Boolean, dragFrom As Point

        Public Sub New()
            boldFont = New System.Drawing.Font(grid.Font, FontStyle.Bold)
            Controls.Add(grid)
            Workbook.OnChange = AddressOf Changed
            Workbook.OnSelect = AddressOf SelectRange
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public ReadOnly Property ActiveSheet As OWC11.Worksheet
            Get
                Return Workbook.ActiveSheet
            End Get
        End Property
        Public ReadOnly Property Sheets As OWC11.Worksheets
            Get
                Return Workbook.Worksheets
            End Get
        End Property
        Public ReadOnly Property Worksheets As OWC11.Worksheets
            Get
                Return Workbook.Worksheets
            End Get
        End Property
        Public Function Cells(r As Integer, c As Integer) As OWC11.Range
            Return ActiveSheet.Cells(r, c)
        End Function

        ' Current selection (A1 of the active sheet by default) and its active cell.
        Public ReadOnly Property Selection As OWC11.Range
            Get
                Return If(sel IsNot Nothing AndAlso sel.Sh Is ActiveSheet, sel, ActiveSheet.Cells(1, 1))
            End Get
        End Property
        Public ReadOnly Property ActiveCell As OWC11.Range
            Get
                Return If(act IsNot Nothing AndAlso act.Sh Is ActiveSheet, act, ActiveSheet.Cells(1, 1))
            End Get
        End Property

        ' False holds redrawing; True redraws what changed meanwhile.
        Public Property ScreenUpdating As Boolean
            Get
                Return upd
            End Get
            Set(value As Boolean)
                upd = value
                If upd AndAlso dirty AndAlso IsHandleCreated Then Rebuild()
            End Set
        End Property

        Public Property XMLData As String
            Get
                ' The XML here carries only sheet names and cell values. Alignment, colours, bold,
                ' column widths and hidden rows are dropped, unlike the OWC11 XMLData, which keeps
                ' cell formatting.
                Return Workbook.ToXml()
            End Get
            Set(value As String)
                Workbook.FromXml(value)
            End Set
        End Property

        ' Any model change: redraw once the current code has finished.
        Private Sub Changed()
            dirty = True
            If upd AndAlso Not pending AndAlso IsHandleCreated Then pending = True : BeginInvoke(New MethodInvoker(AddressOf Redraw))
        End Sub

        Private Sub Redraw()
            pending = False
            If upd AndAlso dirty AndAlso Not IsDisposed Then Rebuild()
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            Rebuild()
        End Sub

        Private Sub Rebuild()
            Dim s = ActiveSheet, u = s.UsedRange, g = Selection
            ' The grid covers only the used range plus a margin: at least 30 rows and 12 columns,
            ' and further if the selection reaches beyond that. For example, 40 used rows give 45
            ' grid rows. In OWC11 the user can scroll to any cell of the sheet.
            Dim nr = Math.Max(Math.Max(u.Rows.Count + 5, 30), g.R2), nc = Math.Max(Math.Max(u.Columns.Count + 3, 12), g.C2)
            dirty = False : pending = False : busy = True
            grid.CurrentCell = Nothing
            grid.RowCount = 0
            grid.ColumnCount = nc
            For c = 1 To nc
                Dim n = "", k = c
                Do While k > 0
                    k -= 1 : n = Chr(65 + k Mod 26) & n : k \= 26
                Loop
                With grid.Columns(c - 1)
                    .HeaderText = n : .SortMode = DataGridViewColumnSortMode.NotSortable
                    .Width = CInt(s.Columns(c).ColumnWidth * 7 + 5) : .Visible = Not s.HidCols.Contains(c)
                End With
            Next
            grid.RowCount = nr
            For r = 1 To nr
                grid.Rows(r - 1).HeaderCell.Value = CStr(r)
                If s.HidRows.Contains(r) Then grid.Rows(r - 1).Visible = False
            Next
            grid.Invalidate()
            ShowSelection()
        End Sub

        ' Moves the grid's selection to Selection/ActiveCell without raising events.
        Private Sub ShowSelection()
            Dim g = Selection, a = ActiveCell
            busy = True
            If a.Row <= grid.RowCount AndAlso a.Column <= grid.ColumnCount AndAlso grid.Rows(a.Row - 1).Visible AndAlso grid.Columns(a.Column - 1).Visible Then
                grid.CurrentCell = grid(a.Column - 1, a.Row - 1)
            End If
            grid.ClearSelection()
            For r = g.Row To Math.Min(g.R2, grid.RowCount)
                For c = g.Column To Math.Min(g.C2, grid.ColumnCount)
                    grid(c - 1, r - 1).Selected = True
                Next
            Next
            busy = False
        End Sub

        ' Range.Select() from code.
        Private Sub SelectRange(rg As OWC11.Range)
            If rg.Sh IsNot ActiveSheet Then rg.Sh.Activate()
            sel = rg : act = rg.Sh.Cells(rg.Row, rg.Column)
            If Not dirty AndAlso IsHandleCreated Then ShowSelection()
            RaiseEvent SelectionChanging(Me, New ISpreadsheetEventSink_SelectionChangingEvent With {.range = rg})
        End Sub

        ' A selection made in the grid (click, keys); raises SelectionChanging only when it differs.
        Private Sub grid_SelectionChanged(sender As Object, e As EventArgs) Handles grid.SelectionChanged
            If busy OrElse grid.CurrentCell Is Nothing Then Return
            Dim cs = grid.SelectedCells.Cast(Of DataGridViewCell)().ToList(), s = ActiveSheet
            If cs.Count = 0 Then Return
            Dim rg = s.Range(s.Cells(cs.Min(Function(x) x.RowIndex) + 1, cs.Min(Function(x) x.ColumnIndex) + 1),
                             s.Cells(cs.Max(Function(x) x.RowIndex) + 1, cs.Max(Function(x) x.ColumnIndex) + 1))
            Dim a = s.Cells(grid.CurrentCell.RowIndex + 1, grid.CurrentCell.ColumnIndex + 1), g = Selection
            If rg.Row = g.Row AndAlso rg.Column = g.Column AndAlso rg.R2 = g.R2 AndAlso rg.C2 = g.C2 AndAlso a.Row = ActiveCell.Row AndAlso a.Column = ActiveCell.Column Then Return
            sel = rg : act = a
            RaiseEvent SelectionChanging(Me, New ISpreadsheetEventSink_SelectionChangingEvent With {.range = sel})
        End Sub

        ' Mono's grid has no drag selection: a drag with the left button selects from the pressed cell.
        Private Sub grid_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grid.CellMouseDown
            dragFrom = New Point(e.ColumnIndex, e.RowIndex)
        End Sub

        Private Sub grid_CellMouseMove(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grid.CellMouseMove
            If e.Button <> MouseButtons.Left OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse dragFrom.X < 0 OrElse dragFrom.Y < 0 Then Return
            Dim s = ActiveSheet, g = Selection
            If g.Row = Math.Min(dragFrom.Y, e.RowIndex) + 1 AndAlso g.R2 = Math.Max(dragFrom.Y, e.RowIndex) + 1 AndAlso
               g.Column = Math.Min(dragFrom.X, e.ColumnIndex) + 1 AndAlso g.C2 = Math.Max(dragFrom.X, e.ColumnIndex) + 1 Then Return
            s.Range(s.Cells(dragFrom.Y + 1, dragFrom.X + 1), s.Cells(e.RowIndex + 1, e.ColumnIndex + 1)).Select()
        End Sub

        Private Sub grid_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles grid.CellDoubleClick
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            ActiveSheet.Cells(e.RowIndex + 1, e.ColumnIndex + 1).Select()
            RaiseEvent DblClick(Me, EventArgs.Empty)
        End Sub

        Private Sub grid_KeyUp(sender As Object, e As KeyEventArgs) Handles grid.KeyUp
            RaiseEvent KeyUpEvent(Me, New ISpreadsheetEventSink_KeyUpEvent With {.keyCode = e.KeyCode,
                .shift = If(e.Shift, 1, 0) Or If(e.Control, 2, 0) Or If(e.Alt, 4, 0)})
        End Sub

        Private Sub grid_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles grid.CellBeginEdit
            Dim c = ActiveSheet.Cells(e.RowIndex + 1, e.ColumnIndex + 1)
            Dim a As New ISpreadsheetEventSink_StartEditEvent With {.selection = c, .initialValue = c.Value}
            RaiseEvent StartEdit(Me, a)
            e.Cancel = CBool(a.cancel.Value)
        End Sub

        ' The typed text becomes the cell's value: a Double when it parses as a number.
        Private Sub grid_CellValuePushed(sender As Object, e As DataGridViewCellValueEventArgs) Handles grid.CellValuePushed
            Dim t = Convert.ToString(e.Value), d As Double
            ' No formula is evaluated here: typed text such as =A1+1 is stored as that string,
            ' unlike OWC11, which computes formulas.
            ActiveSheet.Cells(e.RowIndex + 1, e.ColumnIndex + 1).Value = If(Double.TryParse(t, NumberStyles.Any, CultureInfo.CurrentCulture, d), CObj(d), t)
        End Sub

        Private Sub grid_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs) Handles grid.CellValueNeeded
            ' Values are shown through Convert.ToString in the current culture with no number
            ' format, unlike OWC11, which shows each cell through its number format.
            e.Value = Convert.ToString(ActiveSheet.GetCell(e.RowIndex + 1, e.ColumnIndex + 1).Value)
        End Sub

        Private Sub grid_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles grid.CellFormatting
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim x = ActiveSheet.GetCell(e.RowIndex + 1, e.ColumnIndex + 1)
            If x.Color <> 16777215 Then e.CellStyle.BackColor = ColorTranslator.FromOle(x.Color)
            If x.Align = -4152 OrElse (x.Align = 1 AndAlso TypeOf x.Value Is Double) Then e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If x.Bold Then e.CellStyle.Font = boldFont
        End Sub
    End Class
End Namespace
