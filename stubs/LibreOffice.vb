' Stand-in (not the real program) for LibreOffice Calc as clsUseLibreOffice drives it by late-bound
' COM: CreateObject("com.sun.star.ServiceManager") makes this ServiceManager. Only the members that
' clsUseLibreOffice calls; the document lives in memory and storeAsURL / loadComponentFromURL write
' and read it as plain XML (Workbook) at the path the file URL names. No user interface.
Imports System.Runtime.InteropServices

<ProgId("com.sun.star.ServiceManager")>
Public Class ServiceManager
    Public Function createInstance(name As String) As Object
        If name = "com.sun.star.frame.Desktop" Then Return New Desktop()
        Throw New ArgumentException("Unknown service: " & name)
    End Function
End Class

Public Class Desktop
    ''' <summary>"private:factory/scalc" makes a new document; a file URL loads that file.</summary>
    Public Function loadComponentFromURL(url As String, frame As String, flags As Integer, args As Object()) As Object
        If url = "private:factory/scalc" Then Return New CalcDocument(Workbook.CreateNew())
        Return New CalcDocument(Workbook.Load(CalcDocument.PathOf(url)))
    End Function

    Public Sub terminate()
    End Sub
End Class

Public Class CalcDocument
    Private ReadOnly book As Workbook
    Public Property CurrentSelection As CalcRange

    Public Sub New(book As Workbook)
        Me.book = book
        Me.CurrentSelection = New CalcRange(book.Sheets(0), {1, 1, 1, 1})
    End Sub

    ''' <summary>"file:///" followed by the path with forward slashes.</summary>
    Friend Shared Function PathOf(url As String) As String
        If Not url.StartsWith("file:///") Then Throw New ArgumentException("Not a file URL: " & url)
        Return url.Substring("file:///".Length)
    End Function

    Public ReadOnly Property Sheets As CalcSheets
        Get
            Return New CalcSheets(book)
        End Get
    End Property

    Public Sub storeAsURL(url As String, args As Object())
        book.Save(PathOf(url))
    End Sub

    Public Sub close(deliverOwnership As Boolean)
    End Sub

    Public Function getCurrentController() As CalcDocument
        Return Me
    End Function

    Public Sub [select](range As CalcRange)
        CurrentSelection = range
    End Sub

    ''' <summary>No view here to hold back from redrawing.</summary>
    Public Sub LockControllers()
    End Sub

    Public Sub UnLockControllers()
    End Sub
End Class

Public Class CalcSheets
    Private ReadOnly book As Workbook

    Public Sub New(book As Workbook)
        Me.book = book
    End Sub

    Public Function getByName(name As String) As CalcSheet
        Dim s As SheetData = book.Find(name)
        If s Is Nothing Then Throw New ArgumentException("No sheet named " & name)
        Return New CalcSheet(s)
    End Function

    Public Sub insertNewByName(name As String, position As Short)
        If book.Find(name) IsNot Nothing Then Throw New ArgumentException("A sheet named " & name & " exists")
        book.Sheets.Insert(Math.Min(CInt(position), book.Sheets.Count), New SheetData(name))
    End Sub
End Class

Public Class CalcSheet
    Private ReadOnly data As SheetData

    Public Sub New(data As SheetData)
        Me.data = data
    End Sub

    Public Function getCellRangeByName(a1 As String) As CalcRange
        Return New CalcRange(data, Workbook.ParseRange(a1))
    End Function

    ''' <summary>Column first, then row, both 0-based.</summary>
    Public Function getCellByPosition(column As Integer, row As Integer) As CalcRange
        Return New CalcRange(data, {row + 1, column + 1, row + 1, column + 1})
    End Function

    Public Property IsVisible As Boolean
        Get
            Return data.Visible
        End Get
        Set(value As Boolean)
            data.Visible = value
        End Set
    End Property
End Class

Public Class CellAddress
    Public Row As Integer
    Public Column As Integer
End Class

''' <summary>A cell or a block of cells; String and Value act on the first cell.</summary>
Public Class CalcRange
    Private ReadOnly data As SheetData
    Private ReadOnly area() As Integer

    Public Sub New(data As SheetData, area() As Integer)
        Me.data = data
        Me.area = area
    End Sub

    Public Property [String] As String
        Get
            Return data.GetText(area(0), area(1))
        End Get
        Set(value As String)
            data.SetCell(area(0), area(1), value)
        End Set
    End Property

    Public Property Value As Double
        Get
            Dim v As Object = data.GetCell(area(0), area(1))
            Return If(TypeOf v Is Double, CDbl(v), 0)
        End Get
        Set(value As Double)
            data.SetCell(area(0), area(1), value)
        End Set
    End Property

    ''' <summary>0-based, as in Calc.</summary>
    Public ReadOnly Property CellAddress As CellAddress
        Get
            Return New CellAddress With {.Row = area(0) - 1, .Column = area(1) - 1}
        End Get
    End Property

    ''' <summary>Flags: 1 numbers, 2 dates and times (kept as numbers here too), 4 text.</summary>
    Public Sub clearContents(flags As Integer)
        For r As Integer = area(0) To area(2)
            For c As Integer = area(1) To area(3)
                Dim v As Object = data.GetCell(r, c)
                If (TypeOf v Is Double AndAlso (flags And 3) <> 0) OrElse (TypeOf v Is String AndAlso (flags And 4) <> 0) Then
                    data.SetCell(r, c, Nothing)
                End If
            Next
        Next
    End Sub
End Class
