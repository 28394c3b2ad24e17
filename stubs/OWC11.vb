' Stand-in for the Office Web Components spreadsheet model (OWC11): a small working replacement of its
' workbook, sheets and ranges, kept in memory and read/written as XML Spreadsheet 2003. Shared by the
' AxOWC11 control and the Excel stand-in.

Namespace OWC11

    ' A value passed by reference in event arguments (e.cancel.Value = True).
    Public Class [ByRef]
        Public Value As Object
    End Class

    Friend Class Cell
        Public Value As Object, Align As Integer = 1, Color As Integer = 16777215, Bold As Boolean
        Public Function IsEmpty() As Boolean
            Return Value Is Nothing AndAlso Align = 1 AndAlso Color = 16777215 AndAlso Not Bold
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly ws As Worksheets
        Friend Act As Worksheet, FileName As String
        Friend OnChange As Action, OnSelect As Action(Of Range)   ' set by the owning control

        Public Sub New()
            ws = New Worksheets(Me)
            Act = New Worksheet(Me, "Sheet1")
            ws.List.Add(Act)
        End Sub

        Public ReadOnly Property Worksheets As Worksheets
            Get
                Return ws
            End Get
        End Property
        Public ReadOnly Property Sheets As Worksheets
            Get
                Return ws
            End Get
        End Property
        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return Act
            End Get
        End Property

        Friend Sub Changed()
            If OnChange IsNot Nothing Then OnChange()
        End Sub

        ' The workbook as XML Spreadsheet 2003; only cells with a value are written.
        Public Function ToXml() As String
            Dim ns As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"
            Dim root As New XElement(ns + "Workbook", New XAttribute("xmlns", ns.NamespaceName), New XAttribute(XNamespace.Xmlns + "ss", ns.NamespaceName))
            For Each s In ws.List
                Dim tbl As New XElement(ns + "Table"), lastR = 0
                ' Alignment, fill colour, bold, column widths, hidden rows and the AutoFilter
                ' range are not written, so a save and reload loses them. Excel, by contrast,
                ' writes styles and column widths into XML Spreadsheet.
                For Each g In s.Data.Where(Function(kv) kv.Value.Value IsNot Nothing).GroupBy(Function(kv) CInt(kv.Key >> 16)).OrderBy(Function(x) x.Key)
                    Dim row As New XElement(ns + "Row"), lastC = 0
                    If g.Key <> lastR + 1 Then row.Add(New XAttribute(ns + "Index", g.Key))
                    For Each kv In g.OrderBy(Function(x) x.Key)
                        Dim c = CInt(kv.Key And &HFFFF), v = kv.Value.Value, cel As New XElement(ns + "Cell")
                        If c <> lastC + 1 Then cel.Add(New XAttribute(ns + "Index", c))
                        cel.Add(New XElement(ns + "Data", New XAttribute(ns + "Type", If(TypeOf v Is Double, "Number", "String")),
                            If(TypeOf v Is Double, CDbl(v).ToString("R", CultureInfo.InvariantCulture), Convert.ToString(v))))
                        row.Add(cel) : lastC = c
                    Next
                    tbl.Add(row) : lastR = g.Key
                Next
                root.Add(New XElement(ns + "Worksheet", New XAttribute(ns + "Name", s.Name), tbl))
            Next
            ' Mono prefixes the elements with ss:; text is escaped, so only tags hold "<ss:".
            Return "<?xml version=""1.0""?>" & vbCrLf & root.ToString().Replace("<ss:", "<").Replace("</ss:", "</")
        End Function

        ' Replaces the sheets with those of an XML Spreadsheet 2003 text; the first sheet becomes active.
        Public Sub FromXml(xml As String)
            Dim ns As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"
            Dim list As New List(Of Worksheet)
            For Each we In XDocument.Parse(xml).Root.Elements(ns + "Worksheet")
                Dim s As New Worksheet(Me, CStr(we.Attribute(ns + "Name"))), r = 0
                For Each re In we.Elements(ns + "Table").Elements(ns + "Row")
                    r = If(re.Attribute(ns + "Index") Is Nothing, r + 1, CInt(re.Attribute(ns + "Index")))
                    Dim c = 0
                    For Each ce In re.Elements(ns + "Cell")
                        c = If(ce.Attribute(ns + "Index") Is Nothing, c + 1, CInt(ce.Attribute(ns + "Index")))
                        Dim d = ce.Element(ns + "Data")
                        ' Data of any Type other than Number, such as DateTime or Boolean, is kept
                        ' as a string, and formulas, styles and column widths are not read. Excel
                        ' reads dates as dates and keeps formulas and formatting.
                        If d IsNot Nothing Then s.SetValue(r, c, If(CStr(d.Attribute(ns + "Type")) = "Number", CObj(Double.Parse(d.Value, CultureInfo.InvariantCulture)), d.Value))
                    Next
                Next
                list.Add(s)
            Next
            If list.Count = 0 Then list.Add(New Worksheet(Me, "Sheet1"))
            ws.List.Clear() : ws.List.AddRange(list) : Act = list(0)
            Changed()
        End Sub

        ' Excel stand-in: the file format code is ignored, the file always holds XML Spreadsheet 2003.
        Public Sub SaveAs(fileName As String, Optional fileFormat As Object = Nothing)
            File.WriteAllText(fileName, ToXml())
            Me.FileName = fileName
        End Sub
        Public Sub Save()
            SaveAs(FileName)
        End Sub
        Public Sub Close(Optional saveChanges As Object = Nothing)
            If saveChanges IsNot Nothing AndAlso CBool(saveChanges) Then Save()
        End Sub
    End Class

    Public Class Worksheets
        Implements IEnumerable
        Friend ReadOnly List As New List(Of Worksheet), Book As Workbook

        Friend Sub New(b As Workbook)
            Book = b
        End Sub

        ' 1-based index or sheet name (case-insensitive).
        Default Public ReadOnly Property Item(index As Object) As Worksheet
            Get
                If TypeOf index Is Worksheet Then Return index
                If TypeOf index Is String Then
                    Dim s = List.FirstOrDefault(Function(x) String.Equals(x.Name, index, StringComparison.OrdinalIgnoreCase))
                    If s Is Nothing Then Throw New ArgumentException("No sheet named " & index)
                    Return s
                End If
                Return List(CInt(index) - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ' New sheet before the active one (or Before/After a given sheet); it becomes active.
        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing) As Worksheet
            Dim n = 1
            While List.Any(Function(x) String.Equals(x.Name, "Sheet" & n, StringComparison.OrdinalIgnoreCase))
                n += 1
            End While
            Dim s As New Worksheet(Book, "Sheet" & n)
            List.Insert(If(After IsNot Nothing, List.IndexOf(Item(After)) + 1, List.IndexOf(If(Before Is Nothing, Book.Act, Item(Before)))), s)
            s.Activate()
            Return s
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

    Public Class Worksheet
        Friend ReadOnly Book As Workbook
        Friend ReadOnly Data As New Dictionary(Of Long, Cell)          ' key: row << 16 | column
        Friend ReadOnly HidRows As New HashSet(Of Integer), HidCols As New HashSet(Of Integer)
        Friend ReadOnly Widths As New Dictionary(Of Integer, Double)
        Friend FilterRange As Range
        Private nm As String, uR, uC As Integer, uOk As Boolean

        Friend Sub New(b As Workbook, name As String)
            Book = b : nm = name
        End Sub

        Public Property Name As String
            Get
                Return nm
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) OrElse value.Length > 31 OrElse value.IndexOfAny(":\/?*[]".ToCharArray()) >= 0 OrElse
                   Book.Worksheets.List.Any(Function(x) x IsNot Me AndAlso String.Equals(x.Name, value, StringComparison.OrdinalIgnoreCase)) Then
                    Throw New ArgumentException("Invalid sheet name: " & value)
                End If
                nm = value
            End Set
        End Property

        Public Sub Activate()
            Book.Act = Me : Book.Changed()
        End Sub

        Public Sub Delete()
            Dim l = Book.Worksheets.List, i = l.IndexOf(Me)
            If l.Count = 1 Then Throw New InvalidOperationException("A workbook must keep at least one sheet")
            l.RemoveAt(i)
            If Book.Act Is Me Then Book.Act = l(Math.Min(i, l.Count - 1))
            Book.Changed()
        End Sub

        Public Function Cells(r As Integer, c As Integer) As Range
            Return New Range(Me, r, c, r, c, 0)
        End Function

        Public Function Range(cell1 As Range, cell2 As Range) As Range
            Return New Range(Me, Math.Min(cell1.Row, cell2.Row), Math.Min(cell1.Column, cell2.Column),
                Math.Max(cell1.R2, cell2.R2), Math.Max(cell1.C2, cell2.C2), 0)
        End Function

        ' Rows(r): one whole row; Rows(): all rows (Count is the used range's).
        Public Function Rows(Optional r As Integer = 0) As Range
            Used()
            ' Rows() stops at the last used row and column, whereas in Excel Rows() covers every
            ' row of the sheet and its Count is the sheet's full row count.
            Return If(r = 0, New Range(Me, 1, 1, uR, uC, 1) With {.All = True}, New Range(Me, r, 1, r, uC, 1))
        End Function

        Public Function Columns(Optional c As Integer = 0) As Range
            Used()
            Return If(c = 0, New Range(Me, 1, 1, uR, uC, 2) With {.All = True}, New Range(Me, 1, c, uR, c, 2))
        End Function

        Public ReadOnly Property UsedRange As Range
            Get
                Used()
                Return New Range(Me, 1, 1, uR, uC, 0)
            End Get
        End Property

        Private Sub Used()
            If uOk Then Return
            uR = 1 : uC = 1
            For Each kv In Data
                If kv.Value.Value IsNot Nothing Then uR = Math.Max(uR, CInt(kv.Key >> 16)) : uC = Math.Max(uC, CInt(kv.Key And &HFFFF))
            Next
            uOk = True
        End Sub

        Friend Function GetCell(r As Integer, c As Integer) As Cell
            Dim x As Cell = Nothing
            Data.TryGetValue(CLng(r) << 16 Or c, x)
            Return If(x, New Cell)
        End Function

        ' Changes one cell (creating it when needed, dropping it when back to empty).
        Friend Sub Edit(r As Integer, c As Integer, f As Action(Of Cell))
            Dim k = CLng(r) << 16 Or c, x As Cell = Nothing
            If Not Data.TryGetValue(k, x) Then x = New Cell : Data(k) = x
            Dim had = x.Value IsNot Nothing
            f(x)
            If x.IsEmpty() Then Data.Remove(k)
            If x.Value IsNot Nothing Then
                uR = Math.Max(uR, r) : uC = Math.Max(uC, c)
            ElseIf had Then
                uOk = False
            End If
            Book.Changed()
        End Sub

        Friend Sub SetValue(r As Integer, c As Integer, v As Object)
            If v IsNot Nothing Then
                Dim t = Type.GetTypeCode(v.GetType())
                ' Numbers of any numeric type become Double. Date and Boolean values are kept as
                ' they are, so ToXml later writes them as String data where Excel would write
                ' DateTime or Boolean data.
                If t >= TypeCode.SByte AndAlso t <= TypeCode.Decimal Then v = Convert.ToDouble(v)
                If TypeOf v Is String AndAlso CStr(v) = "" Then v = Nothing
            End If
            Edit(r, c, Sub(x) x.Value = v)
        End Sub

        Friend Sub Touch(Optional dropUsed As Boolean = False)
            If dropUsed Then uOk = False
            Book.Changed()
        End Sub
    End Class

    Public Class Interior
        Private ReadOnly rg As Range
        Friend Sub New(r As Range)
            rg = r
        End Sub
        Public Property Color As Integer
            Get
                Return rg.Sh.GetCell(rg.Row, rg.Column).Color
            End Get
            Set(value As Integer)
                rg.ForEach(Sub(x) x.Color = value)
            End Set
        End Property
    End Class

    Public Class Font
        Private ReadOnly rg As Range
        Friend Sub New(r As Range)
            rg = r
        End Sub
        Public Property Bold As Boolean
            Get
                Return rg.Sh.GetCell(rg.Row, rg.Column).Bold
            End Get
            Set(value As Boolean)
                rg.ForEach(Sub(x) x.Bold = value)
            End Set
        End Property
    End Class

    ' A rectangle on a sheet. Kind: 0 cells, 1 rows, 2 columns (what Count counts and Hidden acts on).
    Public Class Range
        Implements IEnumerable
        Friend ReadOnly Sh As Worksheet, R2, C2, Kind As Integer
        Friend All As Boolean   ' Rows()/Columns() of the whole sheet
        Private ReadOnly r1, c1 As Integer

        Friend Sub New(s As Worksheet, ra As Integer, ca As Integer, rb As Integer, cb As Integer, k As Integer)
            Sh = s : r1 = ra : c1 = ca : R2 = rb : C2 = cb : Kind = k
        End Sub

        Public ReadOnly Property Row As Integer
            Get
                Return r1
            End Get
        End Property
        Public ReadOnly Property Column As Integer
            Get
                Return c1
            End Get
        End Property
        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Sh, r1, c1, R2, C2, 1)
            End Get
        End Property
        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Sh, r1, c1, R2, C2, 2)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return If(Kind = 2, 1, R2 - r1 + 1) * If(Kind = 1, 1, C2 - c1 + 1)
            End Get
        End Property
        Public ReadOnly Property Cells As Range
            Get
                Return Me
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return (From r In Enumerable.Range(r1, R2 - r1 + 1) From c In Enumerable.Range(c1, C2 - c1 + 1) Select Sh.Cells(r, c)).GetEnumerator()
        End Function

        ' The top-left value as shown.
        Public ReadOnly Property Text As String
            Get
                ' No number format is applied: a Double comes out through Convert.ToString in the
                ' current culture, whereas Excel's Text gives the cell as formatted on screen.
                Return Convert.ToString(Value)
            End Get
        End Property

        Public Property Value As Object
            Get
                ' A range of several cells gives only its top-left value here, whereas Excel
                ' returns a two-dimensional array of all its values.
                Return Sh.GetCell(r1, c1).Value
            End Get
            Set(v As Object)
                For r = r1 To R2
                    For c = c1 To C2
                        Sh.SetValue(r, c, v)
                    Next
                Next
            End Set
        End Property

        Public Property HorizontalAlignment As Integer
            Get
                Return Sh.GetCell(r1, c1).Align
            End Get
            Set(value As Integer)
                ForEach(Sub(x) x.Align = value)
            End Set
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property
        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Public Property Hidden As Boolean
            Get
                Dim s = If(Kind = 2, Sh.HidCols, Sh.HidRows)
                Return Enumerable.Range(If(Kind = 2, c1, r1), If(Kind = 2, C2 - c1, R2 - r1) + 1).All(Function(i) s.Contains(i))
            End Get
            Set(value As Boolean)
                Dim s = If(Kind = 2, Sh.HidCols, Sh.HidRows)
                If All And Not value Then s.Clear()
                For i = If(Kind = 2, c1, r1) To If(Kind = 2, C2, R2)
                    If value Then s.Add(i) Else s.Remove(i)
                Next
                Sh.Touch()
            End Set
        End Property

        Public Property ColumnWidth As Double
            Get
                Dim w As Double
                Return If(Sh.Widths.TryGetValue(c1, w), w, 8.43)
            End Get
            Set(value As Double)
                For c = c1 To C2
                    Sh.Widths(c) = value
                Next
                Sh.Touch()
            End Set
        End Property

        Public Sub Clear()
            For Each k In Sh.Data.Keys.Where(Function(x) Inside(CInt(x >> 16), CInt(x And &HFFFF))).ToList()
                Sh.Data.Remove(k)
            Next
            Sh.Touch(True)
        End Sub

        Public Sub AutoFilter()
            ' Only the range is recorded: no rows are filtered and no buttons appear, and a second
            ' call does not remove the filter. Excel's AutoFilter without arguments toggles the
            ' filter instead.
            Sh.FilterRange = Me
        End Sub

        ' Makes this range the selection of the owning control (if any).
        Public Sub [Select]()
            If Sh.Book.OnSelect IsNot Nothing Then Sh.Book.OnSelect(Me)
        End Sub

        Friend Function Inside(r As Integer, c As Integer) As Boolean
            Return r >= r1 AndAlso r <= R2 AndAlso c >= c1 AndAlso c <= C2
        End Function

        Friend Sub ForEach(f As Action(Of Cell))
            For r = r1 To R2
                For c = c1 To C2
                    Sh.Edit(r, c, f)
                Next
            Next
        End Sub
    End Class
End Namespace
