<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetup
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetup))
        Me.ok = New System.Windows.Forms.Button()
        Me.cancel = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.SecondsUpDown = New System.Windows.Forms.NumericUpDown()
        Me.MinutesUpDown = New System.Windows.Forms.NumericUpDown()
        Me.HoursUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.KeyCodeTextBox = New System.Windows.Forms.TextBox()
        Me.KeyCodeLabel = New System.Windows.Forms.Label()
        Me.SoundCombo = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ActionCombo = New System.Windows.Forms.ComboBox()
        Me.StopBitCombo = New System.Windows.Forms.ComboBox()
        Me.PartyBitCombo = New System.Windows.Forms.ComboBox()
        Me.DataBitCombo = New System.Windows.Forms.ComboBox()
        Me.BaudRateCombo = New System.Windows.Forms.ComboBox()
        Me.ComPortCombo = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.SecondsUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinutesUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HoursUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ok
        '
        Me.ok.Location = New System.Drawing.Point(297, 300)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(73, 25)
        Me.ok.TabIndex = 8
        Me.ok.Text = "OK"
        Me.ok.UseVisualStyleBackColor = True
        '
        'cancel
        '
        Me.cancel.Location = New System.Drawing.Point(216, 300)
        Me.cancel.Name = "cancel"
        Me.cancel.Size = New System.Drawing.Size(73, 25)
        Me.cancel.TabIndex = 7
        Me.cancel.Text = "Cancel"
        Me.cancel.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.SecondsUpDown)
        Me.GroupBox1.Controls.Add(Me.MinutesUpDown)
        Me.GroupBox1.Controls.Add(Me.HoursUpDown)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.KeyCodeTextBox)
        Me.GroupBox1.Controls.Add(Me.KeyCodeLabel)
        Me.GroupBox1.Controls.Add(Me.SoundCombo)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.ActionCombo)
        Me.GroupBox1.Controls.Add(Me.StopBitCombo)
        Me.GroupBox1.Controls.Add(Me.PartyBitCombo)
        Me.GroupBox1.Controls.Add(Me.DataBitCombo)
        Me.GroupBox1.Controls.Add(Me.BaudRateCombo)
        Me.GroupBox1.Controls.Add(Me.ComPortCombo)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(361, 273)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "設定"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(12, 188)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(65, 12)
        Me.Label17.TabIndex = 36
        Me.Label17.Text = "測定ｲﾝﾀｰﾊﾞﾙ"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(143, 188)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(13, 12)
        Me.Label16.TabIndex = 35
        Me.Label16.Text = "："
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(226, 188)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(13, 12)
        Me.Label15.TabIndex = 34
        Me.Label15.Text = "："
        '
        'SecondsUpDown
        '
        Me.SecondsUpDown.Location = New System.Drawing.Point(244, 185)
        Me.SecondsUpDown.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.SecondsUpDown.Name = "SecondsUpDown"
        Me.SecondsUpDown.Size = New System.Drawing.Size(45, 19)
        Me.SecondsUpDown.TabIndex = 33
        Me.SecondsUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MinutesUpDown
        '
        Me.MinutesUpDown.Location = New System.Drawing.Point(161, 184)
        Me.MinutesUpDown.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.MinutesUpDown.Name = "MinutesUpDown"
        Me.MinutesUpDown.Size = New System.Drawing.Size(45, 19)
        Me.MinutesUpDown.TabIndex = 32
        Me.MinutesUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'HoursUpDown
        '
        Me.HoursUpDown.Location = New System.Drawing.Point(77, 185)
        Me.HoursUpDown.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.HoursUpDown.Name = "HoursUpDown"
        Me.HoursUpDown.Size = New System.Drawing.Size(45, 19)
        Me.HoursUpDown.TabIndex = 31
        Me.HoursUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(124, 239)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(43, 12)
        Me.Label14.TabIndex = 30
        Me.Label14.Text = "Serial#"
        '
        'KeyCodeTextBox
        '
        Me.KeyCodeTextBox.Location = New System.Drawing.Point(179, 235)
        Me.KeyCodeTextBox.Name = "KeyCodeTextBox"
        Me.KeyCodeTextBox.Size = New System.Drawing.Size(117, 19)
        Me.KeyCodeTextBox.TabIndex = 29
        '
        'KeyCodeLabel
        '
        Me.KeyCodeLabel.AutoSize = True
        Me.KeyCodeLabel.Location = New System.Drawing.Point(65, 239)
        Me.KeyCodeLabel.Name = "KeyCodeLabel"
        Me.KeyCodeLabel.Size = New System.Drawing.Size(45, 12)
        Me.KeyCodeLabel.TabIndex = 28
        Me.KeyCodeLabel.Text = "登録情報"
        '
        'SoundCombo
        '
        Me.SoundCombo.FormattingEnabled = True
        Me.SoundCombo.Items.AddRange(New Object() {"2400", "1200", "600", "300"})
        Me.SoundCombo.Location = New System.Drawing.Point(77, 151)
        Me.SoundCombo.Name = "SoundCombo"
        Me.SoundCombo.Size = New System.Drawing.Size(219, 20)
        Me.SoundCombo.TabIndex = 27
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 154)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(20, 12)
        Me.Label13.TabIndex = 16
        Me.Label13.Text = "音"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 120)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 12)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "動作状態"
        '
        'ActionCombo
        '
        Me.ActionCombo.FormattingEnabled = True
        Me.ActionCombo.Items.AddRange(New Object() {"NORMAL", "AUTO", "TIMER"})
        Me.ActionCombo.Location = New System.Drawing.Point(77, 117)
        Me.ActionCombo.Name = "ActionCombo"
        Me.ActionCombo.Size = New System.Drawing.Size(219, 20)
        Me.ActionCombo.TabIndex = 14
        '
        'StopBitCombo
        '
        Me.StopBitCombo.FormattingEnabled = True
        Me.StopBitCombo.Items.AddRange(New Object() {"1", "2"})
        Me.StopBitCombo.Location = New System.Drawing.Point(257, 87)
        Me.StopBitCombo.Name = "StopBitCombo"
        Me.StopBitCombo.Size = New System.Drawing.Size(39, 20)
        Me.StopBitCombo.TabIndex = 8
        '
        'PartyBitCombo
        '
        Me.PartyBitCombo.FormattingEnabled = True
        Me.PartyBitCombo.Items.AddRange(New Object() {"なし", "ODD", "EVEN"})
        Me.PartyBitCombo.Location = New System.Drawing.Point(161, 87)
        Me.PartyBitCombo.Name = "PartyBitCombo"
        Me.PartyBitCombo.Size = New System.Drawing.Size(89, 20)
        Me.PartyBitCombo.TabIndex = 7
        '
        'DataBitCombo
        '
        Me.DataBitCombo.FormattingEnabled = True
        Me.DataBitCombo.Items.AddRange(New Object() {"7", "8"})
        Me.DataBitCombo.Location = New System.Drawing.Point(77, 87)
        Me.DataBitCombo.Name = "DataBitCombo"
        Me.DataBitCombo.Size = New System.Drawing.Size(45, 20)
        Me.DataBitCombo.TabIndex = 6
        '
        'BaudRateCombo
        '
        Me.BaudRateCombo.FormattingEnabled = True
        Me.BaudRateCombo.Items.AddRange(New Object() {"2400", "1200", "600", "300"})
        Me.BaudRateCombo.Location = New System.Drawing.Point(77, 55)
        Me.BaudRateCombo.Name = "BaudRateCombo"
        Me.BaudRateCombo.Size = New System.Drawing.Size(219, 20)
        Me.BaudRateCombo.TabIndex = 5
        '
        'ComPortCombo
        '
        Me.ComPortCombo.FormattingEnabled = True
        Me.ComPortCombo.Location = New System.Drawing.Point(77, 23)
        Me.ComPortCombo.Name = "ComPortCombo"
        Me.ComPortCombo.Size = New System.Drawing.Size(219, 20)
        Me.ComPortCombo.TabIndex = 4
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(228, 90)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(23, 12)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "ﾋﾞｯﾄ"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(124, 90)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 12)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "ﾊﾟﾘﾃｲ"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(32, 90)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(25, 12)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "ﾃﾞｰﾀ"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 90)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(19, 12)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "ﾋﾞｯﾄ"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(24, 58)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 12)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "ﾎﾞｰﾚｰﾄ"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(272, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(23, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "bps"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "通信ポート"
        '
        'frmSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(381, 329)
        Me.Controls.Add(Me.ok)
        Me.Controls.Add(Me.cancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSetup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "HJ2 Setup"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.SecondsUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinutesUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HoursUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ok As System.Windows.Forms.Button
    Friend WithEvents cancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents ActionCombo As System.Windows.Forms.ComboBox
    Public WithEvents StopBitCombo As System.Windows.Forms.ComboBox
    Public WithEvents PartyBitCombo As System.Windows.Forms.ComboBox
    Public WithEvents DataBitCombo As System.Windows.Forms.ComboBox
    Public WithEvents BaudRateCombo As System.Windows.Forms.ComboBox
    Public WithEvents ComPortCombo As System.Windows.Forms.ComboBox
    Public WithEvents SoundCombo As System.Windows.Forms.ComboBox
    Public WithEvents KeyCodeLabel As System.Windows.Forms.Label
    Public WithEvents KeyCodeTextBox As System.Windows.Forms.TextBox
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
End Class
