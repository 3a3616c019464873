' Device-selection dialog that lists the DLL files beside the running assembly and keeps the
' chosen driver loaded in the shared plgDevice. Each change of selection, and each press of the
' setup button, runs SetupButton. SetupButton swaps the driver only when the combo text differs
' from the shared loadedName, then calls Init and enables the setup button. OK copies the combo
' text to CTLexInfo.deviceName and sets IsOK. Any close calls Term on the current driver.
Imports System.Windows.Forms

Public Class frmDevice

    Public IsOK As Boolean = False
    ''' <summary>The file whose driver plgDevice holds; it stays loaded from one dialog to the next.</summary>
    Private Shared loadedName As String

    Private Sub frmDevice_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The stored name is shown before the list is filled, so it appears even when no matching
        ' file exists.
        Me.cmbDevice.Text = CTLexInfo.deviceName

        Dim ad As String = System.IO.Path.GetDirectoryName( _
            System.Reflection.Assembly.GetExecutingAssembly().Location)

        '拡張子が.dllであるファイルをすべて取得する
        Dim fs As String = ""
        For Each f As String In System.IO.Directory.GetFiles(ad, "*.dll")
            fs = System.IO.Path.GetFileName(f)
            ' The name check is exact and case-sensitive, so only that exact file name is left out
            ' of the list.
            If fs <> "plg_CTLex.dll" Then
                Me.cmbDevice.Items.Add(fs)
            End If
        Next

        'ボタン活性設定
        SetupButton()

    End Sub

    '**
    '** Formを閉じた時の処理。
    '**
    Private Sub frmDevice_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'ターミネイトを行う
        If Not plgDevice Is Nothing Then
            ' This runs on both OK and Cancel, because both of them end in Close.
            plgDevice.Term()
        End If
    End Sub

    '**
    '** [Cancel]ボタン処理
    '**
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    '**
    '** [OK]ボタン処理
    '**
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        CTLexInfo.deviceName = Me.cmbDevice.Text
        IsOK = True
        Me.Close()
    End Sub

    '** ボタン押し処理
    Private Sub btnSetupDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetupDevice.Click
        ' SetupButton runs first so that Setup goes to the driver for the current text, not to the
        ' one loaded for an earlier selection.
        SetupButton()
        If Not plgDevice Is Nothing Then
            plgDevice.Setup()
        End If
    End Sub

    '** コンボボックス変更
    Private Sub cmbDevice_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDevice.SelectedIndexChanged
        SetupButton()
    End Sub

    '**
    '** ボタン関連設定
    '**
    Private Sub SetupButton()
        ' An empty selection disables the button but leaves the loaded driver and loadedName as
        ' they are.
        If Me.cmbDevice.Text = "" Then
            Me.btnSetupDevice.Enabled = False
            Return
        End If
        If Not plgDevice Is Nothing Then
            ' Reloads only when the text differs from the loaded driver's name; otherwise the
            ' loaded driver is kept.
            If Me.cmbDevice.Text <> loadedName Then
                plgDevice.Term()
                plgDevice = Nothing
                LoadPlugIn(Me.cmbDevice.Text)
            End If
        Else
            LoadPlugIn(Me.cmbDevice.Text)
        End If
        ' The name is recorded even when loading left plgDevice as Nothing, so retrying the same
        ' text will not load again.
        loadedName = Me.cmbDevice.Text
        If plgDevice Is Nothing Then
            Me.btnSetupDevice.Enabled = False
        Else
            ' Init is called again on every pass, including when the same driver was kept.
            plgDevice.Init()
            Me.btnSetupDevice.Enabled = True
        End If
    End Sub

End Class
