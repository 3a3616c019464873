' Stand-in (not the real program): the workbook that the spreadsheet stand-ins in this folder keep
' in memory, with its sheets and cells, written to and read from a plain XML file.
Imports System.Xml.Linq

Public Class SheetData
    Public Name As String
    Public Visible As Boolean = True
    ''' <summary>Cell contents by row and column, 1-based: a Double or a String.</summary>
    Public ReadOnly Cells As New Dictionary(Of Long, Object)
    ''' <summary>Cell fills by the same key (Excel stand-in only; not saved).</summary>
    Public ReadOnly Fills As New Dictionary(Of Long, Object)

    Public Sub New(name As String)
        Me.Name = name
    End Sub

    Public Shared Function Key(row As Integer, col As Integer) As Long
        Return CLng(row) * 100000L + col
    End Function

    Public Function GetCell(row As Integer, col As Integer) As Object
        Dim v As Object = Nothing
        Cells.TryGetValue(Key(row, col), v)
        Return v
    End Function

    Public Sub SetCell(row As Integer, col As Integer, value As Object)
        If value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value) = "") Then
            Cells.Remove(Key(row, col))
        Else
            Cells(Key(row, col)) = value
        End If
    End Sub

    ''' <summary>The cell's text as a sheet shows it: numbers in the invariant culture.</summary>
    Public Function GetText(row As Integer, col As Integer) As String
        Dim v As Object = GetCell(row, col)
        If TypeOf v Is Double Then Return CDbl(v).ToString(Globalization.CultureInfo.InvariantCulture)
        Return If(CStr(v), "")
    End Function
End Class

Public Class Workbook
    Public ReadOnly Sheets As New List(Of SheetData)

    ''' <summary>A new workbook has one sheet, Sheet1.</summary>
    Public Shared Function CreateNew() As Workbook
        Dim wb As New Workbook()
        wb.Sheets.Add(New SheetData("Sheet1"))
        Return wb
    End Function

    Public Function Find(name As String) As SheetData
        Return Sheets.Find(Function(s) String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Sub Save(path As String)
        Dim root As New XElement("workbook")
        For Each s As SheetData In Sheets
            Dim sx As New XElement("sheet", New XAttribute("name", s.Name), New XAttribute("visible", s.Visible))
            For Each kv In s.Cells.OrderBy(Function(c) c.Key)
                Dim num As Boolean = TypeOf kv.Value Is Double
                sx.Add(New XElement("cell", New XAttribute("row", kv.Key \ 100000L), New XAttribute("col", kv.Key Mod 100000L),
                                    New XAttribute("type", If(num, "number", "text")),
                                    If(num, CDbl(kv.Value).ToString("R", Globalization.CultureInfo.InvariantCulture), CStr(kv.Value))))
            Next
            root.Add(sx)
        Next
        root.Save(path)
    End Sub

    Public Shared Function Load(path As String) As Workbook
        Dim wb As New Workbook()
        For Each sx As XElement In XElement.Load(path).Elements("sheet")
            Dim s As New SheetData(CStr(sx.Attribute("name"))) With {.Visible = CBool(sx.Attribute("visible"))}
            For Each cx As XElement In sx.Elements("cell")
                Dim v As Object = cx.Value
                If CStr(cx.Attribute("type")) = "number" Then v = Double.Parse(cx.Value, Globalization.CultureInfo.InvariantCulture)
                s.SetCell(CInt(cx.Attribute("row")), CInt(cx.Attribute("col")), v)
            Next
            wb.Sheets.Add(s)
        Next
        Return wb
    End Function

    ''' <summary>
    ''' Reads "B2" or "B2:D11" into first row, first column, last row, last column (1-based).
    ''' </summary>
    Public Shared Function ParseRange(a1 As String) As Integer()
        Dim parts() As String = a1.ToUpperInvariant().Split(":"c)
        Dim first() As Integer = ParseCell(parts(0))
        Dim last() As Integer = ParseCell(parts(parts.Length - 1))
        Return {first(0), first(1), last(0), last(1)}
    End Function

    Private Shared Function ParseCell(a1 As String) As Integer()
        Dim col As Integer = 0, i As Integer = 0
        While i < a1.Length AndAlso Char.IsLetter(a1(i))
            col = col * 26 + (AscW(a1(i)) - AscW("A"c) + 1)
            i += 1
        End While
        Dim row As Integer
        If col = 0 OrElse Not Integer.TryParse(a1.Substring(i), row) OrElse row < 1 Then
            Throw New ArgumentException("Not a cell name: " & a1)
        End If
        Return {row, col}
    End Function
End Class
