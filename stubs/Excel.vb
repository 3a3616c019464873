' Stand-in (not the real program) for Excel as clsUseExcel drives it by late-bound COM:
' CreateObject("Excel.Application") makes this Application. Only the members that clsUseExcel
' calls; the workbook lives in memory and SaveAs / Workbooks.Open write and read it as plain XML
' (Workbook) at the path given. No user interface: Visible is only a flag, which Quit clears.
Imports System.Runtime.InteropServices

<ProgId("Excel.Application")>
Public Class Application
    Public Property DisplayAlerts As Boolean = True
    Public Property ScreenUpdating As Boolean = True
    Public Property Visible As Boolean
    ''' <summary>The active sheet, and the cell selected on each sheet (A1 until one is).</summary>
    Friend ActiveSheet As SheetData
    Friend ReadOnly Selected As New Dictionary(Of SheetData, Range)

    Public ReadOnly Property ActiveCell As Range
        Get
            If Not Selected.ContainsKey(ActiveSheet) Then Selected(ActiveSheet) = New Range(Me, ActiveSheet, 1, 1)
            Return Selected(ActiveSheet)
        End Get
    End Property

    Public ReadOnly Property Workbooks As Workbooks
        Get
            Return New Workbooks(Me)
        End Get
    End Property

    Public Sub Quit()
        Visible = False
    End Sub
End Class

Public Class Workbooks
    Private ReadOnly app As Application

    Public Sub New(app As Application)
        Me.app = app
    End Sub

    ''' <summary>A new workbook has one sheet, Sheet1.</summary>
    Public Function Add() As ExcelWorkbook
        Return New ExcelWorkbook(app, Stubs.Workbook.CreateNew())
    End Function

    Public Function Open(filename As String) As ExcelWorkbook
        Return New ExcelWorkbook(app, Stubs.Workbook.Load(filename))
    End Function
End Class

Public Class ExcelWorkbook
    Private ReadOnly app As Application
    Private ReadOnly book As Workbook

    Public Sub New(app As Application, book As Workbook)
        Me.app = app
        Me.book = book
        app.ActiveSheet = book.Sheets(0)
    End Sub

    Public ReadOnly Property Worksheets As Worksheets
        Get
            Return New Worksheets(app, book)
        End Get
    End Property

    Public Sub SaveAs(Filename As String)
        book.Save(Filename)
    End Sub
End Class

Public Class Worksheets
    Private ReadOnly app As Application
    Private ReadOnly book As Workbook

    Public Sub New(app As Application, book As Workbook)
        Me.app = app
        Me.book = book
    End Sub

    ''' <summary>By 1-based position or by name; an unknown one throws.</summary>
    Default Public ReadOnly Property Item(index As Object) As Worksheet
        Get
            Dim s As SheetData
            If TypeOf index Is String Then
                s = book.Find(CStr(index))
            Else
                Dim i As Integer = CInt(index)
                s = If(i >= 1 AndAlso i <= book.Sheets.Count, book.Sheets(i - 1), Nothing)
            End If
            If s Is Nothing Then Throw New ArgumentException("No such sheet: " & CStr(index))
            Return New Worksheet(app, book, s)
        End Get
    End Property

    ''' <summary>A new sheet, first in the book, named SheetN until renamed.</summary>
    Public Function Add() As Worksheet
        Dim s As New SheetData("Sheet" & (book.Sheets.Count + 1))
        book.Sheets.Insert(0, s)
        Return New Worksheet(app, book, s)
    End Function
End Class

Public Class Worksheet
    Private ReadOnly book As Workbook
    Private ReadOnly data As SheetData
    Public ReadOnly Property Application As Application

    Public Sub New(app As Application, book As Workbook, data As SheetData)
        Me.Application = app
        Me.book = book
        Me.data = data
    End Sub

    Public Property Name As String
        Get
            Return data.Name
        End Get
        Set(value As String)
            data.Name = value
        End Set
    End Property

    ''' <summary>-1 visible, 0 hidden, 2 very hidden.</summary>
    Public Property Visible As Integer
        Get
            Return If(data.Visible, -1, 2)
        End Get
        Set(value As Integer)
            data.Visible = (value = -1)
        End Set
    End Property

    Public Sub Activate()
        Application.ActiveSheet = data
    End Sub

    Public Sub delete()
        book.Sheets.Remove(data)
    End Sub

    Public Function Range(a1 As String) As Range
        Dim area() As Integer = Workbook.ParseRange(a1)
        Return New Range(Application, data, area(0), area(1), area(2), area(3))
    End Function

    ''' <summary>Reading gives the cell; assigning stores the value in it.</summary>
    Public Property Cells(row As Integer, column As Integer) As Object
        Get
            Return New Range(Application, data, row, column)
        End Get
        Set(value As Object)
            data.SetCell(row, column, value)
        End Set
    End Property
End Class

Public Class Range
    Private ReadOnly app As Application
    Private ReadOnly data As SheetData
    Private ReadOnly area() As Integer

    Public Sub New(app As Application, data As SheetData, row As Integer, column As Integer, Optional lastRow As Integer = 0, Optional lastColumn As Integer = 0)
        Me.app = app
        Me.data = data
        Me.area = {row, column, Math.Max(row, lastRow), Math.Max(column, lastColumn)}
    End Sub

    Public ReadOnly Property Row As Integer
        Get
            Return area(0)
        End Get
    End Property

    Public ReadOnly Property Column As Integer
        Get
            Return area(1)
        End Get
    End Property

    ''' <summary>The first cell's value; Nothing when it is empty.</summary>
    Public Property Value As Object
        Get
            Return data.GetCell(area(0), area(1))
        End Get
        Set(value As Object)
            data.SetCell(area(0), area(1), value)
        End Set
    End Property

    Public Sub [Select]()
        app.ActiveSheet = data
        app.Selected(data) = Me
    End Sub

    Public Sub ClearContents()
        For r As Integer = area(0) To area(2)
            For c As Integer = area(1) To area(3)
                data.SetCell(r, c, Nothing)
            Next
        Next
    End Sub

    Public ReadOnly Property Interior As Interior
        Get
            Dim fill As Object = Nothing
            If Not data.Fills.TryGetValue(SheetData.Key(area(0), area(1)), fill) Then
                fill = New Interior()
                data.Fills(SheetData.Key(area(0), area(1))) = fill
            End If
            Return DirectCast(fill, Interior)
        End Get
    End Property
End Class

''' <summary>A cell's fill: no fill is white (16777215) with pattern none (-4142).</summary>
Public Class Interior
    Private colorValue As Integer = 16777215
    Public Property Pattern As Object = -4142

    ''' <summary>An RGB number, red in the low byte; setting one makes the pattern solid (1).</summary>
    Public Property Color As Integer
        Get
            Return colorValue
        End Get
        Set(value As Integer)
            colorValue = value
            Pattern = 1
        End Set
    End Property
End Class
