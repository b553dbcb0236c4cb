' Stand-in for Excel's object model (Microsoft.Office.Interop.Excel). Excel does not run here: a
' workbook keeps its cells in memory, evaluates =PRODUCT(...) formulas, and loads and saves as
' Excel 2003 XML Spreadsheet (values and link addresses).
Imports System.Text.RegularExpressions
Imports <xmlns:ss="urn:schemas-microsoft-com:office:spreadsheet">

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlSortOrder
        xlAscending = 1
        xlDescending = 2
    End Enum

    Public Enum XlYesNoGuess
        xlYes = 1
        xlNo = 2
    End Enum

    Public Enum XlSortOrientation
        xlSortColumns = 1
    End Enum

    Public Enum XlSortDataOption
        xlSortNormal = 0
    End Enum

    Public Enum XlBordersIndex
        xlEdgeLeft = 7
        xlEdgeTop = 8
        xlEdgeBottom = 9
        xlEdgeRight = 10
    End Enum

    Public Enum XlLineStyle
        xlContinuous = 1
        ''' <summary>
        ''' Excel gives xlLineStyleNone a different, negative value; here it is 2.
        ''' </summary>
        xlLineStyleNone = 2
    End Enum

    Public Enum XlBorderWeight
        xlThin = 2
    End Enum

    Public Enum XlColorIndex
        ''' <summary>
        ''' Excel gives xlColorIndexAutomatic a different, negative value; here it is 1.
        ''' </summary>
        xlColorIndexAutomatic = 1
    End Enum

    Public Class Workbook
        Private ReadOnly m_Sheets As New List(Of Worksheet)
        Friend ActiveSheet As Worksheet

        Public ReadOnly Property Worksheets(ByVal Index As String) As Worksheet
            Get
                Dim found As Worksheet = m_Sheets.FirstOrDefault(Function(sheet) sheet.Name = Index)
                ' Only lookup by name is offered, and a missing name throws ArgumentException
                ' here; Excel's Worksheets also accepts a position and fails with a COM error.
                If found Is Nothing Then Throw New ArgumentException("No worksheet named " & Index)
                Return found
            End Get
        End Property

        Friend Shared Function FromXml(ByVal xml As XElement) As Workbook
            Dim book As New Workbook
            For Each sheetXml As XElement In xml.<ss:Worksheet>
                Dim sheet As New Worksheet(book, sheetXml.@ss:Name)
                Dim row As Integer = 0
                For Each rowXml As XElement In sheetXml.<ss:Table>.<ss:Row>
                    row = If(rowXml.@ss:Index <> "", CInt(rowXml.@ss:Index), row + 1)
                    Dim column As Integer = 0
                    For Each cellXml As XElement In rowXml.<ss:Cell>
                        column = If(cellXml.@ss:Index <> "", CInt(cellXml.@ss:Index), column + 1)
                        Dim cell As Cell = sheet.Cell(row, column)
                        cell.Address = cellXml.@ss:HRef
                        Dim data As XElement = cellXml.<ss:Data>.FirstOrDefault()
                        If data Is Nothing Then Continue For
                        If data.@ss:Type = "Number" Then cell.Value = XmlConvert.ToDouble(data.Value) Else cell.Value = data.Value
                    Next
                Next
                book.m_Sheets.Add(sheet)
            Next
            Return book
        End Function

        Friend Function ToXml() As XElement
            Return <ss:Workbook><%= m_Sheets.Select(Function(sheet) sheet.ToXml()) %></ss:Workbook>
        End Function
    End Class

    Public Class Worksheet
        Private Shared ReadOnly ProductFormula As New Regex("^=PRODUCT\(([A-Z]+)(\d+):([A-Z]+)(\d+)\)$", RegexOptions.IgnoreCase)
        Private ReadOnly m_Book As Workbook
        ''' <summary>Row r is m_Rows(r - 1): its cells by column number.</summary>
        Private ReadOnly m_Rows As New List(Of Dictionary(Of Integer, Cell))
        Friend ReadOnly ColumnWidths As New Dictionary(Of Integer, Double)

        Friend Sub New(ByVal book As Workbook, ByVal name As String)
            m_Book = book
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property PageSetup As New PageSetup
        Public ReadOnly Property Hyperlinks As New Hyperlinks

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 0, 0)
            End Get
        End Property

        Public ReadOnly Property Columns(ByVal Index As Integer) As Range
            Get
                Return New Range(Me, 0, Index)
            End Get
        End Property

        Public ReadOnly Property Rows(ByVal Index As Integer) As Range
            Get
                Return New Range(Me, Index, 0)
            End Get
        End Property

        Public Sub Activate()
            m_Book.ActiveSheet = Me
        End Sub

        ''' <summary>The cell, made when it is first written.</summary>
        Friend Function Cell(ByVal row As Integer, ByVal column As Integer) As Cell
            While m_Rows.Count < row
                m_Rows.Add(New Dictionary(Of Integer, Cell))
            End While
            If Not m_Rows(row - 1).ContainsKey(column) Then m_Rows(row - 1)(column) = New Cell
            Return m_Rows(row - 1)(column)
        End Function

        ''' <summary>What the cell shows: its value, or what its =PRODUCT(...) formula gives.</summary>
        Friend Function ValueAt(ByVal row As Integer, ByVal column As Integer) As Object
            If row > m_Rows.Count OrElse Not m_Rows(row - 1).ContainsKey(column) Then Return Nothing
            Dim value As Object = m_Rows(row - 1)(column).Value
            ' Only =PRODUCT over one cell rectangle is evaluated; any other formula comes back as
            ' its own text, where Excel would return the computed result.
            Dim formula As Match = ProductFormula.Match(If(TryCast(value, String), ""))
            If Not formula.Success Then Return value
            Dim product As Double = 1
            Dim counted As Boolean = False
            For r As Integer = CInt(formula.Groups(2).Value) To CInt(formula.Groups(4).Value)
                For c As Integer = ColumnNumber(formula.Groups(1).Value) To ColumnNumber(formula.Groups(3).Value)
                    Dim factor As Object = ValueAt(r, c)
                    If TypeOf factor Is Double Then
                        product *= CDbl(factor)
                        counted = True
                    End If
                Next
            Next
            Return If(counted, product, 0.0)
        End Function

        Private Shared Function ColumnNumber(ByVal letters As String) As Integer
            Return letters.ToUpper().Aggregate(0, Function(number, letter) number * 26 + Asc(letter) - 64)
        End Function

        ''' <summary>Removes the row; the rows below move up.</summary>
        Friend Sub DeleteRow(ByVal row As Integer)
            If row <= m_Rows.Count Then m_Rows.RemoveAt(row - 1)
        End Sub

        ''' <summary>Orders the rows from firstRow on by the column: numbers, then text, blanks last.</summary>
        Friend Sub SortRows(ByVal column As Integer, ByVal firstRow As Integer, ByVal descending As Boolean, ByVal matchCase As Boolean)
            If m_Rows.Count < firstRow Then Return
            Dim text As StringComparer = If(matchCase, StringComparer.CurrentCulture, StringComparer.CurrentCultureIgnoreCase)
            Dim order As Comparer(Of Object) = Comparer(Of Object).Create(
                Function(a, b)
                    If TypeOf a Is Double AndAlso TypeOf b Is Double Then Return CDbl(a).CompareTo(CDbl(b))
                    If TypeOf a Is Double OrElse TypeOf b Is Double Then Return If(TypeOf a Is Double, -1, 1)
                    Return text.Compare(CStr(a), CStr(b))
                End Function)
            Dim body As List(Of Dictionary(Of Integer, Cell)) = m_Rows.Skip(firstRow - 1).ToList()
            Dim key As Func(Of Dictionary(Of Integer, Cell), Object) = Function(cells) If(cells.ContainsKey(column), cells(column).Value, Nothing)
            Dim filled As IEnumerable(Of Dictionary(Of Integer, Cell)) = body.Where(Function(cells) key(cells) IsNot Nothing)
            filled = If(descending, filled.OrderByDescending(key, order), filled.OrderBy(key, order))
            Dim sorted As List(Of Dictionary(Of Integer, Cell)) = filled.Concat(body.Where(Function(cells) key(cells) Is Nothing)).ToList()
            m_Rows.RemoveRange(firstRow - 1, body.Count)
            m_Rows.AddRange(sorted)
        End Sub

        Friend Function ToXml() As XElement
            Return <ss:Worksheet ss:Name=<%= Name %>>
                       <ss:Table>
                           <%= From row In Enumerable.Range(1, m_Rows.Count)
                               Where m_Rows(row - 1).Values.Any(Function(cell) cell.Value IsNot Nothing OrElse cell.Address IsNot Nothing)
                               Select <ss:Row ss:Index=<%= row %>>
                                          <%= From entry In m_Rows(row - 1).OrderBy(Function(found) found.Key)
                                              Where entry.Value.Value IsNot Nothing OrElse entry.Value.Address IsNot Nothing
                                              Select CellXml(ValueAt(row, entry.Key), entry.Key, entry.Value.Address) %>
                                      </ss:Row> %>
                       </ss:Table>
                   </ss:Worksheet>
        End Function

        Private Shared Function CellXml(ByVal value As Object, ByVal column As Integer, ByVal address As String) As XElement
            Dim cell As XElement = <ss:Cell ss:Index=<%= column %> ss:HRef=<%= address %>/>
            If value IsNot Nothing Then
                cell.Add(<ss:Data ss:Type=<%= If(TypeOf value Is Double, "Number", "String") %>><%= value %></ss:Data>)
            End If
            Return cell
        End Function
    End Class

    Friend Class Cell
        Public Value As Object
        Public Address As String
        Public ReadOnly Borders As New Dictionary(Of XlBordersIndex, Border)
    End Class

    Public Class Range
        Private ReadOnly m_Sheet As Worksheet
        Private ReadOnly m_Row As Integer     ' 0: every row
        Private ReadOnly m_Column As Integer  ' 0: every column

        Friend Sub New(ByVal sheet As Worksheet, ByVal row As Integer, ByVal column As Integer)
            m_Sheet = sheet
            m_Row = row
            m_Column = column
        End Sub

        ''' <summary>The cell at that row and column of the sheet.</summary>
        Default Public ReadOnly Property Item(ByVal RowIndex As Integer, ByVal ColumnIndex As Integer) As Range
            Get
                Return New Range(m_Sheet, RowIndex, ColumnIndex)
            End Get
        End Property

        ''' <summary>Empty text clears the cell; numbers are kept as Double.</summary>
        Public Property Value As Object
            Get
                Return m_Sheet.ValueAt(m_Row, m_Column)
            End Get
            Set(ByVal value As Object)
                If TypeOf value Is String AndAlso CStr(value) = "" Then
                    value = Nothing
                ElseIf value IsNot Nothing AndAlso TypeOf value IsNot String AndAlso TypeOf value IsNot Boolean AndAlso IsNumeric(value) Then
                    value = CDbl(value)
                End If
                m_Sheet.Cell(m_Row, m_Column).Value = value
            End Set
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(m_Sheet.Cell(m_Row, m_Column))
            End Get
        End Property

        Public WriteOnly Property ColumnWidth As Double
            Set(ByVal value As Double)
                ' Unlike Excel's ColumnWidth, this one cannot be read, and ToXml does not save the
                ' widths.
                m_Sheet.ColumnWidths(m_Column) = value
            End Set
        End Property

        Friend Sub Link(ByVal address As String)
            m_Sheet.Cell(m_Row, m_Column).Address = address
        End Sub

        ''' <summary>Deletes a whole row.</summary>
        Public Sub Delete()
            ' Excel deletes only the range's own cells, but here every Delete removes the whole
            ' row of m_Row, even when the range is a single cell.
            m_Sheet.DeleteRow(m_Row)
        End Sub

        ''' <summary>Sorts the sheet's rows by the key column; with a header the first row stays.</summary>
        Public Sub Sort(Optional ByVal Key1 As Object = Nothing, Optional ByVal Order1 As XlSortOrder = XlSortOrder.xlAscending,
                        Optional ByVal Header As XlYesNoGuess = XlYesNoGuess.xlNo, Optional ByVal OrderCustom As Object = Nothing,
                        Optional ByVal MatchCase As Boolean = False, Optional ByVal Orientation As XlSortOrientation = XlSortOrientation.xlSortColumns,
                        Optional ByVal DataOption1 As XlSortDataOption = XlSortDataOption.xlSortNormal)
            ' Unlike Excel, this sorts all of the sheet's rows, whatever range it is called on.
            ' Key1 must be a Range here, whereas Excel also accepts a text key. OrderCustom,
            ' Orientation and DataOption1 are ignored, and only xlYes keeps a header row.
            m_Sheet.SortRows(DirectCast(Key1, Range).m_Column, If(Header = XlYesNoGuess.xlYes, 2, 1), Order1 = XlSortOrder.xlDescending, MatchCase)
        End Sub
    End Class

    Public Class Borders
        Private ReadOnly m_Cell As Cell

        Friend Sub New(ByVal cell As Cell)
            m_Cell = cell
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As XlBordersIndex) As Border
            Get
                If Not m_Cell.Borders.ContainsKey(Index) Then m_Cell.Borders(Index) = New Border
                Return m_Cell.Borders(Index)
            End Get
        End Property
    End Class

    Public Class Border
        Public Property LineStyle As Object
        Public Property Weight As Object
        Public Property ColorIndex As Object
    End Class

    Public Class PageSetup
        Public Property CenterHeader As String
    End Class

    Public Class Hyperlinks
        ''' <summary>Shows the text in the anchor cell and keeps the address there.</summary>
        Public Function Add(ByVal Anchor As Object, ByVal Address As String, Optional ByVal SubAddress As Object = Nothing,
                            Optional ByVal ScreenTip As Object = Nothing, Optional ByVal TextToDisplay As Object = Nothing) As Object
            ' Excel returns a Hyperlink object, but here the anchor Range is returned, and
            ' SubAddress and ScreenTip are ignored.
            Dim target As Range = DirectCast(Anchor, Range)
            target.Value = If(TextToDisplay, Address)
            target.Link(Address)
            Return target
        End Function
    End Class

End Namespace
