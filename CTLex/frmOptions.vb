' Options dialog that copies the values in WriteSettings into its controls on load and writes them
' back only when OK passes the numeric check. The constructor removes Restore from the window's
' system menu through user32. The device combo is filled from the DLL files beside the running
' assembly in the same way as the device dialog. IsOK is reset on every load and set only after a
' successful save, so callers read it after the dialog closes to know whether the settings
' changed.
Imports System.Windows.Forms

Public Class frmOptions

    Public IsOK As Boolean

    '**  キャプションのボタンを削除する定義
    Private Declare Function GetSystemMenu Lib "USER32.DLL" (ByVal p0 As IntPtr, ByVal p1 As Integer) As IntPtr
    Private Declare Function RemoveMenu Lib "USER32.DLL" (ByVal p0 As IntPtr, ByVal p1 As Integer, ByVal p2 As Integer) As Integer
    ''' <summary>
    ''' SC_RESTORE is the system-menu command ID for Restore. Because MF_BYCOMMAND is 0, RemoveMenu
    ''' reads its second argument as that command ID rather than as a position.
    ''' </summary>
    Private Shared SC_RESTORE As Integer = 61536
    Private Shared MF_BYCOMMAND As Integer = 0
    Public Sub New()
        InitializeComponent()
        ' Reading Me.Handle here creates the window early. Passing 0 returns the menu copy that
        ' may be changed.
        Dim hSysMenu As IntPtr = GetSystemMenu(Me.Handle, 0)
        RemoveMenu(hSysMenu, SC_RESTORE, MF_BYCOMMAND)
    End Sub

    '** フォームロード時の処理
    Private Sub frmOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'セル関連設定
        Me.txtFirstCell.Text = WriteSettings.firstCell
        Me.txtRows.Text = WriteSettings.rows.ToString
        Me.txtCols.Text = WriteSettings.cols.ToString
        Me.txtSheetName.Text = WriteSettings.sheetName
        Me.txtWait.Text = WriteSettings.wait.ToString

        'デフォルト項目
        Me.txtErrValue.Text = WriteSettings.errValue.ToString
        Me.chkClropen.Checked = WriteSettings.clrOpen
        Me.chkHideOpt.Checked = WriteSettings.hideOpt

        '機能項目
        Me.chkReference.Checked = WriteSettings.outRef
        Me.chkChgDevice.Checked = WriteSettings.chgDevice

        Me.txtRefCell.Text = WriteSettings.refCell

        Me.cmbDevice.Text = WriteSettings.deviceName

        Select Case WriteSettings.timstp
            Case enmTimeOpt.none
                Me.optTimeNone.Checked = True
            Case enmTimeOpt.head
                Me.optTimeHead.Checked = True
            Case enmTimeOpt.tail
                Me.optTimeTail.Checked = True
            ' Any unknown value is shown as "none".
            Case Else
                Me.optTimeNone.Checked = True
        End Select
        ' This replaces the text set from WriteSettings.deviceName above, so the combo opens with
        ' CTLexInfo.deviceName.
        Me.cmbDevice.Text = CTLexInfo.deviceName

        Dim ad As String = System.IO.Path.GetDirectoryName( _
            System.Reflection.Assembly.GetExecutingAssembly().Location)

        '拡張子が.dllであるファイルをすべて取得する
        Dim fs As String = ""
        For Each f As String In System.IO.Directory.GetFiles(ad, "*.dll")
            fs = System.IO.Path.GetFileName(f)
            If fs <> "plg_CTLex.dll" Then
                Me.cmbDevice.Items.Add(fs)
            End If
        Next

        ' The reset means a reused form reports False until OK succeeds again.
        Me.IsOK = False
    End Sub

    '** OKボタン押した時の処理
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' Empty or non-numeric text in a number box changes nothing and keeps the dialog open.
        If Not (IsNumeric(Me.txtRows.Text) AndAlso IsNumeric(Me.txtCols.Text) AndAlso _
                IsNumeric(Me.txtWait.Text) AndAlso IsNumeric(Me.txtErrValue.Text)) Then Return

        'セル項目
        WriteSettings.firstCell = Me.txtFirstCell.Text
        ' CInt rounds half to even: "2.5" gives 2 and "3.5" gives 4.
        WriteSettings.rows = CInt(Me.txtRows.Text)
        ' IsNumeric also accepts values that CInt cannot hold, such as "1e20", and CInt then
        ' throws an overflow.
        WriteSettings.cols = CInt(Me.txtCols.Text)
        WriteSettings.sheetName = Me.txtSheetName.Text
        WriteSettings.wait = CInt(Me.txtWait.Text)

        'デフォルト項目
        WriteSettings.errValue = CDbl(Me.txtErrValue.Text)
        WriteSettings.clrOpen = Me.chkClropen.Checked
        WriteSettings.hideOpt = Me.chkHideOpt.Checked

        '機能項目
        WriteSettings.outRef = Me.chkReference.Checked
        ' The reference cell is saved even when the reference option is off.
        WriteSettings.refCell = Me.txtRefCell.Text

        WriteSettings.chgDevice = Me.chkChgDevice.Checked

        WriteSettings.deviceName = Me.cmbDevice.Text

        ' If none of the three buttons is checked, timstp keeps its old value.
        If Me.optTimeNone.Checked Then WriteSettings.timstp = enmTimeOpt.none
        If Me.optTimeHead.Checked Then WriteSettings.timstp = enmTimeOpt.head
        If Me.optTimeTail.Checked Then WriteSettings.timstp = enmTimeOpt.tail

        Me.IsOK = True

        Me.Close()
    End Sub

    '** キャンセルの処理
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel writes nothing back, and IsOK stays False from load.
        Me.Close()
    End Sub

End Class
