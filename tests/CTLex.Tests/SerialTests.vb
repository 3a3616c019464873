Imports System.Diagnostics
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Forms
Imports DeviceSetup
Imports Instrument

''' <summary>
''' The meter stand-in (stubs/Meter) behind a pseudo-terminal made by socat; the commands it
''' receives are kept in order. Needs the serial-line shim preloaded (README).
''' </summary>
Public NotInheritable Class MeterLine
    Implements IDisposable

    ''' <summary>
    ''' A unique path in the temp folder keeps tests from sharing a link; socat creates the link
    ''' there to the pseudo-terminal it opens.
    ''' </summary>
    Public ReadOnly Port As String = Path.Combine(Path.GetTempPath(), "ttyCTLex" & Guid.NewGuid().ToString("N").Substring(0, 8))
    ''' <summary>
    ''' ErrorDataReceived runs on another thread, so every access to this list is locked.
    ''' </summary>
    Private ReadOnly commands As New List(Of String)
    Private ReadOnly socat As Process

    Public Sub New(mode As String)
        Dim meter As String = Path.Combine(Path.GetDirectoryName(GetType(MeterLine).Assembly.Location), "Meter.exe")
        ' socat opens a raw pseudo-terminal linked at Port and runs Meter.exe under mono in the
        ' given mode; each line that appears on socat's standard error is kept as one received
        ' command.
        socat = Process.Start(New ProcessStartInfo("socat", $"pty,raw,echo=0,link={Port} EXEC:""mono {meter} {mode}""") With {
                              .UseShellExecute = False, .RedirectStandardError = True})
        AddHandler socat.ErrorDataReceived, Sub(o, e)
                                                If e.Data IsNot Nothing Then SyncLock commands : commands.Add(e.Data) : End SyncLock
                                            End Sub
        socat.BeginErrorReadLine()
        ' The constructor waits up to 5 s, checking every 20 ms, for the link to appear; if it
        ' never does, the constructor still returns and the test fails when the port is opened.
        Dim until As Date = Date.Now.AddSeconds(5)
        While Not File.Exists(Port) AndAlso Date.Now < until
            Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>The commands received, once there are at least this many (or 5 s have passed).</summary>
    Public Function Received(count As Integer) As String()
        Dim until As Date = Date.Now.AddSeconds(5)
        Do
            SyncLock commands
                ' When fewer commands than asked for arrive within 5 s, the ones received so far
                ' are returned, so a failing assertion shows the short list instead of hanging; a
                ' copy is returned so the reader thread can go on adding.
                If commands.Count >= count OrElse Date.Now > until Then Return commands.ToArray()
            End SyncLock
            Thread.Sleep(20)
        Loop
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Kill is called only on a running process; WaitForExit makes sure it has ended before the
        ' next test makes its own line.
        If Not socat.HasExited Then socat.Kill()
        socat.WaitForExit()
    End Sub
End Class

Public Class SerialTests
    Implements IDisposable

    ''' <summary>
    ''' Setup writes K2000Cfg.xml and HJ2Cfg.xml in the plug-in's folder, and a new device reads
    ''' them back, so Dispose deletes them to keep one test's setup out of the next.
    ''' </summary>
    Private ReadOnly dir As String = Path.GetDirectoryName(GetType(plg_K2000).Assembly.Location)
    Private ReadOnly d As New Dialogs()

    Public Sub Dispose() Implements IDisposable.Dispose
        d.Dispose()
        File.Delete(Path.Combine(dir, "K2000Cfg.xml"))
        File.Delete(Path.Combine(dir, "HJ2Cfg.xml"))
    End Sub

    Private Shared Sub SetText(f As Form, name As String, text As String)
        ' Find searches all nested controls and the first match is used; a name that is not found
        ' makes the index throw.
        Dim c As Control = f.Controls.Find(name, True)(0)
        c.Text = text
        ' An up-down box takes typed text when it is left.
        If TypeOf c Is NumericUpDown Then GetType(UpDownBase).GetMethod("ValidateEditText", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, Nothing)
    End Sub

    <Fact>
    Public Sub K2000SetsUpReadsTheMeterAndGivesItBackToLocal()
        Using m As New MeterLine("k2000")
            Dim k As New plg_K2000()
            k.K2000Info.portName = m.Port
            Assert.True(k.Init())
            Dim failed As Boolean = True
            ' failed starts as True so that the assertion shows getData clearing it on a good
            ' reading.
            Dim first As Double = k.getData(failed)
            Assert.False(failed)
            ' The meter answers with a decimal point whatever the culture here.
            Dim culture As CultureInfo = Thread.CurrentThread.CurrentCulture
            ' Under de-DE the decimal separator is a comma, so a correct second reading shows the
            ' meter's answer is parsed independently of the current culture.
            Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
            Dim second As Double
            Try
                second = k.getData(failed)
            Finally
                Thread.CurrentThread.CurrentCulture = culture
            End Try
            Assert.False(failed)
            Assert.InRange(second, 4.0, 6.0)
            Assert.InRange(first, 4.0, 6.0)
            ' The two readings differ, so each call takes a fresh value from the meter.
            Assert.NotEqual(first, second)
            k.Term()
            ' Init sends the reset, init and default VOLT:DC function commands, each reading sends
            ' *CLS then READ?, and Term returns the meter to local.
            Assert.Equal({"*RST", ":INIT", "SENS:FUNC 'VOLT:DC'", "*CLS", "READ?", "*CLS", "READ?", "SYST:LOC"}, m.Received(8))
        End Using
    End Sub

    <Fact>
    Public Sub K2000GivesTheErrorValueWhenTheMeterDoesNotAnswer()
        Using m As New MeterLine("hj2")
            Dim k As New plg_K2000()
            k.K2000Info.portName = m.Port
            Dim failed As Boolean
            Assert.Equal(-999.0, k.getData(failed))
            Assert.True(failed)
            ' In hj2 mode the meter does not answer READ?, which is sent five times before the
            ' error value is returned; fewer than 10 commands arrive, so Received returns them all
            ' after its 5 s wait.
            Assert.Equal(5, m.Received(10).Count(Function(c) c = "READ?"))
        End Using
    End Sub

    <Fact>
    Public Sub K2000SetupWritesItsConfigAndTakesNoInvalidKey()
        Dim types As String() = Nothing
        d.Answer(Sub(f)
                     ' The list of measurement types is taken before any field is changed.
                     types = DirectCast(f.Controls.Find("cmbMeasType", True)(0), ComboBox).Items.Cast(Of String)().ToArray()
                     SetText(f, "cmbComName", "/tmp/ttyK2000")
                     SetText(f, "cmbMeasType", "VOLT:AC")
                     SetText(f, "txtKeycode", "not-a-key")
                     Dialogs.Click(f, "OK")
                 End Sub)
        Call New plg_K2000().Setup()
        Assert.Contains("VOLT:DC", types)
        Dim saved As New plg_K2000()
        Assert.Equal({"/tmp/ttyK2000", "VOLT:AC"}, {saved.K2000Info.portName, saved.K2000Info.measType})
        ' The invalid key is not stored, so a device loaded from the saved config is not
        ' registered.
        Assert.Null(saved.K2000Info.registered)
        Assert.False(saved.isRegistered())
    End Sub

    <Fact>
    Public Sub Hj2SetupWritesItsConfigAndInitTermSendTheModeCommands()
        Using m As New MeterLine("hj2")
            d.Answer(Sub(f)
                         SetText(f, "cmbComName", m.Port)
                         SetText(f, "cmbBaudRate", "9600")
                         SetText(f, "cmbDataBit", "7")
                         SetText(f, "cmbPartyBit", "2")
                         SetText(f, "cmbStopBit", "1")
                         SetText(f, "cmbMeasAction", "AUTO")
                         SetText(f, "numH", "75")
                         SetText(f, "numM", "5")
                         SetText(f, "txtKeycode", "not-a-key")
                         Dialogs.Click(f, "OK")
                     End Sub)
            Call New Hj2Device().Setup()
            Dim saved As New Hj2Device()
            Dim s As Hj2Device.Hj2Settings = saved.HJ2Info
            Assert.Equal({m.Port, "AUTO", "NONE"}, {s.portName, s.measAction, s.sound})
            ' The 75 typed into the hours box is stored as 59 hours, and the sound, left untouched
            ' in the dialog, is NONE.
            Assert.Equal({9600, 7, 2, 1, 59, 5, 0}, {s.baudRate, s.dataBit, s.partyBit, s.stopBit, s.timer.Hours, s.timer.Minutes, s.timer.Seconds})
            Assert.False(saved.isRegistered())
            Assert.True(saved.Init())
            ' The meter does not answer O4: after its 10 s wait the reading is a failure.
            Dim failed As Boolean
            Assert.Equal(-999.0, saved.getData(failed))
            Assert.True(failed)
            saved.Term()
            ' Init, the failed reading and Term leave O4, O4 and O0 in that order.
            Assert.Equal({"O4", "O4", "O0"}, m.Received(3))
        End Using
    End Sub
End Class
