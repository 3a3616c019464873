<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.KeyCodeLabel = New System.Windows.Forms.Label
        Me.KeyCodeTextBox = New System.Windows.Forms.TextBox
        Me.ComPortLabel = New System.Windows.Forms.Label
        Me.ComPortCombo = New System.Windows.Forms.ComboBox
        Me.CancelButton = New System.Windows.Forms.Button
        Me.OkButton = New System.Windows.Forms.Button
        Me.ActionLabel = New System.Windows.Forms.Label
        Me.ActionCombo = New System.Windows.Forms.ComboBox
        Me.CommGroup = New System.Windows.Forms.GroupBox
        Me.StopBitCombo = New System.Windows.Forms.ComboBox
        Me.StopBitLabel = New System.Windows.Forms.Label
        Me.PartyBitCombo = New System.Windows.Forms.ComboBox
        Me.PartyBitLabel = New System.Windows.Forms.Label
        Me.DataBitCombo = New System.Windows.Forms.ComboBox
        Me.DataBitLabel = New System.Windows.Forms.Label
        Me.BaudRateCombo = New System.Windows.Forms.ComboBox
        Me.BaudRateLabel = New System.Windows.Forms.Label
        Me.SettingsGroup = New System.Windows.Forms.GroupBox
        Me.IntervalLabel = New System.Windows.Forms.Label
        Me.SecondsUpDown = New System.Windows.Forms.NumericUpDown
        Me.MinutesUpDown = New System.Windows.Forms.NumericUpDown
        Me.HoursUpDown = New System.Windows.Forms.NumericUpDown
        Me.SoundCombo = New System.Windows.Forms.ComboBox
        Me.SoundLabel = New System.Windows.Forms.Label
        Me.CommGroup.SuspendLayout()
        Me.SettingsGroup.SuspendLayout()
        CType(Me.SecondsUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinutesUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HoursUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'KeyCodeLabel
        '
        Me.KeyCodeLabel.AutoSize = True
        Me.KeyCodeLabel.Location = New System.Drawing.Point(13, 155)
        Me.KeyCodeLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.KeyCodeLabel.Name = "lbKeyCode"
        Me.KeyCodeLabel.Size = New System.Drawing.Size(71, 16)
        Me.KeyCodeLabel.TabIndex = 19
        Me.KeyCodeLabel.Text = "Key code"
        '
        'KeyCodeTextBox
        '
        Me.KeyCodeTextBox.Location = New System.Drawing.Point(93, 152)
        Me.KeyCodeTextBox.Name = "txtKeycode"
        Me.KeyCodeTextBox.Size = New System.Drawing.Size(120, 23)
        Me.KeyCodeTextBox.TabIndex = 18
        '
        'ComPortLabel
        '
        Me.ComPortLabel.AutoSize = True
        Me.ComPortLabel.Location = New System.Drawing.Point(14, 26)
        Me.ComPortLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ComPortLabel.Name = "Label1"
        Me.ComPortLabel.Size = New System.Drawing.Size(72, 16)
        Me.ComPortLabel.TabIndex = 17
        Me.ComPortLabel.Text = "Com port"
        '
        'ComPortCombo
        '
        Me.ComPortCombo.FormattingEnabled = True
        Me.ComPortCombo.Location = New System.Drawing.Point(94, 23)
        Me.ComPortCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.ComPortCombo.Name = "cmbComName"
        Me.ComPortCombo.Size = New System.Drawing.Size(120, 24)
        Me.ComPortCombo.TabIndex = 16
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CancelButton.Location = New System.Drawing.Point(313, 213)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(4)
        Me.CancelButton.Name = "btnCancel"
        Me.CancelButton.Size = New System.Drawing.Size(75, 30)
        Me.CancelButton.TabIndex = 15
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.OkButton.Location = New System.Drawing.Point(407, 213)
        Me.OkButton.Margin = New System.Windows.Forms.Padding(4)
        Me.OkButton.Name = "btnOK"
        Me.OkButton.Size = New System.Drawing.Size(75, 30)
        Me.OkButton.TabIndex = 14
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'ActionLabel
        '
        Me.ActionLabel.AutoSize = True
        Me.ActionLabel.Location = New System.Drawing.Point(13, 26)
        Me.ActionLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ActionLabel.Name = "Label2"
        Me.ActionLabel.Size = New System.Drawing.Size(51, 16)
        Me.ActionLabel.TabIndex = 21
        Me.ActionLabel.Text = "Action"
        '
        'ActionCombo
        '
        Me.ActionCombo.FormattingEnabled = True
        Me.ActionCombo.Items.AddRange(New Object() {"NORMAL", "AUTO", "TIMER"})
        Me.ActionCombo.Location = New System.Drawing.Point(93, 23)
        Me.ActionCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.ActionCombo.Name = "cmbMeasAction"
        Me.ActionCombo.Size = New System.Drawing.Size(120, 24)
        Me.ActionCombo.TabIndex = 20
        '
        'CommGroup
        '
        Me.CommGroup.Controls.Add(Me.StopBitCombo)
        Me.CommGroup.Controls.Add(Me.StopBitLabel)
        Me.CommGroup.Controls.Add(Me.PartyBitCombo)
        Me.CommGroup.Controls.Add(Me.PartyBitLabel)
        Me.CommGroup.Controls.Add(Me.DataBitCombo)
        Me.CommGroup.Controls.Add(Me.DataBitLabel)
        Me.CommGroup.Controls.Add(Me.BaudRateCombo)
        Me.CommGroup.Controls.Add(Me.BaudRateLabel)
        Me.CommGroup.Controls.Add(Me.ComPortCombo)
        Me.CommGroup.Controls.Add(Me.ComPortLabel)
        Me.CommGroup.Location = New System.Drawing.Point(12, 12)
        Me.CommGroup.Name = "GroupBox1"
        Me.CommGroup.Size = New System.Drawing.Size(230, 187)
        Me.CommGroup.TabIndex = 22
        Me.CommGroup.TabStop = False
        Me.CommGroup.Text = " COMM"
        '
        'StopBitCombo
        '
        Me.StopBitCombo.FormattingEnabled = True
        Me.StopBitCombo.Items.AddRange(New Object() {"1", "2"})
        Me.StopBitCombo.Location = New System.Drawing.Point(94, 151)
        Me.StopBitCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.StopBitCombo.Name = "cmbStopBit"
        Me.StopBitCombo.Size = New System.Drawing.Size(120, 24)
        Me.StopBitCombo.TabIndex = 24
        '
        'StopBitLabel
        '
        Me.StopBitLabel.AutoSize = True
        Me.StopBitLabel.Location = New System.Drawing.Point(14, 154)
        Me.StopBitLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.StopBitLabel.Name = "Label6"
        Me.StopBitLabel.Size = New System.Drawing.Size(62, 16)
        Me.StopBitLabel.TabIndex = 25
        Me.StopBitLabel.Text = "Stop bit"
        '
        'PartyBitCombo
        '
        Me.PartyBitCombo.FormattingEnabled = True
        Me.PartyBitCombo.Items.AddRange(New Object() {"0", "1"})
        Me.PartyBitCombo.Location = New System.Drawing.Point(94, 119)
        Me.PartyBitCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.PartyBitCombo.Name = "cmbPartyBit"
        Me.PartyBitCombo.Size = New System.Drawing.Size(120, 24)
        Me.PartyBitCombo.TabIndex = 22
        '
        'PartyBitLabel
        '
        Me.PartyBitLabel.AutoSize = True
        Me.PartyBitLabel.Location = New System.Drawing.Point(14, 122)
        Me.PartyBitLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PartyBitLabel.Name = "Label5"
        Me.PartyBitLabel.Size = New System.Drawing.Size(68, 16)
        Me.PartyBitLabel.TabIndex = 23
        Me.PartyBitLabel.Text = "Party bit"
        '
        'DataBitCombo
        '
        Me.DataBitCombo.FormattingEnabled = True
        Me.DataBitCombo.Items.AddRange(New Object() {"7", "8"})
        Me.DataBitCombo.Location = New System.Drawing.Point(94, 87)
        Me.DataBitCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.DataBitCombo.Name = "cmbDataBit"
        Me.DataBitCombo.Size = New System.Drawing.Size(120, 24)
        Me.DataBitCombo.TabIndex = 20
        '
        'DataBitLabel
        '
        Me.DataBitLabel.AutoSize = True
        Me.DataBitLabel.Location = New System.Drawing.Point(14, 90)
        Me.DataBitLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.DataBitLabel.Name = "Label4"
        Me.DataBitLabel.Size = New System.Drawing.Size(62, 16)
        Me.DataBitLabel.TabIndex = 21
        Me.DataBitLabel.Text = "Data bit"
        '
        'BaudRateCombo
        '
        Me.BaudRateCombo.FormattingEnabled = True
        Me.BaudRateCombo.Items.AddRange(New Object() {"1200", "2400", "4800", "9600", "19200"})
        Me.BaudRateCombo.Location = New System.Drawing.Point(94, 55)
        Me.BaudRateCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.BaudRateCombo.Name = "cmbBaudRate"
        Me.BaudRateCombo.Size = New System.Drawing.Size(120, 24)
        Me.BaudRateCombo.TabIndex = 18
        '
        'BaudRateLabel
        '
        Me.BaudRateLabel.AutoSize = True
        Me.BaudRateLabel.Location = New System.Drawing.Point(14, 58)
        Me.BaudRateLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.BaudRateLabel.Name = "Label3"
        Me.BaudRateLabel.Size = New System.Drawing.Size(75, 16)
        Me.BaudRateLabel.TabIndex = 19
        Me.BaudRateLabel.Text = "Baud rate"
        '
        'SettingsGroup
        '
        Me.SettingsGroup.Controls.Add(Me.IntervalLabel)
        Me.SettingsGroup.Controls.Add(Me.SecondsUpDown)
        Me.SettingsGroup.Controls.Add(Me.MinutesUpDown)
        Me.SettingsGroup.Controls.Add(Me.HoursUpDown)
        Me.SettingsGroup.Controls.Add(Me.SoundCombo)
        Me.SettingsGroup.Controls.Add(Me.SoundLabel)
        Me.SettingsGroup.Controls.Add(Me.ActionCombo)
        Me.SettingsGroup.Controls.Add(Me.KeyCodeTextBox)
        Me.SettingsGroup.Controls.Add(Me.ActionLabel)
        Me.SettingsGroup.Controls.Add(Me.KeyCodeLabel)
        Me.SettingsGroup.Location = New System.Drawing.Point(259, 12)
        Me.SettingsGroup.Name = "GroupBox2"
        Me.SettingsGroup.Size = New System.Drawing.Size(230, 187)
        Me.SettingsGroup.TabIndex = 23
        Me.SettingsGroup.TabStop = False
        Me.SettingsGroup.Text = " Settings "
        '
        'IntervalLabel
        '
        Me.IntervalLabel.AutoSize = True
        Me.IntervalLabel.Location = New System.Drawing.Point(13, 105)
        Me.IntervalLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IntervalLabel.Name = "Label8"
        Me.IntervalLabel.Size = New System.Drawing.Size(59, 16)
        Me.IntervalLabel.TabIndex = 27
        Me.IntervalLabel.Text = "Interval"
        '
        'SecondsUpDown
        '
        Me.SecondsUpDown.Location = New System.Drawing.Point(171, 103)
        Me.SecondsUpDown.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.SecondsUpDown.Name = "numS"
        Me.SecondsUpDown.Size = New System.Drawing.Size(42, 23)
        Me.SecondsUpDown.TabIndex = 26
        '
        'MinutesUpDown
        '
        Me.MinutesUpDown.Location = New System.Drawing.Point(124, 103)
        Me.MinutesUpDown.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.MinutesUpDown.Name = "numM"
        Me.MinutesUpDown.Size = New System.Drawing.Size(42, 23)
        Me.MinutesUpDown.TabIndex = 25
        '
        'HoursUpDown
        '
        Me.HoursUpDown.Location = New System.Drawing.Point(77, 103)
        Me.HoursUpDown.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.HoursUpDown.Name = "numH"
        Me.HoursUpDown.Size = New System.Drawing.Size(42, 23)
        Me.HoursUpDown.TabIndex = 24
        '
        'SoundCombo
        '
        Me.SoundCombo.FormattingEnabled = True
        Me.SoundCombo.Items.AddRange(New Object() {"NORMAL", "AUTO"})
        Me.SoundCombo.Location = New System.Drawing.Point(93, 55)
        Me.SoundCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.SoundCombo.Name = "cmbSound"
        Me.SoundCombo.Size = New System.Drawing.Size(120, 24)
        Me.SoundCombo.TabIndex = 22
        '
        'SoundLabel
        '
        Me.SoundLabel.AutoSize = True
        Me.SoundLabel.Location = New System.Drawing.Point(13, 58)
        Me.SoundLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SoundLabel.Name = "Label7"
        Me.SoundLabel.Size = New System.Drawing.Size(50, 16)
        Me.SoundLabel.TabIndex = 23
        Me.SoundLabel.Text = "Sound"
        '
        'frmSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(501, 256)
        Me.Controls.Add(Me.SettingsGroup)
        Me.Controls.Add(Me.CommGroup)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.OkButton)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmSetup"
        Me.Text = " Setup device"
        Me.CommGroup.ResumeLayout(False)
        Me.CommGroup.PerformLayout()
        Me.SettingsGroup.ResumeLayout(False)
        Me.SettingsGroup.PerformLayout()
        CType(Me.SecondsUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinutesUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HoursUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ComPortLabel As System.Windows.Forms.Label
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents ActionLabel As System.Windows.Forms.Label
    Friend WithEvents CommGroup As System.Windows.Forms.GroupBox
    Friend WithEvents BaudRateLabel As System.Windows.Forms.Label
    Friend WithEvents DataBitLabel As System.Windows.Forms.Label
    Friend WithEvents StopBitLabel As System.Windows.Forms.Label
    Friend WithEvents PartyBitLabel As System.Windows.Forms.Label
    Friend WithEvents SettingsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SoundLabel As System.Windows.Forms.Label
    Friend WithEvents IntervalLabel As System.Windows.Forms.Label
    Friend WithEvents SecondsUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents MinutesUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents HoursUpDown As System.Windows.Forms.NumericUpDown
    Public WithEvents ActionCombo As System.Windows.Forms.ComboBox
    Public WithEvents StopBitCombo As System.Windows.Forms.ComboBox
    Public WithEvents PartyBitCombo As System.Windows.Forms.ComboBox
    Public WithEvents DataBitCombo As System.Windows.Forms.ComboBox
    Public WithEvents BaudRateCombo As System.Windows.Forms.ComboBox
    Public WithEvents ComPortCombo As System.Windows.Forms.ComboBox
    Public WithEvents SoundCombo As System.Windows.Forms.ComboBox
    Public WithEvents KeyCodeLabel As System.Windows.Forms.Label
    Public WithEvents KeyCodeTextBox As System.Windows.Forms.TextBox
End Class
