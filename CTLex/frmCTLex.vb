Imports plg_CTLex
Imports System.Threading

Imports System.Xml.Serialization
Imports System.IO
Imports System.Text

Public Class frmCTLex
    'マクロ定義
    Private Shared SC_CLOSE As Integer = &HF060
    Private Shared MF_BYCOMMAND As Integer = 0

    <System.Runtime.InteropServices.DllImport("USER32.DLL")> _
    Private Shared Function GetSystemMenu(ByVal p0 As IntPtr, ByVal p1 As Integer) As IntPtr
    End Function
    <System.Runtime.InteropServices.DllImport("USER32.DLL")> _
    Private Shared Function RemoveMenu(ByVal p0 As IntPtr, ByVal p1 As Integer, ByVal p2 As Integer) As Integer
    End Function


    Private fileName As String              'ファイル名
    Private rndm As Random
    '測定中判断スイッチ
    Private fManual As Boolean = False
    Private fReachLimit As Boolean = False


    '******************************************
    'コントロールの使用不能設定用プロパティ
    Private WriteOnly Property isOpen() As Boolean
        Set(ByVal value As Boolean)
            If (value) Then
                NewToolStripMenuItem.Enabled = False
                OpenToolStripMenuItem.Enabled = False
                SaveToolStripMenuItem.Enabled = True
                CloseToolStripMenuItem.Enabled = True
                SettingsToolStripMenuItem.Enabled = True
                DeviceToolStripMenuItem.Enabled = False
                btnWrite.Enabled = True
                btnExit.Enabled = False
                btnGet.Enabled = True
                btnClear.Enabled = True
                lbCount.Text = String.Format("Count:{0}", WriteSettings.count)
                lbFileName.Text = System.IO.Path.GetFileNameWithoutExtension(Me.fileName)

                If (plgInChangeOrNew(defaultDeviceName)) Then
                    'プラグインデバイスの初期化
                    plgDevice.Init()
                    plgDevice.registTrigger(AddressOf DataToCell)
                    If Not (plgDevice.isRegistered) Then
                        Me.timLimit.Enabled = True
                    Else
                        Me.timLimit.Enabled = False
                    End If
                End If


            Else
                NewToolStripMenuItem.Enabled = True
                OpenToolStripMenuItem.Enabled = True
                SaveToolStripMenuItem.Enabled = False
                CloseToolStripMenuItem.Enabled = False
                SettingsToolStripMenuItem.Enabled = False
                DeviceToolStripMenuItem.Enabled = True
                btnWrite.Enabled = False
                btnExit.Enabled = True
                btnClear.Enabled = False
                btnGet.Enabled = False
                lbCount.Text = "Count"
                lbFileName.Text = ""

                'プラグインデバイスのクリア
                If (Not plgDevice Is Nothing) Then
                    plgDevice.Term()
                    plgDevice = Nothing
                End If

            End If
        End Set
    End Property


    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        '閉じるボタンの無効化
        Dim st As IntPtr = GetSystemMenu(Me.Handle, 0)
        RemoveMenu(st, SC_CLOSE, MF_BYCOMMAND)

    End Sub

    'アプリケーションの起動処理
    Private Sub frmCTLex_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'すでにこのアプリケーションが起動されているかチェックする
        'このプロセスと同じ名前のプロセスを検索する
        Dim thisProcess As String = System.Diagnostics.Process.GetCurrentProcess().ProcessName
        Dim newProcess() As System.Diagnostics.Process
        newProcess = System.Diagnostics.Process.GetProcessesByName(thisProcess)
        If (newProcess.GetUpperBound(0) > 0) Then
            MessageBox.Show(My.Resources.AlreadyStarted)
            Me.Close()
            Exit Sub
        End If

        Dim filePath As String
        filePath = Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
        filePath &= "\CTLexCfg.xml"
        Dim serializer As XmlSerializer = New XmlSerializer(GetType(sCTLex))
        Try

            Using stream As Stream = File.OpenRead(filePath)
                CTLexInfo = CType(serializer.Deserialize(stream), sCTLex)
            End Using
            defaultDeviceName = CTLexInfo.deviceName

            'Pluginの取り込み
            LoadPlugIn(defaultDeviceName)

        Catch ex As Exception
            MsgBox(My.Resources.PlugNotRead)
            Me.BackColor = Color.Yellow
        End Try


        rndm = New Random
        isOpen = False

    End Sub

    Private Sub frmCTLex_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If (objApp Is Nothing) Then Exit Sub
            'ExcelのCLOSE
            objApp.Close("", False)
            objApp = Nothing
        Catch ex As Exception
        End Try
    End Sub

    '******************************************
    'Excelのシート書き込み
    Private Function writeSheet(ByVal IsSetting As Boolean) As Boolean

        'WriteSettingのシリアル化
        Dim xs As New XmlSerializer(GetType(sWriteSettings))
        Dim ms As New MemoryStream()
        If (Me.timLimit.Enabled) Then WriteSettings.clrOpen = True
        xs.Serialize(ms, WriteSettings)
        Dim bytes As Byte() = ms.ToArray()
        Dim str As String = Encoding.GetEncoding("UTF-8").GetString(bytes)


        objApp.ScreenUpdating = False

        'Setting　シートのアクティヴ
        If Not (objApp.SelectSheetName("Settings")) Then
            objApp.AddSheet("Settings")
            objApp.SelectSheetName("Settings")
        End If

        Try
            objApp.HideSheet = False
            'A1 セルに書き込み
            objApp.WriteCell("A1", str)

            'プラグイン設定
            If (IsSetting) Then
                objApp.WriteCell("A2", plgDevice.getSettings)
            End If

            '不可視の場合
            If (WriteSettings.hideOpt) Then
                objApp.HideSheet = True
            End If

            'シートの変更
            objApp.SelectSheetName(WriteSettings.sheetName)

            '書き込みシートのアクティヴ
            objApp.ActivateSheet()

        Catch ex As Exception
            objApp.ScreenUpdating = True
            Return False
        End Try

        objApp.ScreenUpdating = True

        Return True
    End Function


    Private Sub WriteFile()
        Try
            If (writeSheet(False)) Then
                objApp.Save(Me.fileName)
            End If
        Catch ex As Exception
            'ファイル保存エラー
            objApp.Close("", False)
        End Try


    End Sub

    '******************************************
    'Excelへの書き込み処理
    Private Sub popInteriorSheet()

        'シートの準備
        Dim ary() As Integer = objApp.A1ToR1(WriteSettings.firstCell)
        Dim idx As Integer = CInt(Int(WriteSettings.count / WriteSettings.cols))
        Dim qty As Integer = WriteSettings.count Mod WriteSettings.cols
        Dim rw As Integer = idx + ary(0)
        Dim cl As Integer = qty + ary(1)
        objApp.PopInterior(rw, cl)
    End Sub

    '******************************************
    'Excelのシートクリア処理
    Private Sub clearAllSheet()
        'SettingsSheetをアクティヴにする
        '対象のシートをアクティヴにする
        objApp.SelectSheetName(WriteSettings.sheetName)

        objApp.ActivateSheet()
        popInteriorSheet()

        Dim A1 As String = WriteSettings.firstCell
        Dim st As Integer
        Dim fst() As Integer
        Dim ed As Integer
        A1 &= ":"
        fst = objApp.A1ToR1(WriteSettings.firstCell)
        st = fst(0)
        ed = fst(1)
        st = st + (WriteSettings.rows - 1)
        ed = ed + (WriteSettings.cols - 1)
        A1 &= objApp.R1ToA1(st, ed)
        objApp.ClearContents(A1)

        '時刻の消去
        If (WriteSettings.timstp = enmTimeOpt.head) Then
            A1 = WriteSettings.firstCell
            fst = objApp.A1ToR1(WriteSettings.firstCell)
            st = fst(0)
            ed = fst(1) - 1
            Dim rng As Integer = st + WriteSettings.rows - 1
            A1 = objApp.R1ToA1(st, ed) & ":" & objApp.R1ToA1(rng, ed)
            objApp.ClearContents(A1)
        End If

        If (WriteSettings.timstp = enmTimeOpt.tail) Then
            A1 = WriteSettings.firstCell
            fst = objApp.A1ToR1(WriteSettings.firstCell)
            st = fst(0)
            ed = fst(1) + WriteSettings.cols
            Dim rng As Integer = st + WriteSettings.rows - 1
            A1 = objApp.R1ToA1(st, ed) & ":" & objApp.R1ToA1(rng, ed)
            objApp.ClearContents(A1)
        End If

        '参照データ
        If (WriteSettings.outRef) Then
            fst = objApp.A1ToR1(WriteSettings.refCell)
            A1 = objApp.R1ToA1(fst(0), fst(1)) & ":" & objApp.R1ToA1(fst(0), fst(1) + WriteSettings.cols - 1)
            objApp.ClearContents(A1)
        End If

        'データカウントのリセット
        WriteSettings.count = 0
        '最初のセルにジャンプ
        objApp.SelectCell(WriteSettings.firstCell)

    End Sub
    '********************************************************
    '開く
    '********************************************************
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        ' [ファイルの種類]に表示される選択肢を指定する
        OpenFileDialog.Filter = GetFileFilterName()
        OpenFileDialog.FileName = ""

        'ダイアログを表示し「OK」ボタンがクリックされたとき、選択したファイルを開く。
        If (OpenFileDialog.ShowDialog() <> DialogResult.OK) Then
            '強制終了
            Exit Sub
        End If

        Me.fileName = OpenFileDialog.FileName
        Try
            'オブジェクトの獲得
            OpenObjApp()

            'ファイルオープン
            If Not (objApp.Open(OpenFileDialog.FileName, "")) Then
                Me.fileName = ""
                Exit Sub
            End If
            objApp.ScreenUpdating = False

            'Setting　シートのアクティヴ
            If (objApp.SelectSheetName("Settings")) Then
                Dim str As String = objApp.ReadCell("A1")

                Dim serializer As New XmlSerializer(GetType(sWriteSettings))
                Dim ms As New MemoryStream(Encoding.GetEncoding("UTF-8").GetBytes(str))

                WriteSettings = CType(serializer.Deserialize(ms), sWriteSettings)

                If (WriteSettings.chgDevice) Then
                    'デバイスの変更
                    plgInChangeOrNew(WriteSettings.deviceName)

                    'プラグイン設定
                    str = objApp.ReadCell("A2")
                    If (str <> "") Then  'デバイス設定がある
                        plgDevice.setSettings(str)
                    End If
                End If
            End If

            If (WriteSettings.clrOpen) Then
                clearAllSheet()
            End If

            'シートの状態を処理する
            If Not (objApp.SelectSheetName("Settings")) Then
                objApp.AddSheet("Settings")
                objApp.SelectSheetName("Settings")
            End If

            '不可視の場合
            If (WriteSettings.hideOpt) Then
                objApp.HideSheet = True
            Else
                objApp.HideSheet = False
            End If

            'シートの変更
            objApp.SelectSheetName(WriteSettings.sheetName)

            '書き込みシートのアクティヴ
            objApp.ActivateSheet()

            objApp.ScreenUpdating = True
            Me.TopMost = True
            Me.isOpen = True
        Catch ex As Exception
            MsgBox(My.Resources.CouldNotOpend)
        End Try
    End Sub

    '********************************************************
    '新規作成
    '********************************************************
    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        Try
            Me.fileName = modGlobals.GetNonamePath()

            'オブジェクトの獲得
            OpenObjApp()

            'ファイルオープン
            If Not (objApp.Open("", "")) Then
                Me.fileName = ""
                Exit Sub
            End If
            lbCount.Text = String.Format("Count:{0}", WriteSettings.count)
            Me.TopMost = True

            'デフォルトデータの作成
            'First Cell
            WriteSettings.firstCell = "B2"
            '行数
            WriteSettings.rows = 10
            '列数
            WriteSettings.cols = 3
            'SheetName
            WriteSettings.sheetName = "Sheet1"
            'デバイスからのデータ取得間隔
            WriteSettings.wait = 0
            'カウント
            WriteSettings.count = 0
            'エラー値
            WriteSettings.errValue = -999.0#
            'デバイス名
            WriteSettings.deviceName = defaultDeviceName
            'デバイス変更
            WriteSettings.chgDevice = False
            '開いたときにクリア
            WriteSettings.clrOpen = False
            '無限ループスイッチ
            WriteSettings.endless = False
            '設定シートを隠す
            WriteSettings.hideOpt = True
            '参照位置
            WriteSettings.refCell = ""
            '時刻オプション
            WriteSettings.timstp = enmTimeOpt.none
            '参照列書き込み
            WriteSettings.outRef = False

            Me.isOpen = True

        Catch ex As Exception
            MsgBox(My.Resources.CouldNotOpend)
        End Try
        Me.lbFileName.Text = System.IO.Path.GetFileNameWithoutExtension(Me.fileName)
    End Sub
    '********************************************************
    '名前を付けて保存
    '********************************************************

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        SaveFileDialog.Filter = GetFileFilterName()
        SaveFileDialog.FileName = System.IO.Path.GetFileName(Me.fileName)

        'ダイアログを表示し「OK」ボタンがクリックされたとき、セーブする。
        If (SaveFileDialog.ShowDialog() <> DialogResult.OK) Then
            '強制終了
            Exit Sub
        End If

        popInteriorSheet()
        Me.fileName = SaveFileDialog.FileName
        WriteFile()
        Me.lbFileName.Text = System.IO.Path.GetFileNameWithoutExtension(Me.fileName)

    End Sub
    '********************************************************
    '閉じる
    '********************************************************
    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click

        popInteriorSheet()

        'ファイルの書き込み
        WriteFile()

        'ファイルのクローズ
        objApp.Close("", False)
        objApp = Nothing

        'プラグインデバイスのクリア
        If (Not plgDevice Is Nothing) Then
            plgDevice.Term()
            plgDevice = Nothing
        End If
        GC.Collect()

        defaultDeviceName = CTLexInfo.deviceName

        '書き込み中でない
        Me.isOpen = False
    End Sub


    '********************************************************
    'エクセルシートのオプション
    '********************************************************
    Private Sub SettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsToolStripMenuItem.Click
        Dim prv As sWriteSettings = WriteSettings
        Dim frm As New frmOptions()

        Me.TopMost = False


        frm.ShowDialog()

        'ダイアログを表示し「OK」ボタンがクリックされたとき。
        If (frm.IsOK) Then

            popInteriorSheet()

            If (WriteSettings.chgDevice) Then
                If (plgInChangeOrNew(WriteSettings.deviceName)) Then
                    'プラグインデバイスの初期化
                    plgDevice.Init()
                    plgDevice.registTrigger(AddressOf DataToCell)
                End If
            End If

            objApp.ScreenUpdating = False

            If (WriteSettings.chgDevice) Then 'デバイスが変わる
                If (prv.chgDevice = False) Then '外観情報を書く
                    writeSheet(True)
                End If
            Else
                writeSheet(False)
            End If

            'シート処理

            If Not (objApp.SelectSheetName("Settings")) Then
                objApp.AddSheet("Settings")
                objApp.SelectSheetName("Settings")
            End If

            '不可視の場合
            If (WriteSettings.hideOpt) Then
                objApp.HideSheet = True
            Else
                objApp.HideSheet = False
            End If

            'シートの変更
            objApp.SelectSheetName(WriteSettings.sheetName)
            '書き込みシートのアクティヴ
            objApp.ActivateSheet()

            objApp.ScreenUpdating = True

        End If
        Me.TopMost = True
    End Sub

    '********************************************************
    'デバイス選択
    '********************************************************
    Private Sub DeviceToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeviceToolStripMenuItem.Click
        Dim frm As New frmDevice()

        Me.TopMost = False

        frm.ShowDialog()

        'ダイアログを表示し「OK」ボタンがクリックされたとき。
        If (frm.IsOK) Then
            Dim filePath As String
            filePath = Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
            filePath &= "\CTLexCfg.xml"

            Dim serializer As New XmlSerializer(GetType(sCTLex))

            Using stream As Stream = System.IO.File.Open(filePath, FileMode.Create)
                serializer.Serialize(stream, CTLexInfo)
            End Using

        End If
        Me.TopMost = True
    End Sub
    '********************************************************
    '終了
    '********************************************************
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    '********************************************************
    'クリア
    '********************************************************
    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Dim result As DialogResult = MessageBox.Show(My.Resources.AscClearData, My.Resources.Confirmation, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If (result = DialogResult.No) Then
            Exit Sub
        End If

        clearAllSheet()

        lbCount.Text = String.Format("Count:{0}", WriteSettings.count)
    End Sub
    '********************************************************
    'やり直し
    '********************************************************
    Private Sub btnGet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGet.Click
        popInteriorSheet()
        Dim row As Integer, idx As Integer
        Dim fst() As Integer = objApp.A1ToR1(WriteSettings.firstCell)
        Dim ay() As Integer
        Dim st As Integer, ed As Integer

        ay = objApp.GetPositionRC(WriteSettings.sheetName)
        st = ay(0)
        ed = ay(1)
        idx = st - fst(0)
        If (0 <= idx And idx < WriteSettings.rows) Then
            row = idx * WriteSettings.cols
            If Not WriteSettings.outRef Then
                row += ed - fst(1)
            End If
            WriteSettings.count = row
        End If

        '色の変更
        fst = objApp.A1ToR1(WriteSettings.firstCell)
        Dim rs As Integer
        Dim idx1 As Integer = CInt(Int(WriteSettings.count / WriteSettings.cols))
        rs = idx1 + fst(0)
        Dim qty As Integer = WriteSettings.count Mod WriteSettings.cols
        ed = qty + fst(1)

        objApp.SetColor(rs, ed, Color.Yellow)

        'アクティブセルへのジャンプ
        objApp.SelectCell(rs, ed)

        'クリア
        If (WriteSettings.outRef) Then
            fst = objApp.A1ToR1(WriteSettings.refCell)
            Dim A1 As String = objApp.R1ToA1(fst(0), fst(1)) & ":" & objApp.R1ToA1(fst(0), fst(1) + WriteSettings.cols - 1)
            objApp.ClearContents(A1)
        End If

        lbCount.Text = String.Format("Count:{0}", WriteSettings.count)
    End Sub


    '********************************************************
    'Get Data and Write cell
    Private Sub DataToCell()
        'コントロールスレッド以外からのコール
        If btnWrite.InvokeRequired Then
            Dim dlg As New plg_CTLex.IPlugin.dlgDataToCell(AddressOf DataToCell)
            Me.Invoke(dlg)
        Else
            If (Me.fReachLimit = True) Then
                MsgBox(My.Resources.Free15minutes)
                Exit Sub
            End If

            Dim clr As Color
            Dim idx As Integer, qty As Integer, row As Integer, clmn As Integer
            Dim fst() As Integer
            Dim A1 As String

            '測定中マーク
            btnWrite.Enabled = False
            clr = lbCount.BackColor
            lbCount.BackColor = Color.Lime
            Me.Refresh()

            '時間間隔をおいてから
            If (fManual = False) Then
                Thread.Sleep(WriteSettings.wait)
            End If
            'シートの準備
            fst = objApp.A1ToR1(WriteSettings.firstCell)

            '対象のシートをアクティヴにする
            objApp.SelectSheetName(WriteSettings.sheetName)

            objApp.ActivateSheet()
            idx = CInt(Int(WriteSettings.count / WriteSettings.cols))
            row = idx + fst(0)
            qty = WriteSettings.count Mod WriteSettings.cols
            clmn = qty + fst(1)

            Dim dat As Double
            Dim isError As Boolean
            If (plgDevice Is Nothing) Then
                dat = 55 + rndm.Next(10) + rndm.NextDouble
            Else
                '実際に採取する
                dat = plgDevice.getData(isError)
                If (isError) Then 'データ取得エラー
                    dat = WriteSettings.errValue
                    lbCount.BackColor = Color.Red
                    Me.Refresh()
                    Thread.Sleep(1000)
                End If
            End If

            '書き込み位置に移動    SheetNoと書き込み位置
            popInteriorSheet()
            objApp.SelectCell(row, clmn)

            objApp.WriteCell(row, clmn, dat)

            '参照データの書き込み
            If (WriteSettings.outRef) Then

                fst = objApp.A1ToR1(WriteSettings.refCell)
                'クリア
                If (qty = 0) Then
                    A1 = objApp.R1ToA1(fst(0), fst(1)) & ":" & objApp.R1ToA1(fst(0), fst(1) + WriteSettings.cols - 1)
                    objApp.ClearContents(A1)
                End If
                objApp.WriteCell(fst(0), fst(1) + qty, dat)
            End If


            '時刻
            '先頭
            If (WriteSettings.timstp = enmTimeOpt.head) Then
                If (qty = 0) Then
                    objApp.WriteCell(row, clmn - 1, String.Format("{0:HH:mm:ss}", DateTime.Now))
                End If
            End If
            '後尾
            If (WriteSettings.timstp = enmTimeOpt.tail) Then
                If (qty = 0) Then
                    objApp.WriteCell(row, clmn + WriteSettings.cols, String.Format("{0:HH:mm:ss}", DateTime.Now))
                End If
            End If

            WriteSettings.count = WriteSettings.count + 1

            '無限ループでない
            If Not WriteSettings.endless Then
                If (WriteSettings.count >= WriteSettings.cols * WriteSettings.rows) Then
                    MsgBox(My.Resources.InputCompleted)
                    WriteSettings.count = 0
                End If
            End If

            'Top-Left
            fst = objApp.A1ToR1(WriteSettings.firstCell)
            idx = CInt(Int(WriteSettings.count / WriteSettings.cols))
            row = idx + fst(0)
            qty = WriteSettings.count Mod WriteSettings.cols
            clmn = qty + fst(1)

            '色の変更
            objApp.SetColor(row, clmn, Color.Yellow)

            lbCount.Text = String.Format("Count:{0}", WriteSettings.count)

            btnWrite.Enabled = True
            '測定中マークoff
            lbCount.BackColor = clr

        End If
    End Sub

    '********************************************************
    'データを書く
    Private Sub btnWrite_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWrite.Click

        Me.fManual = True
        DataToCell()
        Me.fManual = False

    End Sub

    Private Sub timLimit_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timLimit.Tick
        Me.fReachLimit = True
    End Sub
End Class
