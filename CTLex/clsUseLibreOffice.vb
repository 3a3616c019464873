' Drives a LibreOffice Calc spreadsheet through its UNO automation bridge with late-bound COM
' calls on Object fields, which is why strict typing is off. Open starts the service manager and
' desktop and loads or creates the document. SelectSheetName then fixes the sheet that every cell
' read, write, clear and select acts on. Close shuts the document and desktop and then releases
' the COM references. Cells are addressed either as A1 strings or as one-based row and column
' numbers, which are turned into UNO's zero-based column-then-row order; R1ToA1 and A1ToR1 convert
' between the two notations without touching the document.
Option Strict Off
Option Explicit On

Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Runtime.InteropServices

''' <summary>
''' Open sets the service manager, desktop and document fields that all later calls share, and
''' currentSheet stays Nothing until SelectSheetName succeeds, so sheet and cell calls made before
''' that fail.
''' </summary>
Public Class clsUseLibreOffice

    ''' <summary>
    ''' Documents collection
    ''' </summary>
    ''' <remarks></remarks>
    Dim document As Object = Nothing

    ''' <summary>
    ''' Spreadsheet document instance
    ''' </summary>
    ''' <remarks></remarks>
    Dim xDoc As Object = Nothing

    ''' <summary>
    ''' Desktop instance
    ''' </summary>
    ''' <remarks></remarks>
    Dim desktop As Object = Nothing

    ''' <summary>
    ''' ServiceManager instance
    ''' </summary>
    ''' <remarks></remarks>
    Dim serviceManager As Object = Nothing

    ''' <summary>
    ''' Current sheet instance
    ''' </summary>
    ''' <remarks></remarks>
    Dim currentSheet As Object = Nothing

    ''' <summary>
    ''' current Cell instance
    ''' </summary>
    ''' <remarks></remarks>
    Dim currentCell As Object = Nothing

    Public Function Open(ByVal FilePath As String, ByVal SheetName As String) As Boolean
        ' A one-element array holding Nothing is passed as the load properties, so the component
        ' loads with default settings.
        Dim args(0) As Object
        Try

            '新規OPENオフィス生成
            serviceManager = CreateObject("com.sun.star.ServiceManager")

            'desktopサービスを生成
            desktop = serviceManager.createInstance("com.sun.star.frame.Desktop")

            '新規BOOKクリエイト
            If FilePath = "" Then
                ' An empty path opens a new, untitled Calc document from the factory URL instead
                ' of a file.
                xDoc = desktop.loadComponentFromURL(("private:factory/scalc"), "_blank", 0, args)
            Else
                ' convert filePath to a file URL
                Dim strUrl As String = "file:///" & FilePath.Replace("\", "/")
                xDoc = desktop.loadComponentFromURL(strUrl, "_blank", 0, args)
            End If
            Return True
        Catch ex As Exception

            ' Any failure, including LibreOffice not being installed, is reported only as False;
            ' fields set before the failure keep their values.
            Return False
        End Try
    End Function
    Public Sub Close(ByVal FilePath As String, Optional ByVal CancelSave As Boolean = True)
        Try
            ' Close the Workbook
            Call xDoc.close(True)
            Threading.Thread.Sleep(200)
            ' Close the Application
            Call desktop.terminate()
            Threading.Thread.Sleep(200)
        Catch ex As Exception
            ' Any exception from closing or terminating lands here, yet the references below are
            ' still released.
            MsgBox("Excel is already finished.")
        End Try
        ' ComRelease takes its argument ByRef and sets each field to Nothing, so a second Close
        ' finds nothing to release.
        ComRelease(currentSheet, False)
        ComRelease(xDoc, False)
        ComRelease(desktop, False)
        ComRelease(serviceManager, False)
        ' Collecting, waiting for finalizers and collecting again lets the runtime drop the COM
        ' wrappers that the released references still kept alive.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        GC.Collect()
    End Sub

    Public Sub Save(ByVal FilePath As String)
        Dim Args(0) As Object
        ' Without a loaded document there is nothing to store, so the call is silently skipped.
        If xDoc Is Nothing Then Exit Sub
        Try
            ' convert filePath to a file URL
            Dim strUrl As String = "file:///" & FilePath.Replace("\", "/")
            ' storeAsURL writes to the new location and makes it the document's location, using
            ' the same path-to-URL rule as Open.
            Call xDoc.storeAsURL(strUrl, Args)
            Threading.Thread.Sleep(200)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' OLEオートメーション オブジェクトの解放
    ''' </summary>
    ''' <param name="obj">対象オブジェクト</param>
    ''' <param name="isFinalRelease">inc/decフラグ</param>
    Private Sub ComRelease(Of T As Class)( _
        ByRef obj As T, _
        Optional ByVal isFinalRelease As Boolean = False)

        Dim msgFlg As Boolean = False

        ' A Nothing argument needs no release and returns at once.
        If obj Is Nothing Then
            If msgFlg Then
                MessageBox.Show("Nothing です。")
            End If
            Return
        End If

        Dim refCount As Integer = 0
        Try
            If Marshal.IsComObject(obj) Then
                If isFinalRelease Then
                    ' FinalReleaseComObject drops every reference the runtime wrapper holds, while
                    ' ReleaseComObject drops one and returns the count still left.
                    refCount = Marshal.FinalReleaseComObject(obj)
                Else
                    refCount = Marshal.ReleaseComObject(obj)
                End If
                If msgFlg AndAlso refCount <> 0 Then
                    Try
                        MessageBox.Show(TypeName(obj) & " 要調査！ デクリメントされていません。")
                    Catch ex As Exception
                        MessageBox.Show(" 要調査！ デクリメントされていません。")
                    End Try
                    Return
                End If
            Else
                If msgFlg Then
                    MessageBox.Show("ComObject ではありませんので、解放処理の必要はありません。")
                End If
            End If
        Finally
            ' The Finally clause runs on every path, including the early Return above, so the
            ' caller's variable always ends up Nothing.
            obj = Nothing
        End Try
    End Sub
    '/////////////////////////////////////////////////////////////////////////////////
    '///  シート操作
    '/////////////////////////////////////////////////////////////////////////////////

    Public Function SelectSheetName(ByVal sname As String) As Boolean
        Try
            ' On failure currentSheet keeps the sheet picked before, so later cell calls still act
            ' on that sheet.
            currentSheet = xDoc.Sheets.getByName(sname)
        Catch ex As Exception

            Return False
        End Try

        Return True
    End Function
    Public Function ActivateSheet() As Boolean
        Return True
    End Function
    Public Sub AddSheet(ByVal sname As String)
        ' Index 0 puts the new sheet in front of all the others; it does not become currentSheet.
        xDoc.Sheets.insertNewByName(sname, 0)
    End Sub
    '/////////////////////////////////////////////////////////////////////////////////
    '///  R1C1をA1に変換
    '/////////////////////////////////////////////////////////////////////////////////
    Public Function R1ToA1(ByVal r1 As Integer, ByVal c1 As Integer) As String
        Dim en As String
        Dim cols As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        en = ""

        ' Columns outside 1 to 16384 show a message box and yield "A1" instead of raising an
        ' error.
        If c1 < 1 Or c1 > 16384 Then
            MessageBox.Show("指定が間違っています。")
            en = "A1"
            Return en
        End If

        If c1 <= 26 Then
            en = cols(c1 - 1) & r1
        ElseIf c1 <= 702 Then
            ' For two letters, (c1-1)\26-1 picks the first letter and (c1-1) Mod 26 the second, so
            ' R1ToA1(5, 28) gives "AB5".
            en = cols((c1 - 1) \ 26 - 1) & cols((c1 - 1) Mod 26) & r1
        Else
            ' Three letters start at column 703, so R1ToA1(1, 729) gives (26\676)=0 for "A", 26\26
            ' Mod 26=1 for "B" and 728 Mod 26=0 for "A", that is "ABA1".
            en = cols((c1 - 703) \ 676) & cols((c1 - 703) \ 26 Mod 26) & cols((c1 - 1) Mod 26) & r1
        End If
        Return en
    End Function

    Public Function A1ToR1(ByVal A1 As String) As Integer()
        Dim arr As String
        Dim a2 As String
        Dim c1 As Integer, i As Integer
        Dim RC(1) As Integer
        RC(0) = 0 : RC(1) = 0

        A1 = A1.ToUpper()
        i = A1.Length
        Dim num As String = ""
        Dim alpha As String = ""
        Dim k As String
        For a As Integer = 0 To i - 1
            k = A1.Substring(a, 1)
            ' The range &H40 to &H5A also admits "@", which the letter filter further down drops;
            ' letters and digits are gathered apart, whatever their order.
            If AscW(k) >= &H40 And AscW(k) <= &H5A Then
                alpha = alpha & k
            ElseIf AscW(k) >= &H30 And AscW(k) <= &H39 Then
                num = num & k
            Else
                Windows.Forms.MessageBox.Show("指定が間違っています。")
                ' Any other character, a space included, shows a message and returns {0, 0}.
                Return RC
            End If
        Next
        A1 = alpha
        '1文字以外の場合、末尾に数字があった場合どう処理するか
        '//////////////////////////////////////////////////////////////
        arr = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        a2 = A1.ToUpper
        Dim c2 As String = ""
        i = a2.Length
        ' Only the first three letters are used, matching the three-letter limit of R1ToA1.
        If i > 3 Then
            i = 3
        End If

        For a As Integer = 0 To i - 1
            If arr.IndexOf(a2.Substring(a, 1)) >= 0 Then
                c2 = c2 + a2.Substring(a, 1)
            End If
        Next
        i = c2.Length

        c1 = 0
        If i = 1 Then
            c1 = arr.IndexOf(c2) + 1
        ElseIf i = 2 Then
            ' Letters are read as base-26 digits running from 1 to 26, so "AB" gives 1*26 + 2 = 28
            ' and "AB12" returns {12, 28}, row first.
            c1 = (arr.IndexOf(c2.Substring(0, 1)) + 1) * 26
            c1 = c1 + arr.IndexOf(c2.Substring(1, 1)) + 1
        ElseIf i = 3 Then
            c1 = (arr.IndexOf(c2.Substring(0, 1)) + 1) * 676
            c1 = c1 + (arr.IndexOf(c2.Substring(1, 1)) + 1) * 26
            c1 = c1 + arr.IndexOf(c2.Substring(2, 1)) + 1
        End If
        ' No digits (a column alone) gives row 0, as no letters gives column 0.
        If num <> "" Then RC(0) = CInt(num)
        RC(1) = c1
        Return RC
    End Function
    '///////////////////////////////////////////////////////////
    '///  セル書込み
    '///////////////////////////////////////////////////////////
    Public Sub WriteCell(ByVal strA1 As String, ByVal dat As String)
        Try

            ' The address is passed to getCellRangeByName as given, and errors such as an unknown
            ' address leave the cell unchanged without notice.
            strA1.ToUpper()
            Dim myRange As Object = currentSheet.getCellRangeByName(strA1)

            'myRange.setString(dat)にならない
            myRange.String = dat
        Catch ex As Exception

        End Try
    End Sub


    Public Sub WriteCell(ByVal r As Integer, ByVal c As Integer, ByVal dat As String)
        Try
            ' getCellByPosition takes a zero-based column and then row, so WriteCell(1, 1, ...)
            ' writes to A1.
            Dim myRange As Object = currentSheet.getCellByPosition(c - 1, r - 1)
            myRange.String = dat
        Catch ex As Exception
        End Try
    End Sub
    '///////////////////////////////////////
    '//# \@=String 必要ある?
    '///////////////////////////////////////

    Public Sub WriteCell(ByVal r As Integer, ByVal c As Integer, ByVal dat As Double)
        Try
            Dim myRange As Object = currentSheet.getCellByPosition(c - 1, r - 1)
            ' Setting Value rather than String stores a number that formulas can use, not text.
            myRange.Value = dat
        Catch ex As Exception
        End Try
    End Sub
    '///////////////////////////////////////
    'Selection.Select
    '///////////////////////////////////////
    Public Sub SelectCell(ByVal r As Integer, ByVal c As Integer)
        Try
            Dim myCurrentController As Object, obj As Object
            ' Selecting through the document's controller moves the visible cursor, which
            ' GetPositionRC later reads back.
            myCurrentController = xDoc.getCurrentController()
            obj = currentSheet.getCellByPosition(c - 1, r - 1)
            myCurrentController.select(obj)

        Catch ex As Exception
        End Try
    End Sub
    Public Sub SelectCell(ByVal strA1 As String)
        Try
            Dim myCurrentController As Object, obj As Object

            strA1.ToUpper()
            myCurrentController = xDoc.getCurrentController()
            obj = currentSheet.getCellRangeByName(strA1)
            myCurrentController.select(obj)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub PushInterior(ByVal r As Integer, ByVal c As Integer)

    End Sub

    Public Sub PopInterior(ByVal r As Integer, ByVal c As Integer)

    End Sub


    Public Sub SetColor(ByVal r As Integer, ByVal c As Integer, ByVal col As Color)

    End Sub
    Public Function ReadCell(ByVal strA1 As String) As String
        Dim s As String = ""
        Try
            strA1.ToUpper()
            Dim obj As Object = currentSheet.getCellRangeByName(strA1)
            ' The String property gives the cell's text as it is shown; any failure returns an
            ' empty string.
            s = obj.String
        Catch ex As Exception
            Return s
        End Try
        Return s
    End Function

    Public Function ClearContents(ByVal strA1 As String) As Boolean
        Dim obj As Object
        Try


            strA1.ToUpper()
            obj = currentSheet.getCellRangeByName(strA1)
            ' The UNO CellFlags 1, 2 and 4 clear numbers, dates and times, and text, while
            ' formulas, notes and formatting stay.
            obj.clearContents(1 + 2 + 4)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    '//////////////////////////////////////////////////////////////
    '//////////////////////////////////////////////////////////////
    Public WriteOnly Property ScreenUpdating() As Boolean
        Set(ByVal Value As Boolean)
            If Value = True Then
                ' UNO counts nested locks, so every False must be matched by a True before the
                ' view redraws again.
                xDoc.UnLockControllers() 'LO
            Else
                xDoc.LockControllers() 'LO
            End If
        End Set
    End Property
    '/////////////////////////////////////////////////////////////
    '/////////////////////////////////////////////////////////////
    Const ED_NIL As Integer = 1
    Const ED_VALUE As Integer = 4
    Const ED_DISPLAY As Integer = 2
    Public Function GetPositionRC(ByVal sheetname As String) As Integer()
        Dim rc(1) As Integer
        rc(0) = 0 : rc(1) = 0
        ' An unknown sheet gives {0, 0}, not the position on the sheet picked before.
        If SelectSheetName(sheetname) = False OrElse ActivateSheet() = False Then
            Return rc
        End If


        Try
            ' CellAddress is zero-based, so a cursor on B3 (column 1, row 2) returns {3, 2}; a
            ' selection that has no CellAddress, such as a range of several cells, throws and
            ' leaves {0, 0}.
            Dim currentSelection As Object = xDoc.CurrentSelection
            rc(0) = currentSelection.CellAddress.Row + 1
            rc(1) = currentSelection.CellAddress.Column + 1

        Catch ex As Exception

        End Try
        Return rc
    End Function

    Public WriteOnly Property HideSheet() As Boolean
        Set(ByVal Value As Boolean)
            If Value = True Then
                ' The value is inverted, so True hides the current sheet and False shows it.
                currentSheet.IsVisible = False
            Else
                currentSheet.IsVisible = True
            End If
        End Set
    End Property

End Class
