Imports System.Drawing
Imports System.Reflection
Imports CTLex

''' <summary>What the Excel edition adds: the yellow mark on the next cell, and cell names.</summary>
Public Class ExcelTests
    Implements IDisposable

    ''' <summary>
    ''' Conversions that reject their input show a message box; d answers it and keeps its text for
    ''' the assertions.
    ''' </summary>
    Private ReadOnly d As New Dialogs()

    Public Sub Dispose() Implements IDisposable.Dispose
        d.Dispose()
    End Sub

    Private Shared Function Fill(row As Integer, col As Integer) As Stubs.Interior
        ' Reads the private xlSheet field of objApp by reflection and returns the fill of the cell
        ' at that row and column.
        Dim sheet = GetType(clsUseExcel).GetField("xlSheet", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(objApp)
        Return DirectCast(DirectCast(sheet, Stubs.Worksheet).Cells(row, col), Stubs.Range).Interior
    End Function

    <Fact>
    Public Sub WriteAndGetMarkTheNextCellYellowAndRestoreTheOldFill()
        plgDevice = Nothing
        Dim frm As New frmCTLex()
        frm.Show()
        frm.NewToolStripMenuItem.PerformClick()
        frm.btnWrite.PerformClick()
        Dim yellow As Integer = ColorTranslator.ToOle(Color.Yellow)
        ' After the first write to B2, the next cell C2 (row 2, column 3) is marked yellow.
        Assert.Equal(yellow, Fill(2, 3).Color)
        frm.btnWrite.PerformClick()
        ' The second write puts C2's earlier fill back and moves the mark on to D2.
        Assert.Equal({16777215, -4142}, {Fill(2, 3).Color, Fill(2, 3).Pattern})
        Assert.Equal(yellow, Fill(2, 4).Color)

        objApp.SelectCell(3, 2)
        frm.btnGet.PerformClick()
        ' Get from the selected B3 removes the mark from D2 and puts it on B3, the cell it makes
        ' next.
        Assert.Equal(-4142, Fill(2, 4).Pattern)
        Assert.Equal(yellow, Fill(3, 2).Color)
        frm.Close()
    End Sub

    <Fact>
    Public Sub R1ToA1NamesOneTwoAndThreeLetterColumns()
        Dim x As New clsUseExcel()
        ' Columns are counted from 1 = A: 26 is Z, 27 = 1 * 26 + 1 is AA, 702 = 26 * 26 + 26 is
        ' ZZ, 703 is AAA, and 16384 is XFD.
        Assert.Equal({"A1", "Z7", "AA7", "AZ7", "ZZ7", "AAA7", "XFD9"},
                     {x.R1ToA1(1, 1), x.R1ToA1(7, 26), x.R1ToA1(7, 27), x.R1ToA1(7, 52), x.R1ToA1(7, 702), x.R1ToA1(7, 703), x.R1ToA1(9, 16384)})
        Assert.Empty(d.Messages)
    End Sub

    <Fact>
    Public Sub R1ToA1RefusesAColumnOutOfRange()
        Dim x As New clsUseExcel()
        ' Columns 0 and 16385 fall outside 1 to 16384; each gives "A1" and one message.
        Assert.Equal({"A1", "A1"}, {x.R1ToA1(5, 0), x.R1ToA1(5, 16385)})
        Assert.Equal({"指定が間違っています。", "指定が間違っています。"}, d.Messages)
    End Sub

    <Fact>
    Public Sub A1ToR1ReadsOneTwoAndThreeLetterColumnsInAnyCase()
        Dim x As New clsUseExcel()
        Assert.Equal({7, 26}, x.A1ToR1("Z7"))
        Assert.Equal({12, 28}, x.A1ToR1("ab12"))
        Assert.Equal({7, 702}, x.A1ToR1("ZZ7"))
        Assert.Equal({9, 16384}, x.A1ToR1("XFD9"))
        Assert.Equal({9, 703}, x.A1ToR1("AAA9"))
        Assert.Empty(d.Messages)
    End Sub

    <Fact>
    Public Sub A1ToR1RefusesOtherCharacters()
        Dim x As New clsUseExcel()
        ' The dollar signs are refused, giving {0, 0} and a single message.
        Assert.Equal({0, 0}, x.A1ToR1("$B$2"))
        Assert.Equal({"指定が間違っています。"}, d.Messages)
    End Sub
End Class
