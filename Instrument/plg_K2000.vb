' Drives a serial-port measuring instrument as a plugin. Init resets it and selects the
' measurement function, getData sends a read query and parses the reply into a Double, and Term
' returns it to local control. Each of these opens the port under the name held in K2000Info and
' closes it before returning, so the port stays open only for one exchange. K2000Info is loaded
' from an XML file beside the assembly in the constructor, edited and saved through Setup, and
' passed to the host as an XML string. Registration hashes a user key and stores it AES-encrypted
' under a key built from the first network interface's address.
Imports plg_CTLex
Imports System.IO.Ports
Imports System.Threading
Imports System.Net.NetworkInformation
Imports System.Security.Cryptography

Public Class plg_K2000
    Implements IPlugin

    ''' <summary>
    ''' Serialized as a whole by XmlSerializer, both to the config file and to the host string;
    ''' registered holds the Base64 ciphertext from EnCryptString, not the key itself.
    ''' </summary>
    Public Structure Settings
        Public portName As String
        Public measType As String
        Public registered As String
    End Structure

    '*** Function Declaration for Plugin ***'
    Public K2000Info As Settings

    '*** Communication Setting ***'
    Dim _lockObject As Object = New Object
    ''' <summary>
    ''' The constructor's PortName is only a default, because OpenComPort sets it from
    ''' K2000Info.portName on every call. NewLine Cr makes WriteLine end each command with a
    ''' carriage return and makes ReadLine wait for one.
    ''' </summary>
    Private _comPort As New SerialPort
    ''' <summary>
    ''' getData clears this before each attempt, so a reply from an earlier attempt is never parsed
    ''' twice.
    ''' </summary>
    Private _indata As String
    Private Const sKey1 As String = "8c5090e3b5349904"
    Const sKey2 = "b1c2c68346154926"
    Const sKey3 = "de105f4a6ce7463b"
    Private Const mKEY As String = "CTLex"
    ''' <summary>
    ''' Number of chained SHA-256 rounds in doHash; changing it changes every hash, so no key would
    ''' match sKey1 any more.
    ''' </summary>
    Private Const mHashCnt As Integer = 1000

    ''' <summary>
    ''' Defaults are set before the file is read, so a missing or unreadable config leaves portName
    ''' "COM0" and measType "VOLT:DC" and the exception is swallowed.
    ''' </summary>
    Public Sub New()
        With _comPort
            .PortName = "COM5"
            .BaudRate = 9600
            .DataBits = 8
            .Parity = Parity.None
            .StopBits = StopBits.One
            .NewLine = ControlChars.Cr
            .Handshake = Handshake.None
            .WriteTimeout = 500
            .ReadTimeout = 500
        End With
        AddHandler _comPort.ErrorReceived, AddressOf ComError
        K2000Info.portName = "COM0"
        K2000Info.measType = "VOLT:DC"

        Try
            Dim strPath As String = System.IO.Path.GetDirectoryName _
               (System.Reflection.Assembly.GetExecutingAssembly().Location)
            strPath &= "\K2000Cfg" & ".xml"
            Dim serializer As System.Xml.Serialization.XmlSerializer = _
                New System.Xml.Serialization.XmlSerializer(GetType(Settings))
            Using fs As System.IO.Stream = System.IO.File.OpenRead(strPath)
                ' Deserializing replaces the whole structure, so any field absent from the file
                ' becomes Nothing rather than keeping its default.
                K2000Info = CType(serializer.Deserialize(fs), Settings)
            End Using

            'setup com port
            _comPort.PortName = K2000Info.portName

        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Starts out pointing at nullTrigger, so the field is not Nothing before registTrigger
    ''' replaces it.
    ''' </summary>
    Public dgTrigger As New IPlugin.dlgDataToCell(AddressOf nullTrigger)
    Public Sub registTrigger(ByVal callback As IPlugin.dlgDataToCell) Implements IPlugin.registTrigger
        dgTrigger = callback
    End Sub

    Private Shared Sub nullTrigger()
    End Sub

    ''' <summary>
    ''' Returns False only when a write throws; if OpenComPort fails, nothing is sent and True is
    ''' still returned.
    ''' </summary>
    Public Function Init() As Boolean Implements IPlugin.Init
        Try
            Dim init_str = "SENS:FUNC '" & K2000Info.measType & "'"
            If OpenComPort() = True Then
                _comPort.WriteLine("*RST")
                _comPort.WriteLine(":INIT")
                _comPort.WriteLine(init_str)
                ' The pause gives the instrument time to take in the commands before the port
                ' closes.
                System.Threading.Thread.Sleep(500)
                CloseComPort()
            Else
                'do nothing
            End If
        Catch ex As Exception
            ' The port is closed again, so that the next OpenComPort can set its name.
            CloseComPort()
            Return False
        End Try
        Return True
    End Function

    Public Sub Term() Implements IPlugin.Term
        Try
            If OpenComPort() = True Then
                _comPort.WriteLine("SYST:LOC")
                Thread.Sleep(500)
                CloseComPort()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sends *CLS then READ? and waits up to ReadTimeout (500 ms) for a reply ending in CR, with at
    ''' most five attempts. A timeout or an unparsable reply moves on to the next attempt, and an
    ''' IOException stops at once. On failure the result is -999 with isFailure True; a reply such
    ''' as "+1.234E-03" gives 0.001234 with isFailure False.
    ''' </summary>
    Public Function getData(ByRef isFailure As Boolean) As Double Implements IPlugin.getData
        Dim dbl As Double = -999
        isFailure = True

        If OpenComPort() = True Then
            For overCnt As Integer = 0 To 4
                Try
                    _indata = ""
                    _comPort.WriteLine("*CLS")
                    _comPort.WriteLine("READ?")
                    _indata = _comPort.ReadLine
                Catch tmeo As TimeoutException
                    _indata = ""
                Catch ioe As System.IO.IOException
                    ' The line is gone (the device unplugged): no reading, and the port is closed
                    ' below.
                    Exit For
                End Try
                If _indata <> "" Then
                    Try
                        ' The meter sends a decimal point whatever the culture here.
                        dbl = Double.Parse(_indata, Globalization.CultureInfo.InvariantCulture)
                        isFailure = False
                    Catch ex As Exception
                        Continue For
                    End Try
                    ' Only a parsed value reaches this line; a bad reply hits Continue For above
                    ' and gets another attempt.
                    Exit For
                End If
            Next
            CloseComPort()
        End If
        Return dbl
    End Function

    ''' <summary>
    ''' The combo list holds the ports present now, but its text is set to the saved name even if
    ''' that port is not listed. Changes are applied and written to the config file only when the
    ''' dialog sets IsOK, so a cancel leaves K2000Info untouched.
    ''' </summary>
    Public Sub Setup() Implements IPlugin.Setup
        Dim frmSetK2000 As New frmSetup

        frmSetK2000.ComPortComboBox.Items.Clear()
        Dim lsPort() As String = SerialPort.GetPortNames

        For Each port In lsPort
            frmSetK2000.ComPortComboBox.Items.Add(port)
        Next
        frmSetK2000.ComPortComboBox.Text = K2000Info.portName
        frmSetK2000.MeasTypeComboBox.Text = K2000Info.measType

        If Me.isRegistered() Then
            frmSetK2000.KeycodeTextBox.Visible = False
            frmSetK2000.KeyCodeLabel.Visible = False
        End If

        frmSetK2000.IsOK = False
        frmSetK2000.ShowDialog()
        If frmSetK2000.IsOK = True Then
            K2000Info.portName = frmSetK2000.ComPortComboBox.Text
            K2000Info.measType = frmSetK2000.MeasTypeComboBox.Text

            ' The key is stored only if none is registered yet and it passes checkKey; otherwise
            ' the entered text is dropped, while port and type are still saved.
            If Not frmSetK2000.KeycodeTextBox.Text = "" Then
                If Not Me.isRegistered() Then
                    If checkKey(frmSetK2000.KeycodeTextBox.Text) = True Then
                        K2000Info.registered = EnCryptString(frmSetK2000.KeycodeTextBox.Text)
                    End If
                End If
            End If
            Dim strPath As String = System.IO.Path.GetDirectoryName _
                (System.Reflection.Assembly.GetExecutingAssembly().Location)
            strPath &= "\K2000Cfg" & ".xml"
            Dim serializer As System.Xml.Serialization.XmlSerializer = _
                New System.Xml.Serialization.XmlSerializer(GetType(Settings))
            ' FileMode.Create truncates any existing file, so the new XML fully replaces the old
            ' one.
            Using fs As System.IO.Stream = System.IO.File.Open(strPath, System.IO.FileMode.Create)
                serializer.Serialize(fs, K2000Info)
            End Using
        End If
        frmSetK2000.Dispose()
    End Sub

    ''' <summary>
    ''' Empty or Nothing gives False. Otherwise the stored value is decrypted and checked again as a
    ''' key; a Base64 or padding error, for example after the first interface's address changes, is
    ''' caught and counts as not registered.
    ''' </summary>
    Public Function isRegistered() As Boolean Implements IPlugin.isRegistered
        Dim ret As Boolean = False

        If K2000Info.registered <> "" Then
            Try
                Dim dstr As String = DeCryptString(K2000Info.registered)
                If checkKey(dstr) = True Then
                    ret = True
                End If
            Catch ex As Exception
                'フォーマット違い時に入るがとくに何もしない
            End Try
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Decodes as UTF-8 the bytes XmlSerializer wrote, and setSettings reverses this, so the pair
    ''' round-trips the whole structure including the encrypted registered value.
    ''' </summary>
    Public Function getSettings() As String Implements IPlugin.getSettings
        Dim ser As New System.Xml.Serialization.XmlSerializer(GetType(Settings))

        Dim ms As New System.IO.MemoryStream()
        ser.Serialize(ms, K2000Info)

        Dim uni_bin As Byte() = ms.ToArray()

        Return System.Text.Encoding.GetEncoding("UTF-8").GetString(uni_bin)

    End Function

    ''' <summary>
    ''' K2000Info is assigned only after Deserialize succeeds, so invalid XML throws to the caller
    ''' and leaves the previous values in place.
    ''' </summary>
    Public Sub setSettings(ByVal prms As String) Implements IPlugin.setSettings
        Dim ser As New System.Xml.Serialization.XmlSerializer(GetType(Settings))

        Dim enc_bin As Byte() = System.Text.Encoding.GetEncoding("UTF-8").GetBytes(prms)
        Dim ms As New System.IO.MemoryStream(enc_bin)

        K2000Info = CType(ser.Deserialize(ms), Settings)
    End Sub

    ' *************************************************
    ' *** internal function only  *********************
    ' *************************************************
    ' COM Port Control ****************************
    Private Function OpenComPort() As Boolean
        ' Setting PortName throws while the port is open, which makes this return False; closing
        ' after every exchange keeps the next call able to set the name.
        Try
            _comPort.PortName = K2000Info.portName
            If Not _comPort.IsOpen Then
                _comPort.Open()
                For dlycnt = 0 To 10
                    If _comPort.IsOpen() = True Then
                        Exit For
                    Else
                        'do nothing
                    End If
                Next
            End If
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    Private Function CloseComPort() As Boolean
        Try
            If _comPort.IsOpen Then
                _comPort.Close()
                For dlycnt = 0 To 10
                    If _comPort.IsOpen() <> True Then
                        Exit For
                    Else
                        'do nothing
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
        ' Returns False whatever happens, and the shown callers ignore the result.
        Return False
    End Function

    Private Overloads Sub DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)
        If _comPort.IsOpen = False Then
            Exit Sub
        End If
        Try
            _indata = _comPort.ReadLine
        Catch e1 As Exception
            _indata = "-999"
        End Try
    End Sub
    'COMエラー注意
    Private Overloads Sub ComError(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialErrorReceivedEventArgs)
        ' SerialPort raises ErrorReceived on a worker thread for framing, overrun or parity
        ' errors, so the message box comes from that thread.
        MsgBox("Communication error.")
    End Sub

    ''' <summary>
    ''' Compares the first 16 hex characters (64 bits) of doHash(key, mKEY) with sKey1. The Boolean
    ''' comes back as Object, which callers compare with True.
    ''' </summary>
    Private Function checkKey(ByVal key As String) As Object
        Dim ret As Boolean = False
        Dim compHash As String = doHash(key, mKEY)
        compHash = compHash.Substring(0, 16)

        '計算結果整合チェック
        If compHash = sKey1 Then
            ret = True
        End If

        Return ret
    End Function

    ''' <summary>
    ''' The keyword is hashed once. Each of the mHashCnt rounds then hashes the previous result
    ''' followed by that keyword hash and the user key, and round 1 starts from an empty string, so
    ''' it hashes tmpkey &amp; userkey.
    ''' </summary>
    Private Function doHash(ByVal userkey As String, ByVal keyword As String) As String
        Dim tmpkey As String
        Dim retval As String
        tmpkey = doHashStr(keyword)
        retval = ""

        For cnt As Integer = 1 To mHashCnt
            retval = doHashStr(retval & tmpkey & userkey)
        Next

        Return retval
    End Function

    ''' <summary>
    ''' Returns the 32-byte digest as 64 lowercase hex characters, two per byte via {0:x2}; for
    ''' example, byte 10 becomes "0a".
    ''' </summary>
    Private Function doHashStr(ByVal str As String) As String
        Dim sha256 As System.Security.Cryptography.SHA256 = _
            System.Security.Cryptography.SHA256.Create()
        Dim HashValue As Byte()
        Dim HashArg As Byte()

        HashArg = System.Text.Encoding.UTF8.GetBytes(str)
        HashValue = sha256.ComputeHash(HashArg)

        '文字列形式にする
        Dim result As New System.Text.StringBuilder()
        For i As Integer = 0 To HashValue.Length - 1
            result.AppendFormat("{0:x2}", HashValue(i))
        Next

        Return result.ToString()
    End Function

    ''' <summary>
    ''' The AES key is the first 16 characters of the first interface's address text followed by
    ''' sKey3. PhysicalAddress.ToString gives 12 hex digits for a 6-byte address, so the last 4 key
    ''' characters come from sKey3. Those 16 ASCII characters give 16 UTF-8 bytes, matching KeySize
    ''' 128, and sKey2 likewise gives the 16-byte IV. The input is encoded as UTF-16 before
    ''' encryption, and the output as Base64.
    ''' </summary>
    Private Function EnCryptString(ByVal FileName As [String]) As [String]
        Dim interfaces As NetworkInterface() = NetworkInterface.GetAllNetworkInterfaces()
        Dim myKEY As New AesCryptoServiceProvider()
        Dim rtn As String

        Dim Mac As System.Net.NetworkInformation.PhysicalAddress
        Mac = interfaces(0).GetPhysicalAddress()
        Dim bkey As String

        bkey = Mac.ToString() & sKey3
        bkey = bkey.Substring(0, 16)

        myKEY.BlockSize = 128
        myKEY.KeySize = 128
        myKEY.IV = Text.Encoding.UTF8.GetBytes(sKey2)
        myKEY.Key = Text.Encoding.UTF8.GetBytes(bkey)
        myKEY.Mode = CipherMode.CBC
        myKEY.Padding = PaddingMode.PKCS7

        'Unicodeに
        Dim dataBuffer As Byte() = System.Text.Encoding.Unicode.GetBytes(FileName)

        Using encrypt As ICryptoTransform = myKEY.CreateEncryptor()
            '一気に暗号化
            Dim encryptBuffer As Byte() = encrypt.TransformFinalBlock(dataBuffer, 0, dataBuffer.Length)

            '文字列にする
            rtn = Convert.ToBase64String(encryptBuffer)
        End Using

        Return rtn
    End Function

    ''' <summary>
    ''' Must mirror EnCryptString in key derivation, IV, mode, padding and UTF-16 decoding. If the
    ''' first interface differs, the key differs, and TransformFinalBlock then usually throws on the
    ''' padding, which isRegistered catches.
    ''' </summary>
    Private Function DeCryptString(ByVal encryptString As String) As String
        Dim interfaces As NetworkInterface() = NetworkInterface.GetAllNetworkInterfaces()
        Dim myKEY As New AesCryptoServiceProvider()
        Dim rtn As String

        Dim Mac As System.Net.NetworkInformation.PhysicalAddress
        Mac = interfaces(0).GetPhysicalAddress()
        Dim bkey As String

        bkey = Mac.ToString() & sKey3
        bkey = bkey.Substring(0, 16)

        myKEY.BlockSize = 128
        myKEY.KeySize = 128
        myKEY.IV = System.Text.Encoding.UTF8.GetBytes(sKey2)
        myKEY.Key = System.Text.Encoding.UTF8.GetBytes(bkey)
        myKEY.Mode = CipherMode.CBC
        myKEY.Padding = PaddingMode.PKCS7

        Dim dataBuffer As Byte() = Convert.FromBase64String(encryptString)

        Using Decrypt As ICryptoTransform = myKEY.CreateDecryptor()
            Dim decryptBuffer As Byte() = Decrypt.TransformFinalBlock(dataBuffer, 0, dataBuffer.Length)
            rtn = System.Text.Encoding.Unicode.GetString(decryptBuffer)
        End Using

        Return rtn
    End Function
End Class
