Imports System.Drawing
Imports System.Globalization
Imports System.Xml.Serialization
Imports CTLex

''' <summary>
''' The jobs of the main window, through frmCTLex and modGlobals as the program joins them; the
''' spreadsheet is the stand-in in stubs/. Shared by both editions' test projects.
''' </summary>
Public Class MainWindowTests
    Implements IDisposable

    ''' <summary>
    ''' The config file sits beside the assembly that holds frmCTLex; the constructor and Dispose
    ''' delete it, so a test has one only when Start writes it.
    ''' </summary>
    Private ReadOnly cfg As String = Path.Combine(Path.GetDirectoryName(GetType(frmCTLex).Assembly.Location), "CTLexCfg.xml")
    ''' <summary>
    ''' The workbook path in the temp folder takes as its extension whatever follows the last dot in
    ''' the string GetFileFilterName returns, so the file dialogs save and open the edition's own
    ''' file type.
    ''' </summary>
    Private ReadOnly book As String = Path.Combine(Path.GetTempPath(), "ctlex-test." & GetFileFilterName().Split("."c).Last())
    ''' <summary>
    ''' A Dialogs instance is made for each test, so its timer is already running when the first
    ''' modal window opens; an answer must be queued before the click that opens its window.
    ''' </summary>
    Private ReadOnly d As New Dialogs()
    Private frm As frmCTLex

    ''' <summary>
    ''' xUnit makes a new instance for each test, and this constructor clears the module-level state
    ''' (device, default device name, program info, write settings) that an earlier test in the same
    ''' process may have left behind.
    ''' </summary>
    Public Sub New()
        File.Delete(cfg)
        File.Delete(book)
        plgDevice = Nothing
        defaultDeviceName = Nothing
        CTLexInfo = New sCTLex()
        WriteSettings = New sWriteSettings()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ExitClosesTheWindow has already disposed the form, and a test that never calls Start
        ' leaves frm as Nothing, so Close is called only on a live form.
        If frm IsNot Nothing AndAlso Not frm.IsDisposed Then frm.Close()
        d.Dispose()
        plgDevice = Nothing
        File.Delete(cfg)
        File.Delete(book)
    End Sub

    ''' <summary>
    ''' With a device name, an sCTLex holding only that name is serialized to the config file before
    ''' the form is built, so the form finds it when it loads; without a name, no config exists.
    ''' </summary>
    Private Sub Start(Optional device As String = Nothing)
        If device IsNot Nothing Then
            Using s As Stream = File.Create(cfg)
                Call New XmlSerializer(GetType(sCTLex)).Serialize(s, New sCTLex With {.deviceName = device})
            End Using
        End If
        ' Show rather than ShowDialog keeps the test thread free to drive the form by PerformClick
        ' while d answers the form's modal windows.
        frm = New frmCTLex()
        frm.Show()
    End Sub

    Private Sub StartNew(Optional device As String = Nothing)
        Start(device)
        ' Startup messages, such as the one for a missing config, are cleared so that each test
        ' asserts only on what New and the later steps show.
        d.Messages.Clear()
        frm.NewToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>A new workbook whose writes add the time before each row and fill a reference row at B20.</summary>
    Private Sub StartNewWithTimeAndReference()
        StartNew()
        ' These are changed after New, which puts in the defaults checked by
        ' NewOpensAWorkbookWithTheDefaultSettings and would otherwise overwrite them.
        WriteSettings.timstp = enmTimeOpt.head
        WriteSettings.outRef = True
        WriteSettings.refCell = "B20"
    End Sub

    Private Sub Write(times As Integer)
        For i As Integer = 1 To times
            frm.btnWrite.PerformClick()
        Next
    End Sub

    Private Function Cell(a1 As String) As String
        ' ReadCell reads from the selected sheet, so the sheet named in the settings is selected
        ' first; a Nothing from an empty cell becomes "" so that it compares equal to "".
        objApp.SelectSheetName(WriteSettings.sheetName)
        Return If(objApp.ReadCell(a1), "")
    End Function

    <Fact>
    Public Sub StartWithoutConfigSaysSoAndShowsYellow()
        Start()
        ' With no config the window shows this one message, turns yellow and lets only New be
        ' used.
        Assert.Equal({"シートが読み込まれていません。"}, d.Messages)
        Assert.Equal(Color.Yellow, frm.BackColor)
        Assert.True(frm.NewToolStripMenuItem.Enabled)
        Assert.False(frm.btnWrite.Enabled)
    End Sub

    <Fact>
    Public Sub StartLoadsThePlugInTheConfigNames()
        Start("plg_K2000.dll")
        Assert.Empty(d.Messages)
        ' The name from the config is kept as the default, but the plug-in itself is loaded only
        ' when New is pressed.
        Assert.Equal("plg_K2000.dll", defaultDeviceName)
        frm.NewToolStripMenuItem.PerformClick()
        Assert.IsType(Of Instrument.plg_K2000)(plgDevice)
    End Sub

    <Fact>
    Public Sub NewOpensAWorkbookWithTheDefaultSettings()
        StartNew()
        Assert.Equal({"B2", "Sheet1"}, {WriteSettings.firstCell, WriteSettings.sheetName})
        ' The default area starts at B2 on Sheet1 and is 10 rows by 3 columns, with nothing
        ' written yet.
        Assert.Equal({10, 3, 0}, {WriteSettings.rows, WriteSettings.cols, WriteSettings.count})
        Assert.Equal("Count:0", frm.lbCount.Text)
        Assert.Equal("NONAME", frm.lbFileName.Text)
        Assert.True(frm.btnWrite.Enabled)
        Assert.False(frm.NewToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub WriteFillsTheAreaCellByCellWithTimeAndReferenceRow()
        StartNewWithTimeAndReference()
        ' With the default 3 columns, four writes fill B2, C2 and D2, then wrap to B3 and leave E2
        ' empty; with no plug-in loaded, each reading falls between 55 and 65.
        Write(4)
        For Each a1 As String In {"B2", "C2", "D2", "B3"}
            Assert.InRange(Double.Parse(Cell(a1), CultureInfo.InvariantCulture), 55.0, 65.0)
        Next
        Assert.Equal("", Cell("E2"))
        ' With the time option at head, the time goes into column A, left of the area, for each
        ' row written.
        Assert.Matches("^\d\d:\d\d:\d\d$", Cell("A2"))
        Assert.Matches("^\d\d:\d\d:\d\d$", Cell("A3"))
        ' The reference row at B20 mirrors the row last written: row 3 holds only B3, so B20 gets
        ' its value and C20 stays empty.
        Assert.Equal({Cell("B3"), ""}, {Cell("B20"), Cell("C20")})
        Assert.Equal("Count:4", frm.lbCount.Text)
    End Sub

    <Fact>
    Public Sub WriteAtTheEndOfTheAreaSaysSoAndStartsAgainUnlessEndless()
        StartNew()
        WriteSettings.rows = 1
        WriteSettings.cols = 2
        ' A 1 by 2 area holds two cells, so the second write fills it, shows the completion
        ' message and sets the count back to 0.
        Write(2)
        Assert.Equal({"書き込みを完了しました"}, d.Messages)
        Assert.Equal(0, WriteSettings.count)
        WriteSettings.endless = True
        ' With endless set, the count goes past the area size of 2 to reach 3, and no further
        ' message appears.
        Write(3)
        Assert.Single(d.Messages)
        Assert.Equal(3, WriteSettings.count)
    End Sub

    <Fact>
    Public Sub WriteOfAFailedReadingPutsTheErrorValue()
        StartNew("plg_K2000.dll")
        ' The K2000 plug-in gets no answer here, so the cell receives the error value -999.
        Write(1)
        Assert.Equal(-999.0, Double.Parse(Cell("B2"), CultureInfo.InvariantCulture))
    End Sub

    <Fact>
    Public Sub AnUnregisteredPlugInStartsTheFifteenMinuteLimit()
        StartNew("plg_K2000.dll")
        Assert.True(frm.timLimit.Enabled)
        Assert.Equal(15 * 60 * 1000, frm.timLimit.Interval)
    End Sub

    <Fact>
    Public Sub APlugInThatCannotBeLoadedIsReportedAndNotUsed()
        StartNew("plg_None.dll")
        Assert.Equal({"プラグインが存在しません"}, d.Messages)
        Assert.Null(plgDevice)
        Assert.True(frm.btnWrite.Enabled)

        For Each device As String In {"plg_K2000.dll", "plg_None.dll"}
            ' Each pass answers the settings window by choosing a device, queued before the menu
            ' click so it is waiting when the window opens.
            d.Answer(Sub(f)
                         Dim o As frmOptions = DirectCast(f, frmOptions)
                         o.chkChgDevice.Checked = True
                         o.cmbDevice.Text = device
                         o.btnOK.PerformClick()
                     End Sub)
            frm.SettingsToolStripMenuItem.PerformClick()
        Next
        ' The last choice, plg_None.dll, fails and leaves no device, yet the default keeps the
        ' last name that loaded; it adds one message to the one from startup, and the K2000 choice
        ' adds none.
        Assert.Null(plgDevice)
        Assert.Equal("plg_K2000.dll", defaultDeviceName)
        Assert.Equal(2, d.Messages.Count)
    End Sub

    <Fact>
    Public Sub ClearAsksFirstAndOnYesEmptiesAreaTimeAndReference()
        StartNewWithTimeAndReference()
        Write(2)
        ' Clear asks first; answering No leaves the cells and the count of 2 untouched.
        d.Press("No")
        frm.btnClear.PerformClick()
        Assert.NotEqual("", Cell("C2"))
        Assert.Equal(2, WriteSettings.count)
        d.Press("Yes")
        frm.btnClear.PerformClick()
        ' Yes empties the written cells, the times in column A and the reference row; the two
        ' questions are the two message boxes recorded.
        Assert.Equal({"", "", "", ""}, {Cell("B2"), Cell("C2"), Cell("A2"), Cell("B20")})
        Assert.Equal("Count:0", frm.lbCount.Text)
        Assert.Equal(2, d.Messages.Count)
    End Sub

    <Fact>
    Public Sub GetTakesTheCountFromTheActiveCell()
        StartNew()
        Write(1)
        objApp.SelectCell(4, 3)
        frm.btnGet.PerformClick()
        ' From the selection at row 4, column 3, Get counts from the area start at B2 (row 2,
        ' column 2) across 3 columns: (4 - 2) * 3 + (3 - 2) = 7; the selection stays where it was.
        Assert.Equal(7, WriteSettings.count)
        Assert.Equal("Count:7", frm.lbCount.Text)
        Assert.Equal({4, 3}, objApp.GetPositionRC("Sheet1"))
    End Sub

    <Fact>
    Public Sub SaveWritesTheSettingsSheetAndOpenReadsItBack()
        StartNew()
        WriteSettings.rows = 5
        Write(2)
        d.ChooseFile(frm.SaveFileDialog, book)
        frm.SaveToolStripMenuItem.PerformClick()
        ' The label shows the saved file's name without its extension, and with the default hide
        ' option the Settings sheet is saved hidden.
        Assert.Equal("ctlex-test", frm.lbFileName.Text)
        Assert.False(Stubs.Workbook.Load(book).Find("Settings").Visible)
        Dim saved As String = Cell("B2")
        frm.CloseToolStripMenuItem.PerformClick()
        ' The settings are reset before opening, so the rows of 5 and the count of 2 checked next
        ' can come only from the Settings sheet in the file.
        WriteSettings = New sWriteSettings()

        d.ChooseFile(frm.OpenFileDialog, book)
        frm.OpenToolStripMenuItem.PerformClick()
        Assert.Equal({5, 2}, {WriteSettings.rows, WriteSettings.count})
        Assert.Equal("Count:2", frm.lbCount.Text)
        Assert.Equal("ctlex-test", frm.lbFileName.Text)
        Assert.Equal(saved, Cell("B2"))
    End Sub

    <Fact>
    Public Sub OpenClearsWhenSetAndKeepsTheSettingsOfAFileWithoutThem()
        StartNew()
        WriteSettings.clrOpen = True
        WriteSettings.hideOpt = False
        Write(2)
        d.ChooseFile(frm.SaveFileDialog, book)
        frm.SaveToolStripMenuItem.PerformClick()
        Assert.True(Stubs.Workbook.Load(book).Find("Settings").Visible)
        frm.CloseToolStripMenuItem.PerformClick()
        d.ChooseFile(frm.OpenFileDialog, book)
        frm.OpenToolStripMenuItem.PerformClick()
        ' With the clear-on-open option saved in the file, opening empties the area and sets the
        ' count to 0.
        Assert.Equal({"", ""}, {Cell("B2"), Cell("C2")})
        Assert.Equal(0, WriteSettings.count)
        frm.CloseToolStripMenuItem.PerformClick()

        ' A new workbook saved without a Settings sheet is opened: the rows of 7 set beforehand
        ' stay, and writing is enabled.
        Stubs.Workbook.CreateNew().Save(book)
        WriteSettings.rows = 7
        d.ChooseFile(frm.OpenFileDialog, book)
        frm.OpenToolStripMenuItem.PerformClick()
        Assert.Equal(7, WriteSettings.rows)
        Assert.True(frm.btnWrite.Enabled)
    End Sub

    <Fact>
    Public Sub CloseSavesEndsThePlugInAndGoesBackToClosed()
        StartNew("plg_K2000.dll")
        Write(1)
        frm.CloseToolStripMenuItem.PerformClick()
        ' Closing releases the workbook and the plug-in and returns the window to its closed
        ' state; the unnamed workbook is saved to GetNonamePath, which the test then deletes.
        Assert.Null(objApp)
        Assert.Null(plgDevice)
        Assert.False(frm.btnWrite.Enabled)
        Assert.True(frm.NewToolStripMenuItem.Enabled)
        Assert.True(File.Exists(modGlobals.GetNonamePath()))
        File.Delete(modGlobals.GetNonamePath())
    End Sub

    <Fact>
    Public Sub TheDeviceSettingsFollowTheWorkbookWhenChangeDeviceIsSet()
        StartNew("plg_K2000.dll")
        ' The measurement type is changed on the loaded device object itself, not through its
        ' setup window.
        DirectCast(plgDevice, Instrument.plg_K2000).K2000Info.measType = "VOLT:AC"
        d.Answer(Sub(f)
                     Dim o As frmOptions = DirectCast(f, frmOptions)
                     o.chkChgDevice.Checked = True
                     o.cmbDevice.Text = "plg_K2000.dll"
                     o.btnOK.PerformClick()
                 End Sub)
        frm.SettingsToolStripMenuItem.PerformClick()
        d.ChooseFile(frm.SaveFileDialog, book)
        frm.SaveToolStripMenuItem.PerformClick()
        objApp.SelectSheetName("Settings")
        ' With change-device confirmed in the settings, saving stores the device's settings as XML
        ' in cell A2 of the Settings sheet, and opening later puts them back into the loaded
        ' device.
        Assert.Contains("<measType>VOLT:AC</measType>", objApp.ReadCell("A2"))
        frm.CloseToolStripMenuItem.PerformClick()

        d.ChooseFile(frm.OpenFileDialog, book)
        frm.OpenToolStripMenuItem.PerformClick()
        Assert.Equal("VOLT:AC", DirectCast(plgDevice, Instrument.plg_K2000).K2000Info.measType)
    End Sub

    <Fact>
    Public Sub SettingsStoresEveryFieldOnOkAndNothingOnCancel()
        StartNew()
        d.Answer(Sub(f)
                     Dim o As frmOptions = DirectCast(f, frmOptions)
                     o.txtFirstCell.Text = "C3" : o.txtRows.Text = "4" : o.txtCols.Text = "2"
                     o.txtSheetName.Text = "Sheet1" : o.txtWait.Text = "5" : o.txtErrValue.Text = "-1.5"
                     o.chkClropen.Checked = True : o.chkHideOpt.Checked = True
                     o.chkReference.Checked = True : o.txtRefCell.Text = "C10"
                     o.chkChgDevice.Checked = True : o.cmbDevice.Text = "plg_HJ2.dll"
                     o.optTimeTail.Checked = True
                     o.btnOK.PerformClick()
                 End Sub)
        ' On OK every field is stored in WriteSettings, and choosing plg_HJ2.dll with
        ' change-device set loads it as the device.
        frm.SettingsToolStripMenuItem.PerformClick()
        Dim w As sWriteSettings = WriteSettings
        Assert.Equal({"C3", "Sheet1", "C10", "plg_HJ2.dll"}, {w.firstCell, w.sheetName, w.refCell, w.deviceName})
        Assert.Equal({4, 2, 5}, {w.rows, w.cols, w.wait})
        Assert.Equal(-1.5, w.errValue)
        Assert.Equal({True, True, True, True}, {w.clrOpen, w.hideOpt, w.outRef, w.chgDevice})
        Assert.Equal(enmTimeOpt.tail, w.timstp)
        Assert.IsType(Of DeviceSetup.Hj2Device)(plgDevice)

        d.Answer(Sub(f)
                     DirectCast(f, frmOptions).txtRows.Text = "9"
                     DirectCast(f, frmOptions).btnCancel.PerformClick()
                 End Sub)
        frm.SettingsToolStripMenuItem.PerformClick()
        Assert.Equal(4, WriteSettings.rows)

        Dim stayedOpen As Boolean
        d.Answer(Sub(f)
                     Dim o As frmOptions = DirectCast(f, frmOptions)
                     o.txtRows.Text = "6" : o.txtCols.Text = ""
                     ' The Finally makes sure Cancel is pressed even if OK throws on the empty
                     ' column text, so the modal window closes and the menu click returns instead
                     ' of blocking the test.
                     Try
                         o.btnOK.PerformClick()
                     Finally
                         stayedOpen = o.Visible
                         o.btnCancel.PerformClick()
                     End Try
                 End Sub)
        frm.SettingsToolStripMenuItem.PerformClick()
        Assert.True(stayedOpen)
        ' OK with an empty column count left the window open and stored nothing, not even the
        ' valid rows of 6.
        Assert.Equal({4, 2}, {WriteSettings.rows, WriteSettings.cols})
    End Sub

    <Fact>
    Public Sub DeviceListsThePlugInsOpensTheSetupOfTheOneChosenAndWritesTheConfig()
        Start("plg_HJ2.dll")
        Dim listed As String() = Nothing
        Dim setupShown As New List(Of Type)
        ' The first queued answer goes to the device window; each setup click inside it opens a
        ' modal setup window, answered in turn by the three Cancel answers queued after it,
        ' because answers are taken in order.
        d.Answer(Sub(f)
                     Dim dv As frmDevice = DirectCast(f, frmDevice)
                     listed = dv.cmbDevice.Items.Cast(Of String)().ToArray()
                     For Each device As String In {"plg_K2000.dll", "plg_HJ2.dll", "plg_K2000.dll"}
                         dv.cmbDevice.Text = device
                         dv.btnSetupDevice.PerformClick()
                     Next
                     dv.btnOK.PerformClick()
                 End Sub)
        For i As Integer = 1 To 3
            d.Answer(Sub(f)
                         setupShown.Add(f.GetType())
                         Dialogs.Click(f, "Cancel")
                     End Sub)
        Next
        frm.DeviceToolStripMenuItem.PerformClick()
        ' Both plug-ins are listed, but plg_CTLex.dll is not offered.
        Assert.Contains("plg_K2000.dll", listed)
        Assert.Contains("plg_HJ2.dll", listed)
        Assert.DoesNotContain("plg_CTLex.dll", listed)
        ' Each setup window belongs to the plug-in chosen at the time of its click, and OK writes
        ' the last choice to the config, replacing the plg_HJ2.dll that Start wrote.
        Assert.Equal({GetType(Instrument.frmSetup), GetType(DeviceSetup.frmSetup), GetType(Instrument.frmSetup)}, setupShown)
        Using s As Stream = File.OpenRead(cfg)
            Assert.Equal("plg_K2000.dll", DirectCast(New XmlSerializer(GetType(sCTLex)).Deserialize(s), sCTLex).deviceName)
        End Using
    End Sub

    <Fact>
    Public Sub ExitClosesTheWindow()
        Start()
        frm.btnExit.PerformClick()
        Assert.True(frm.IsDisposed)
    End Sub
End Class
