' Drives Excel through late-bound COM. Open starts a hidden Excel, opens or creates a workbook,
' picks a sheet and then shows the window. The cell, sheet and colour methods act on the sheet
' held in xlSheet. Close saves if asked, releases each COM reference and quits. Apart from Close,
' Save and the two address converters, methods dereference the fields Open fills, so Open must
' succeed first. Rows and columns are 1-based, and one shared slot lets SetColor and PopInterior
' undo a cell's fill.
Option Explicit On


Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Public Class clsUseExcel

    ''' <summary>
    ''' Nothing before Open and after Close; Save and Close test it to return early.
    ''' </summary>
    Public xlApp = Nothing
    ''' <summary>
    ''' Each of these is taken from the one above it, and xlSheet is the sheet every cell method
    ''' uses.
    ''' </summary>
    Dim xlBooks
    Dim xlBook
    Dim xlSheets
    Dim xlSheet
    Dim xlWork
    Dim xlRange

    Public Function Open(ByVal FilePath As String, ByVal SheetName As String) As Boolean

        Try

            Me.xlApp = CreateObject("Excel.Application") ' Excel起動

        Catch ex As Exception

            ' A failure to start Excel comes back as False; later failures in Open are rethrown.
            MsgBox("Excel could not be started.")
            Return False

        End Try

        ' With alerts off, SaveAs overwrites an existing file without asking, and the delete in
        ' AddSheet needs no confirmation.
        Me.xlApp.DisplayAlerts = False

        Me.xlBooks = Me.xlApp.Workbooks

        ' FilePath must not be Nothing. An empty string creates a new workbook and ignores
        ' SheetName.
        If FilePath.Length = 0 Then

            Me.xlBook = Me.xlBooks.Add
            Me.xlSheets = xlBook.Worksheets
            Me.xlSheet = xlSheets.Item(1)

        Else

            Try
                Me.xlBook = Me.xlBooks.Open(FilePath)
                Me.xlSheets = xlBook.Worksheets

                ' An empty SheetName takes the first sheet. An unknown name throws into the Catch
                ' below.
                If SheetName = "" Then Me.xlSheet = Me.xlSheets.Item(1) Else Me.xlSheet = Me.xlSheets(SheetName)

                Me.xlSheet.Activate()
            Catch
                ' A missing file or sheet: the hidden Excel started above is quit and released
                ' before the error goes on to the caller.
                Me.Close("", False)
                Throw
            End Try

        End If

        ' Excel stays hidden until the book and sheet are ready, so a failed open never shows a
        ' window.
        Me.xlApp.Visible = True

        Return True

    End Function

    ''' <summary>
    ''' When CancelSave is True, which is the default, the book is saved to FilePath first. Save
    ''' errors are shown and closing still goes on.
    ''' </summary>
    Public Sub Close(ByVal FilePath As String, Optional ByVal CancelSave As Boolean = True)

        If (Me.xlApp Is Nothing) Then Return

        If CancelSave Then
            Try
                Me.xlBook.SaveAs(Filename:=FilePath)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        ' Children are released before their parents, and all before Quit, so no wrapper keeps
        ' Excel alive.
        Me.ReleaseComObject(Me.xlSheet)
        Me.ReleaseComObject(Me.xlSheets)
        Me.ReleaseComObject(Me.xlBook)
        Me.ReleaseComObject(Me.xlBooks)

        Try
            Me.xlApp.Quit()


            ' Polls every 200 ms until Excel reports itself hidden. If Excel has already gone,
            ' reading Visible throws, the message below appears and release continues.
            Do
                System.Threading.Thread.Sleep(200)
            Loop While (xlApp.Visible = True)
        Catch ex As Exception
            MsgBox("Excel is already finished.")
        End Try


        ' ReleaseComObject sets the field to Nothing, so a second Close or a later Save returns at
        ' once.
        Me.ReleaseComObject(Me.xlApp)

        ' Collect, wait for finalizers, then collect again: this frees wrappers no longer
        ' referenced, such as those from cell methods, so the Excel process can end.
        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()
        System.GC.Collect()

    End Sub

    ''' <summary>
    ''' Unlike Close, this leaves Excel running. Errors are shown, not thrown.
    ''' </summary>
    Public Sub Save(ByVal FilePath As String)
        If (Me.xlApp Is Nothing) Then Return

        xlApp.DisplayAlerts = False

        Try
            Me.xlBook.SaveAs(Filename:=FilePath)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Lowers the wrapper's reference count, or drops it to zero when isFinalRelease is True. The
    ''' Finally clears the caller's variable even on an early Return, and non-COM values are only
    ''' cleared.
    ''' </summary>
    Private Sub ReleaseComObject(Of T As Class)(ByRef o As T, Optional ByVal isFinalRelease As Boolean = False)

        ' デバッグ用
        Dim isCheck As Boolean = False

        If (o Is Nothing) Then
            If isCheck Then
                MessageBox.Show("Nothing です。")
            End If
            Return
        Else
            Try
                If (Marshal.IsComObject(o)) Then
                    Dim ret As Integer
                    If (isFinalRelease) Then
                        ret = Marshal.FinalReleaseComObject(o)
                    Else
                        ret = Marshal.ReleaseComObject(o)
                    End If

                    If (isCheck AndAlso ret <> 0) Then
                        Try
                            MessageBox.Show(TypeName(o) & " 要調査！ デクリメントされていません。")
                        Catch ex As Exception
                            MessageBox.Show(" 要調査！ デクリメントされていません。")
                        End Try
                        Return
                    End If
                Else
                    If (isCheck) Then
                        MessageBox.Show("ComObject ではありませんので、解放処理の必要はありません。")
                    End If
                End If
            Finally
                o = Nothing
            End Try
        End If

    End Sub

    ''' <summary>
    ''' The old sheet is released before the lookup. After an unknown name, xlSheet stays Nothing
    ''' and cell methods fail until a later call succeeds.
    ''' </summary>
    Public Function SelectSheetName(ByVal sname As String) As Boolean

        Try
            ' ワークシートの選択を解除　これをやらないとエラーになることも
            Me.ReleaseComObject(xlSheet)
            xlSheet = xlSheets.Item(sname)

        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    Public Function ActivateSheet() As Boolean
        Try
            xlSheet.Activate()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Removes any sheet with that name first, ignoring the error when there is none. The new sheet
    ''' does not become xlSheet.
    ''' </summary>
    Public Sub AddSheet(ByVal sname As String)

        Try

            xlSheets(sname).delete

        Catch ex As Exception

        End Try


        xlSheets.Add.Name = sname

    End Sub

    Public Function R1ToA1(ByVal r1 As Integer, ByVal c1 As Integer) As String

        Dim alp = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        Dim ret = ""

        ' 16384 is Excel's last column, XFD. Out-of-range input shows a message and gives "A1".
        If c1 < 1 Or c1 > 16384 Then
            MessageBox.Show("指定が間違っています。")
            ret = "A1"
            Return ret
        End If

        If c1 <= 26 Then
            ret = alp(c1 - 1) & r1
        ElseIf c1 <= 702 Then
            ' Example: c1 = 28 gives (27 \ 26) - 1 = 0, so A, and 27 Mod 26 = 1, so B, which makes
            ' "AB" & r1.
            ret = alp(((c1 - 1) \ 26) - 1) & alp((c1 - 1) Mod 26) & r1
        Else
            ' Three letters count from 703 (AAA). Example: c1 = 729 gives 26 \ 676 = 0, so A, then
            ' (26 \ 26) Mod 26 = 1, so B, then 728 Mod 26 = 0, so A, which makes "ABA".
            ret = alp(((c1 - 703) \ 676)) & alp(((c1 - 703) \ 26) Mod 26) & alp((c1 - 1) Mod 26) & r1
        End If

        Return ret

    End Function

    ''' <summary>
    ''' Returns {row, column}. Letters and digits are gathered wherever they stand, and any other
    ''' character shows a message and returns {0, 0}.
    ''' </summary>
    Public Function A1ToR1(ByVal A1 As String) As Integer()

        Dim arr(1) As Integer
        arr(0) = 0
        arr(1) = 0

        ' 文字を大文字にする
        A1 = A1.ToUpper()
        Dim len As Integer = A1.Length
        Dim strAlpha As String = ""
        Dim strNum As String = ""
        Dim j As Integer
        Dim ch As String

        For j = 0 To len - 1

            ch = A1.Substring(j, 1)

            If AscW(ch) >= 64 And AscW(ch) <= 90 Then
                strAlpha = strAlpha & ch
            ElseIf AscW(ch) >= 48 And AscW(ch) <= 57 Then
                strNum = strNum & ch
            Else
                MessageBox.Show("指定が間違っています。")
                Return arr
            End If

        Next

        A1 = strAlpha
        Dim alp = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        Dim target As String

        Dim A As Integer


        ' 文字を大文字にする
        target = A1.ToUpper()
        Dim i As Integer
        Dim t = ""

        len = target.Length

        ' Only the first three letters count, which is enough to reach column XFD.
        If (len > 3) Then len = 3

        For i = 0 To len - 1

            If alp.IndexOf(target.Substring(i, 1)) >= 0 Then
                t = t & target.Substring(i, 1)
            End If

        Next

        len = t.Length

        A = 0
        ' Example: "AB12" gives t = "AB", A = 1 * 26 + 2 = 28, and the result {12, 28}.
        If len = 1 Then
            A = (alp.IndexOf(t)) + 1
        ElseIf len = 2 Then
            A = (alp.IndexOf(t.Substring(0, 1)) + 1) * 26
            A = A + (alp.IndexOf(t.Substring(1, 1)) + 1)
        ElseIf len = 3 Then
            A = (alp.IndexOf(t.Substring(0, 1)) + 1) * 676
            A = A + (alp.IndexOf(t.Substring(1, 1)) + 1) * 26
            A = A + (alp.IndexOf(t.Substring(2, 1)) + 1)
        End If

        ' No digits (a column alone) gives row 0, as no letters gives column 0.
        If strNum <> "" Then arr(0) = CInt(strNum)
        arr(1) = A
        Return arr

    End Function

    Public Sub WriteCell(ByVal strA1 As String, ByVal dat As String)

        ' 文字を大文字にする
        strA1.ToUpper()

        Dim c
        c = xlSheet.Range(strA1)

        c.Value = dat

    End Sub

    Public Sub WriteCell(ByVal r As Integer, ByVal c As Integer, ByVal dat As String)

        ' The assignment reaches the cell's value through late binding.
        xlSheet.Cells(r, c) = dat

    End Sub

    ''' <summary>
    ''' Selecting moves Excel's active cell, which GetPositionRC reads back.
    ''' </summary>
    Public Sub SelectCell(ByVal r As Integer, ByVal c As Integer)

        Dim o
        o = xlSheet.Cells(r, c)
        o.Select()

    End Sub

    Public Sub SelectCell(ByVal strA1 As String)

        ' 文字を大文字にする
        strA1.ToUpper()

        Dim c
        c = xlSheet.Range(strA1)
        c.Select()

    End Sub

    ''' <summary>
    ''' One saved fill shared by all cells, not a stack. Each push overwrites it, and a pop leaves
    ''' it in place, so it can be applied again or to another cell.
    ''' </summary>
    Dim xlInteriorOrig = Nothing
    Dim xlInteriorOrigPat = Nothing

    Public Sub PushInterior(ByVal r As Integer, ByVal c As Integer)

        Try
            Dim o As Object = xlSheet.Cells(r, c)


            xlInteriorOrig = o.Interior.Color

            xlInteriorOrigPat = o.Interior.Pattern

        Catch ex As Exception

        End Try

    End Sub

    Public Sub PopInterior(ByVal r As Integer, ByVal c As Integer)

        ' Stays Nothing until a push reads a colour, so a pop before any push does nothing.
        If xlInteriorOrig Is Nothing Then Return

        Try
            Dim o As Object = xlSheet.Cells(r, c)

            o.Interior.Color = xlInteriorOrig
            ' Pattern is restored after Color because setting Color makes Excel's pattern solid.
            ' Doing it in this order restores a cell that had no fill.
            o.Interior.Pattern = xlInteriorOrigPat

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Two SetColor calls on one cell before a pop restore the first colour, not the original,
    ''' because the second push overwrites the slot.
    ''' </summary>
    Public Sub SetColor(ByVal r As Integer, ByVal c As Integer, ByVal col As System.Drawing.Color)

        ' Saving the old fill first lets PopInterior undo this colour.
        PushInterior(r, c)
        Try
            Dim o As Object = xlSheet.Cells(r, c)
            ' Excel takes a colour as an RGB number, not as a .NET Color.
            o.Interior.Color = System.Drawing.ColorTranslator.ToOle(col)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The cell's value is converted to String, so numbers come back as text and an empty cell
    ''' gives Nothing.
    ''' </summary>
    Public Function ReadCell(ByVal strA1 As String) As String

        ' 文字を大文字にする
        strA1.ToUpper()

        Dim c
        c = xlSheet.Range(strA1)

        Dim r As String
        r = c.Value

        Return r

    End Function

    ''' <summary>
    ''' Takes a range such as "A1:B3". Values are cleared but formats stay, and a bad address gives
    ''' False.
    ''' </summary>
    Public Function ClearContents(ByVal strA1 As String) As Boolean

        Try
            Dim c
            ' 文字を大文字にする
            strA1.ToUpper()
            c = xlSheet.Range(strA1)
            c.ClearContents

        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    Public WriteOnly Property ScreenUpdating As Boolean
        Set(ByVal value As Boolean)

            ' While this is False, Excel does not redraw, which speeds long runs of writes.
            xlApp.ScreenUpdating = value

        End Set
    End Property

    ''' <summary>
    ''' Also leaves sheetname as the current sheet for later calls. Returns the active cell as {row,
    ''' column}, the order A1ToR1 uses, or {0, 0} when the sheet cannot be activated.
    ''' </summary>
    Public Function GetPositionRC(sheetname As String) As Integer()
        Dim positions(1) As Integer
        positions(0) = 0
        positions(1) = 0

        SelectSheetName(sheetname)

        If ActivateSheet() = False Then Return positions


        Dim activeCell = xlSheet.Application.ActiveCell


        positions(0) = activeCell.Row
        positions(1) = activeCell.Column

        Return positions

    End Function

    Public WriteOnly Property HideSheet As Boolean

        Set(ByVal value As Boolean)
            ' 2 is Excel's very hidden state, which Excel's Unhide list does not offer, and -1 is
            ' visible.
            If (value) Then

                xlSheet.Visible = 2 '非表示
            Else

                xlSheet.Visible = -1 ' 表示 

            End If

        End Set

    End Property

End Class
