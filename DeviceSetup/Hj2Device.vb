' Drives a measuring instrument over a serial port as a host plugin and hands its readings back as
' doubles. Settings live in one Hj2Settings value: the constructor loads it from HJ2Cfg.xml beside
' the assembly, Setup edits and saves it, and getSettings/setSettings pass it to and from the host
' as XML text. Init must run before getData, because Init applies the settings to the port, opens
' it and sends the mode command; Term sends O0 and closes the port. Replies arrive on the port's
' DataReceived thread and are stored in wdHJ2, which getData polls. The sensing flag decides
' whether a reply answers a waiting getData or goes to the host through the dgTrigger callback.
Imports System.IO
Imports System.IO.Ports
Imports System.Text
Imports System.Net.NetworkInformation
Imports System.Security
Imports System.Security.Cryptography
Imports System.Xml.Serialization
Imports System.Reflection


'****************************************************
'   HJ2 COM port interface plugin for CTLex ver. 2.0
'****************************************************
Public Class Hj2Device
    Implements plg_CTLex.IPlugin

    ''' <summary>
    ''' Parts of the interval sent in the IA timer command; each part is zero-padded to two digits,
    ''' and larger values are written in full.
    ''' </summary>
    Public Structure sINTERVAL
        Public Hours As Integer
        Public Minutes As Integer
        Public Seconds As Integer
    End Structure

    ''' <summary>
    ''' XmlSerializer writes and reads this by its public field names, so renaming a field makes
    ''' existing HJ2Cfg.xml files and host-held settings strings load that field as 0 or Nothing.
    ''' </summary>
    Public Structure Hj2Settings

        Public portName As String
        Public baudRate As Integer
        Public dataBit As Integer
        ''' <summary>
        ''' 0 = None, 1 = Odd, 2 = Even in New and Init; any other value leaves the port's parity as
        ''' it was.
        ''' </summary>
        Public partyBit As Integer
        ''' <summary>
        ''' 1 or 2; a loaded 0 becomes 1, and other values leave the port's stop bits unchanged.
        ''' </summary>
        Public stopBit As Integer
        ''' <summary>
        ''' "NORMAL", "AUTO" or "TIMER", compared case-sensitively; any other text makes getData
        ''' send no command and wait out its 10-second limit unless a line arrives.
        ''' </summary>
        Public measAction As String
        ''' <summary>
        ''' Base64 AES ciphertext of an accepted key code, written by Setup; empty means
        ''' unregistered.
        ''' </summary>
        Public registered As String
        ''' <summary>
        ''' "NONE" or the file name of a .wav in the assembly folder.
        ''' </summary>
        Public sound As String
        Public timer As sINTERVAL


    End Structure


    ''' <summary>
    ''' Changes made by setSettings or Setup reach the port only at the next Init.
    ''' </summary>
    Public HJ2Info As Hj2Settings
    ''' <summary>
    ''' True while getData waits for a reply or while dgTrigger runs; both the caller's thread and
    ''' the serial worker thread read and write it.
    ''' </summary>
    Private sensing As Boolean
    ''' <summary>
    ''' TIMER-mode toggle: set after getData sends IA/OA, so the next getData disarms instead of
    ''' measuring.
    ''' </summary>
    Private clockSet As Boolean
    Private snd As System.Media.SoundPlayer = Nothing
    ''' <summary>
    ''' Starts as an empty lambda, so sp_DataReceived can call it before registTrigger supplies a
    ''' callback.
    ''' </summary>
    Public dgTrigger As plg_CTLex.IPlugin.dlgDataToCell = Sub()
                                                          End Sub


    Private syncObject As New Object
    Private sp As SerialPort

    ''' <summary>
    ''' Last reply as text: "" while waiting or after no reply, "-999" after a read timeout or
    ''' unparsable line, otherwise the parsed number.
    ''' </summary>
    Private wdHJ2 As String


    Const strCipher = "201dad1e927cbbb6"
    Const intervCipher As Integer = 1000

    Const pubCipher = "fb6209e2ba599d46"
    Const macCipher = "78de2834ea28ec5e"



    ''' <summary>
    ''' Returns False on any exception, such as a missing or busy port, and True otherwise,
    ''' including when the port was already open; the loop rechecks IsOpen up to 11 times with no
    ''' delay.
    ''' </summary>
    Private Function PortOpen() As Boolean
        'ポート開く
        Try
            sp.PortName = HJ2Info.portName
            If sp.IsOpen = False Then
                sp.Open()
                For i As Integer = 0 To 10
                    If sp.IsOpen = True Then
                        Exit For
                    End If
                Next i
            End If
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' The result is always False and exceptions are swallowed; no caller uses the result.
    ''' </summary>
    Private Function PortClose() As Boolean

        Try
            If sp.IsOpen = True Then
                sp.Close()
                For i As Integer = 0 To 10
                    If sp.IsOpen = False Then
                        Exit For
                    End If
                Next i
            End If
        Catch ex As Exception

        End Try
        Return False
    End Function

    ''' <summary>
    ''' Runs on a SerialPort worker thread and reads one CRLF-ended line. Example: "12.34 g" splits
    ''' on the space, "12.34" parses, and wdHJ2 becomes "12.34"; an empty line leaves retvalue at 0,
    ''' so wdHJ2 becomes "0".
    ''' </summary>
    Private Sub sp_DataReceived(sender As Object, e As SerialDataReceivedEventArgs)
        'データ受信時イベント
        If sp.IsOpen = False Then Exit Sub
        Dim rcvdata As String = ""
        Dim fields() As String
        Dim retvalue As Double

        Try
            ' Waits at most ReadTimeout (500 ms) for vbCrLf; on timeout wdHJ2 is "-999", which
            ' getData returns as -999 with isFailure False because the text is not empty.
            rcvdata = sp.ReadLine()
        Catch ex As TimeoutException
            sensing = False
            wdHJ2 = "-999"
            Exit Sub

        End Try

        ' Leaves wdHJ2 empty, so a waiting getData runs to its 10-second limit and fails.
        If rcvdata = "A00" Then Exit Sub    'MODE NG
        If rcvdata <> "" Then
            Try
                fields = rcvdata.Split(" ")

                ' A line starting with a space gives an empty first field, which fails to parse
                ' and yields "-999"; parsing follows the current culture.
                retvalue = Double.Parse(fields(0))
            Catch ex As Exception
                sensing = False
                wdHJ2 = "-999"
                Exit Sub
            End Try
        End If

        'ret値
        wdHJ2 = retvalue.ToString()
        ' Unsolicited reply (AUTO mode or armed timer; in NORMAL mode only a reply that came after
        ' getData stopped waiting). sensing is set first so the host's getData returns wdHJ2
        ' without sending a command.
        If sensing = False AndAlso HJ2Info.measAction <> "NORMAL" Then 'ポーリング閉じなければ
            sensing = True
            dgTrigger()
            sensing = False
        Else                    '次のポーリング開始
            sensing = False
        End If
    End Sub

    ''' <summary>
    ''' Raised on the worker thread; shows one modal box per error event.
    ''' </summary>
    Private Sub sp_ErrorReceived(sender As Object, e As SerialErrorReceivedEventArgs)
        'データ受信時エラーハンドラ
        MsgBox("Communication error.", vbOKOnly, Nothing)

    End Sub

    ''' <summary>
    ''' Hashes the key code and compares the first 16 hex characters with a fixed value; the Boolean
    ''' comes back boxed as Object, so callers' "= True" tests compare late-bound.
    ''' </summary>
    Private Function IsRegistered2(ByVal serial As String) As Object
        Dim ret As Boolean = False
        Dim cll As String = GetCtlHash(serial, "HJ2")
        cll = cll.Substring(0, 16)

        If cll = "201dad1e927cbbb6" Then
            ret = True
        End If

        Return ret

    End Function

    ''' <summary>
    ''' Hashes sccode once, then chains 1000 SHA-256 rounds, each over the previous digest, the code
    ''' hash and the serial, starting from an empty string; the result is 64 lowercase hex
    ''' characters.
    ''' </summary>
    Private Function GetCtlHash(serial As String, sccode As String) As String
        Dim clc As String

        Dim ccc As String = HashString_SHA256(sccode)
        clc = ""

        For i As Integer = 1 To 1000
            clc = HashString_SHA256(clc & ccc & serial)
        Next i
        Return clc

    End Function

    ''' <summary>
    ''' Hashes the UTF-8 bytes and writes each byte as two lowercase hex digits, for example 0x0A as
    ''' "0a", giving 64 characters.
    ''' </summary>
    Private Function HashString_SHA256(ByVal Source As String) As String
        Dim objAlg As HashAlgorithm

        objAlg = SHA256.Create()

        '計算対象の文字列をバイト型配列に変換する
        Dim toHashBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(Source)
        'ハッシュ値を計算する
        Dim hashBytes As Byte() = objAlg.ComputeHash(toHashBytes)

        'バイト型配列を16進数の文字列に変換
        Dim result As New StringBuilder
        For i As Integer = 0 To hashBytes.Length - 1
            result.AppendFormat("{0:x2}", hashBytes(i))
        Next

        'ハッシュ値
        Return result.ToString

    End Function

    ''' <summary>
    ''' AES-128-CBC with PKCS7 over the UTF-16 bytes of the serial, returned as Base64. The key is
    ''' the first network interface's physical address text plus macCipher, cut to 16 characters; a
    ''' 6-byte address gives 12 hex characters plus the first 4 of macCipher, which is 16 UTF-8
    ''' bytes, matching KeySize. The stored value therefore decrypts only where interface 0 reports
    ''' the same address. nics(0) throws when no interface exists.
    ''' </summary>
    Private Function EncryptSerial(ByVal Serial As String) As String
        Dim nics() As NetworkInterface = NetworkInterface.GetAllNetworkInterfaces()
        Dim MacAddress As PhysicalAddress = nics(0).GetPhysicalAddress()

        Dim keyString As String = MacAddress.ToString & macCipher

        keyString = keyString.Substring(0, 16)

        Dim aes As New AesCryptoServiceProvider()
        aes.BlockSize = 128
        aes.KeySize = 128
        aes.IV = Encoding.UTF8.GetBytes(pubCipher)
        aes.Key = Encoding.UTF8.GetBytes(keyString)
        aes.Mode = CipherMode.CBC
        aes.Padding = PaddingMode.PKCS7

        '文字列をバイト型配列に変換する
        Dim strBytes As Byte() = System.Text.Encoding.Unicode.GetBytes(Serial)

        Dim EncSerial As String
        '対称暗号化オブジェクトの作成
        Using encryptor As ICryptoTransform = aes.CreateEncryptor()
            '文字列をバイト配列を暗号化する
            Dim encBytes As Byte() = encryptor.TransformFinalBlock(strBytes, 0, strBytes.Length)
            'Base64で文字列に変換する

            EncSerial = System.Convert.ToBase64String(encBytes)
        End Using

        Return EncSerial

    End Function


    ''' <summary>
    ''' Mirrors EncryptSerial with the same key derivation; a different key usually throws on the
    ''' padding check, which isRegistered catches.
    ''' </summary>
    Private Function DecryptSerial(ByVal Serial As String) As String
        Dim nics() As NetworkInterface = NetworkInterface.GetAllNetworkInterfaces()
        Dim MacAddress As PhysicalAddress = nics(0).GetPhysicalAddress()

        Dim keyString As String = MacAddress.ToString & macCipher

        keyString = keyString.Substring(0, 16)

        Dim aes As New AesCryptoServiceProvider()
        aes.BlockSize = 128
        aes.KeySize = 128
        aes.IV = Encoding.UTF8.GetBytes(pubCipher)
        aes.Key = Encoding.UTF8.GetBytes(keyString)
        aes.Mode = CipherMode.CBC
        aes.Padding = PaddingMode.PKCS7

        'Base64で文字列をバイト配列に戻す
        Dim encBytes As Byte() = System.Convert.FromBase64String(Serial)

        Dim DecSerial As String
        '復号化
        Using decryptor As ICryptoTransform = aes.CreateDecryptor()
            Dim decBytes As Byte() = decryptor.TransformFinalBlock(encBytes, 0, encBytes.Length)
            DecSerial = System.Text.Encoding.Unicode.GetString(decBytes)

        End Using


        Return DecSerial

    End Function

    ''' <summary>
    ''' Sets defaults, then replaces the whole struct from HJ2Cfg.xml if it reads; any error keeps
    ''' the defaults. Elements absent from the file come back as 0 or Nothing, which the checks
    ''' below repair.
    ''' </summary>
    Public Sub New()

        HJ2Info.portName = "COM1"
        HJ2Info.baudRate = 1200
        HJ2Info.dataBit = 8
        HJ2Info.partyBit = 0
        HJ2Info.stopBit = 2
        HJ2Info.measAction = "NORMAL"
        HJ2Info.sound = "NONE"
        HJ2Info.timer.Hours = 0
        HJ2Info.timer.Minutes = 0
        HJ2Info.timer.Seconds = 0

        '設定ファイル読む
        Try
            Dim path As String = System.IO.Path.GetDirectoryName(
                System.Reflection.Assembly.GetExecutingAssembly().Location)
            path = path & "\HJ2Cfg.xml"
            Dim binder As XmlSerializer = _
            New XmlSerializer(GetType(Hj2Settings))
            'ファイルを開く
            Using stream As Stream = File.OpenRead(path)
                'XMLファイルから読み込み、逆シリアル化する
                HJ2Info = _
                    CType(binder.Deserialize(stream), Hj2Settings)
            End Using
        Catch ex As Exception
        End Try

        ' VB compares Nothing equal to "", so missing string elements are also caught by the
        ' checks below; the stop-bit repair gives 1 even though the default above is 2.
        If HJ2Info.baudRate = 0 Then
            HJ2Info.baudRate = 1200
        End If

        If HJ2Info.dataBit = 0 Then
            HJ2Info.dataBit = 8
        End If


        If HJ2Info.stopBit = 0 Then
            HJ2Info.stopBit = 1
        End If
        If HJ2Info.measAction = "" Then
            HJ2Info.measAction = "NORMAL"
        End If

        If HJ2Info.sound = "" Then
            HJ2Info.sound = "NONE"
        End If

        ' The port is configured here but not opened; Init opens it.
        sp = New SerialPort

        sp.PortName = HJ2Info.portName
        sp.BaudRate = HJ2Info.baudRate
        sp.DataBits = HJ2Info.dataBit

        Select Case HJ2Info.stopBit
            Case 1
                sp.StopBits = StopBits.One
            Case 2
                sp.StopBits = StopBits.Two
        End Select

        Select Case HJ2Info.partyBit
            Case 0
                sp.Parity = Parity.None
            Case 1
                sp.Parity = Parity.Odd
            Case 2
                sp.Parity = Parity.Even

        End Select

        sp.Handshake = Handshake.None
        ' Both WriteLine commands and ReadLine replies use CR LF.
        sp.NewLine = vbCrLf

        sp.WriteTimeout = 500
        sp.ReadTimeout = 500

        ' Handlers are attached once; Init and Term reuse this same SerialPort, so they are never
        ' added twice.
        AddHandler sp.DataReceived, AddressOf sp_DataReceived
        AddHandler sp.ErrorReceived, AddressOf sp_ErrorReceived

    End Sub

    ''' <summary>
    ''' Returns -999 with isFailure True while the port is closed or no reply came within 10 s. In
    ''' TIMER mode calls alternate: measure and arm, then disarm and return -999.
    ''' </summary>
    Public Function getData(ByRef isFailure As Boolean) As Double Implements plg_CTLex.IPlugin.getData
        ' -999 is returned whenever no reading is obtained.
        Dim retvalue As Double = -999  'データスケール外

        isFailure = True

        If sp.IsOpen = True Then

            ' sensing is already True when the call comes from inside dgTrigger, so the stored
            ' value is returned without sending a command.
            If sensing = False Then
                sensing = True                  ' ポーリングスタート
                wdHJ2 = ""
                '文字列受信
                Select Case HJ2Info.measAction
                    Case "NORMAL"
                        sp.WriteLine("O8")      '単発測定開始
                    Case "AUTO"
                        sp.WriteLine("O4")      'オートレスポンスモード開始
                    ' First TIMER call measures with O8 and arms the timer below; the next call
                    ' sends O0 and returns -999 with isFailure still True.
                    Case "TIMER"
                        If clockSet = False Then
                            sp.WriteLine("O8")      '単発測定開始
                        Else
                            sp.WriteLine("O0")      'モード解除
                            sensing = False
                            clockSet = False
                            Return retvalue
                        End If
                End Select

                ' Blocks the calling thread in 1 ms sleeps for up to 10 s until sp_DataReceived
                ' fills wdHJ2.
                Dim dt As DateTime = DateTime.Now
                Do While wdHJ2 = ""
                    Threading.Thread.Sleep(1)
                    If (DateTime.Now - dt).TotalSeconds > 10 Then
                        sensing = False
                        Exit Do
                    End If
                Loop
                If wdHJ2 <> "" Then retvalue = Val(wdHJ2)
            Else                                ' ポーリングワークに渡る
                retvalue = Val(wdHJ2)
            End If
            ' No reply (or a mode error, A00) within the wait is a failure.
            isFailure = (wdHJ2 = "")
        End If

        ' Arms the timer after the first TIMER reading; for example 0 h 1 min 30 s sends
        ' "IA,00,01,30". sensing stays False, so later timer replies reach the host through
        ' dgTrigger.
        If sp.IsOpen = True Then
            Select Case HJ2Info.measAction
                Case "TIMER"
                    If clockSet = False Then
                        Dim strSND As String = String.Format("IA,{0:D2},{1:D2},{2:D2}", HJ2Info.timer.Hours, HJ2Info.timer.Minutes, HJ2Info.timer.Seconds)
                        sp.WriteLine(strSND)    ' タイマーセット
                        sp.WriteLine("OA")      'タイマードライブ
                        sensing = False         'ポーリングスタートしない
                        clockSet = True
                    End If
            End Select
        End If

        ' Plays after every call, failures and calls from dgTrigger included; errors are ignored.
        If snd IsNot Nothing Then
            Try
                snd.Play()
            Catch ex As Exception
            End Try
        End If

        Return retvalue
    End Function

    ''' <summary>
    ''' Returns HJ2Info as XML text, including the encrypted registered value, in the form
    ''' setSettings accepts.
    ''' </summary>
    Public Function getSettings() As String Implements plg_CTLex.IPlugin.getSettings
        Dim mstream As New MemoryStream()
        Dim binder As New XmlSerializer(GetType(Hj2Settings))

        binder.Serialize(mstream, HJ2Info)

        'バイト配列を文字列に変換
        Dim result As Byte() = mstream.ToArray()

        Return Encoding.GetEncoding("UTF-8").GetString(result)

    End Function

    ''' <summary>
    ''' Returns True only if the port opened and the mode command was written; sensing is reset so a
    ''' stale flag cannot make getData skip its command.
    ''' </summary>
    Public Function Init() As Boolean Implements plg_CTLex.IPlugin.Init
        Dim ret As Boolean = False

        ' SerialPort cannot change PortName while open, so the port is closed before the new
        ' settings are applied.
        If sp.IsOpen = True Then PortClose()

        sensing = False

        Try
            If HJ2Info.sound = "NONE" Then
                snd = Nothing
            Else
                ' Setup keeps only the file name of a .wav beside this DLL.
                snd = New System.Media.SoundPlayer(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(
                    System.Reflection.Assembly.GetExecutingAssembly().Location), HJ2Info.sound))
            End If

        Catch ex As Exception
            snd = Nothing
        End Try

        sp.PortName = HJ2Info.portName
        sp.BaudRate = HJ2Info.baudRate
        sp.DataBits = HJ2Info.dataBit


        Select Case HJ2Info.stopBit
            Case 1
                sp.StopBits = StopBits.One
            Case 2
                sp.StopBits = StopBits.Two
        End Select

        Select Case HJ2Info.partyBit
            Case 0
                sp.Parity = Parity.None
            Case 1
                sp.Parity = Parity.Odd
            Case 2
                sp.Parity = Parity.Even
        End Select

        ret = PortOpen()

        Try
            If ret = True Then
                Select Case HJ2Info.measAction
                    Case "NORMAL"
                        ' NORMAL clears any mode so each getData measures with O8; TIMER also
                        ' clears clockSet so the first getData measures and arms.
                        sp.WriteLine("O0")      'モード解除
                    Case "AUTO"
                        sp.WriteLine("O4")      'オートレスポンスモード
                    Case "TIMER"
                        sp.WriteLine("O0")      'モード解除
                        clockSet = False
                End Select
            End If
        Catch ex As Exception
            ret = False
        End Try
            Return ret
    End Function

    ''' <summary>
    ''' Sends O0 before closing so the instrument leaves AUTO or timer mode; a later Init reopens
    ''' the same port object.
    ''' </summary>
    Public Sub Term() Implements plg_CTLex.IPlugin.Term
        If sp.IsOpen = True Then
            Try
                sp.WriteLine("O0")      'モード解除
            Catch ex As Exception
            End Try
        End If

        PortClose()

    End Sub


    ''' <summary>
    ''' Decrypts the stored value and rechecks its hash; any error (no interface, bad Base64, wrong
    ''' key) gives False.
    ''' </summary>
    Public Function isRegistered() As Boolean Implements plg_CTLex.IPlugin.isRegistered
        Dim ret As Boolean = False
        If HJ2Info.registered <> "" Then
            Try
                Dim snd As String = DecryptSerial(HJ2Info.registered)
                If IsRegistered2(snd) = True Then
                    ret = True
                End If
            Catch ex As Exception

            End Try
        End If

        Return ret

    End Function

    ''' <summary>
    ''' The callback is invoked from the serial worker thread.
    ''' </summary>
    Public Sub registTrigger(callback As plg_CTLex.IPlugin.dlgDataToCell) Implements plg_CTLex.IPlugin.registTrigger
        Me.dgTrigger = callback
    End Sub

    ''' <summary>
    ''' Replaces the whole struct without touching the port; malformed XML throws to the caller.
    ''' </summary>
    Public Sub setSettings(prms As String) Implements plg_CTLex.IPlugin.setSettings
        Dim binder As New XmlSerializer(GetType(Hj2Settings))
        Dim mstream As New MemoryStream(Encoding.GetEncoding("UTF-8").GetBytes(prms))

        HJ2Info = _
                CType(binder.Deserialize(mstream), Hj2Settings)

    End Sub

    ''' <summary>
    ''' Fills the dialog from HJ2Info; on OK, copies the fields back and saves them to HJ2Cfg.xml. A
    ''' key code is checked on its raw text and stored encrypted only if it passes and no key is
    ''' registered yet; a failing key is dropped without notice.
    ''' </summary>
    Public Sub Setup() Implements plg_CTLex.IPlugin.Setup
        Dim dlg As New frmSetup
        Dim filename As String
        Dim sdir As String
        Dim ports() As String

        dlg.ComPortCombo.Items.Clear()
        ports = SerialPort.GetPortNames()

        For Each p As String In ports
            dlg.ComPortCombo.Items.Add(p)
        Next

        dlg.SoundCombo.Items.Clear()
        dlg.SoundCombo.Items.Add("NONE")

        sdir = System.IO.Path.GetDirectoryName(
                    System.Reflection.Assembly.GetExecutingAssembly().Location)

        For Each filename In System.IO.Directory.GetFiles(sdir, "*.wav")
            Dim sfilename As String = System.IO.Path.GetFileName(filename)
            dlg.SoundCombo.Items.Add(sfilename)
        Next

        dlg.ComPortCombo.Text = HJ2Info.portName
        dlg.BaudRateCombo.Text = HJ2Info.baudRate.ToString
        dlg.DataBitCombo.Text = HJ2Info.dataBit.ToString
        dlg.PartyBitCombo.Text = HJ2Info.partyBit.ToString
        dlg.StopBitCombo.Text = HJ2Info.stopBit.ToString
        dlg.ActionCombo.Text = HJ2Info.measAction.ToString
        dlg.SoundCombo.Text = HJ2Info.sound
        dlg.HoursUpDown.Value = HJ2Info.timer.Hours
        dlg.MinutesUpDown.Value = HJ2Info.timer.Minutes
        dlg.SecondsUpDown.Value = HJ2Info.timer.Seconds
        If isRegistered() = True Then
            dlg.KeyCodeTextBox.Visible = False
            dlg.KeyCodeLabel.Visible = False
        End If


        dlg.IsOK = False
        dlg.ShowDialog()

        If dlg.IsOK = True Then
            HJ2Info.portName = dlg.ComPortCombo.Text
            ' Val turns empty or non-numeric text into 0; a 0 baud, data-bit or stop-bit value
            ' stays in HJ2Info until a later construction repairs it on load.
            HJ2Info.baudRate = Val(dlg.BaudRateCombo.Text)
            HJ2Info.dataBit = Val(dlg.DataBitCombo.Text)
            HJ2Info.partyBit = Val(dlg.PartyBitCombo.Text)
            HJ2Info.stopBit = Val(dlg.StopBitCombo.Text)
            HJ2Info.measAction = dlg.ActionCombo.Text
            HJ2Info.sound = dlg.SoundCombo.Text
            HJ2Info.timer.Hours = Convert.ToInt32(dlg.HoursUpDown.Value)
            HJ2Info.timer.Minutes = Convert.ToInt32(dlg.MinutesUpDown.Value)
            HJ2Info.timer.Seconds = Convert.ToInt32(dlg.SecondsUpDown.Value)

            If dlg.KeyCodeTextBox.Text <> "" Then
                If isRegistered() = False Then
                    If IsRegistered2(dlg.KeyCodeTextBox.Text) = True Then
                        HJ2Info.registered = EncryptSerial(dlg.KeyCodeTextBox.Text)
                    End If
                End If
            End If

            'ファイルに書き込み
            sdir = System.IO.Path.GetDirectoryName(
                System.Reflection.Assembly.GetExecutingAssembly().Location)
            ' FileMode.Create overwrites the file and needs write access to the assembly folder.
            sdir = sdir & "\HJ2Cfg.xml"

            Dim binder As New XmlSerializer(GetType(Hj2Settings))
            'ファイルを開く
            Using stream As FileStream = File.Open(sdir, FileMode.Create)
                'シリアル化し、XMLファイルに保存する
                binder.Serialize(stream, HJ2Info)
            End Using

        End If
        ' Runs whether the dialog was confirmed or cancelled.
        dlg.Dispose()

    End Sub

End Class
