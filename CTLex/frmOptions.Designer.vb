<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFirstCell = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.txtRows = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCols = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSheetName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtWait = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkClropen = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optTimeTail = New System.Windows.Forms.RadioButton()
        Me.optTimeHead = New System.Windows.Forms.RadioButton()
        Me.optTimeNone = New System.Windows.Forms.RadioButton()
        Me.chkHideOpt = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtRefCell = New System.Windows.Forms.TextBox()
        Me.chkReference = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtErrValue = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cmbDevice = New System.Windows.Forms.ComboBox()
        Me.chkChgDevice = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'txtFirstCell
        '
        resources.ApplyResources(Me.txtFirstCell, "txtFirstCell")
        Me.txtFirstCell.Name = "txtFirstCell"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'txtRows
        '
        resources.ApplyResources(Me.txtRows, "txtRows")
        Me.txtRows.Name = "txtRows"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'txtCols
        '
        resources.ApplyResources(Me.txtCols, "txtCols")
        Me.txtCols.Name = "txtCols"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'txtSheetName
        '
        resources.ApplyResources(Me.txtSheetName, "txtSheetName")
        Me.txtSheetName.Name = "txtSheetName"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'txtWait
        '
        resources.ApplyResources(Me.txtWait, "txtWait")
        Me.txtWait.Name = "txtWait"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'chkClropen
        '
        resources.ApplyResources(Me.chkClropen, "chkClropen")
        Me.chkClropen.Name = "chkClropen"
        Me.chkClropen.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.optTimeTail)
        Me.GroupBox1.Controls.Add(Me.optTimeHead)
        Me.GroupBox1.Controls.Add(Me.optTimeNone)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'optTimeTail
        '
        resources.ApplyResources(Me.optTimeTail, "optTimeTail")
        Me.optTimeTail.Name = "optTimeTail"
        Me.optTimeTail.UseVisualStyleBackColor = True
        '
        'optTimeHead
        '
        resources.ApplyResources(Me.optTimeHead, "optTimeHead")
        Me.optTimeHead.Name = "optTimeHead"
        Me.optTimeHead.UseVisualStyleBackColor = True
        '
        'optTimeNone
        '
        resources.ApplyResources(Me.optTimeNone, "optTimeNone")
        Me.optTimeNone.Checked = True
        Me.optTimeNone.Name = "optTimeNone"
        Me.optTimeNone.TabStop = True
        Me.optTimeNone.UseVisualStyleBackColor = True
        '
        'chkHideOpt
        '
        resources.ApplyResources(Me.chkHideOpt, "chkHideOpt")
        Me.chkHideOpt.Name = "chkHideOpt"
        Me.chkHideOpt.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.txtRefCell)
        Me.GroupBox2.Controls.Add(Me.chkReference)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'txtRefCell
        '
        resources.ApplyResources(Me.txtRefCell, "txtRefCell")
        Me.txtRefCell.Name = "txtRefCell"
        '
        'chkReference
        '
        resources.ApplyResources(Me.chkReference, "chkReference")
        Me.chkReference.Name = "chkReference"
        Me.chkReference.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.txtErrValue)
        Me.GroupBox3.Controls.Add(Me.chkClropen)
        Me.GroupBox3.Controls.Add(Me.chkHideOpt)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'txtErrValue
        '
        resources.ApplyResources(Me.txtErrValue, "txtErrValue")
        Me.txtErrValue.Name = "txtErrValue"
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Controls.Add(Me.cmbDevice)
        Me.GroupBox4.Controls.Add(Me.chkChgDevice)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'cmbDevice
        '
        resources.ApplyResources(Me.cmbDevice, "cmbDevice")
        Me.cmbDevice.FormattingEnabled = True
        Me.cmbDevice.Name = "cmbDevice"
        '
        'chkChgDevice
        '
        resources.ApplyResources(Me.chkChgDevice, "chkChgDevice")
        Me.chkChgDevice.Name = "chkChgDevice"
        Me.chkChgDevice.UseVisualStyleBackColor = True
        '
        'frmOptions
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtWait)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtSheetName)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtCols)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtRows)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtFirstCell)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFirstCell As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtRows As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCols As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSheetName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtWait As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkClropen As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optTimeTail As System.Windows.Forms.RadioButton
    Friend WithEvents optTimeHead As System.Windows.Forms.RadioButton
    Friend WithEvents optTimeNone As System.Windows.Forms.RadioButton
    Friend WithEvents chkHideOpt As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtRefCell As System.Windows.Forms.TextBox
    Friend WithEvents chkReference As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtErrValue As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents chkChgDevice As System.Windows.Forms.CheckBox
    Friend WithEvents cmbDevice As System.Windows.Forms.ComboBox
End Class
