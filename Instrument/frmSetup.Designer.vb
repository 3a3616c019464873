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
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.ComPortComboBox = New System.Windows.Forms.ComboBox()
        Me.ComPortLabel = New System.Windows.Forms.Label()
        Me.MeasTypeLabel = New System.Windows.Forms.Label()
        Me.MeasTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.KeycodeTextBox = New System.Windows.Forms.TextBox()
        Me.KeyCodeLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CancelButton.Location = New System.Drawing.Point(51, 115)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(4)
        Me.CancelButton.Name = "btnCancel"
        Me.CancelButton.Size = New System.Drawing.Size(75, 30)
        Me.CancelButton.TabIndex = 7
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.OkButton.Location = New System.Drawing.Point(145, 115)
        Me.OkButton.Margin = New System.Windows.Forms.Padding(4)
        Me.OkButton.Name = "btnOK"
        Me.OkButton.Size = New System.Drawing.Size(75, 30)
        Me.OkButton.TabIndex = 6
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'ComPortComboBox
        '
        Me.ComPortComboBox.FormattingEnabled = True
        Me.ComPortComboBox.Location = New System.Drawing.Point(100, 17)
        Me.ComPortComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ComPortComboBox.Name = "cmbComName"
        Me.ComPortComboBox.Size = New System.Drawing.Size(120, 24)
        Me.ComPortComboBox.TabIndex = 8
        '
        'ComPortLabel
        '
        Me.ComPortLabel.AutoSize = True
        Me.ComPortLabel.Location = New System.Drawing.Point(20, 20)
        Me.ComPortLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ComPortLabel.Name = "Label1"
        Me.ComPortLabel.Size = New System.Drawing.Size(72, 16)
        Me.ComPortLabel.TabIndex = 9
        Me.ComPortLabel.Text = "Com port"
        '
        'MeasTypeLabel
        '
        Me.MeasTypeLabel.AutoSize = True
        Me.MeasTypeLabel.Location = New System.Drawing.Point(20, 52)
        Me.MeasTypeLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.MeasTypeLabel.Name = "Label2"
        Me.MeasTypeLabel.Size = New System.Drawing.Size(78, 16)
        Me.MeasTypeLabel.TabIndex = 11
        Me.MeasTypeLabel.Text = "Meas type"
        '
        'MeasTypeComboBox
        '
        Me.MeasTypeComboBox.FormattingEnabled = True
        Me.MeasTypeComboBox.Items.AddRange(New Object() {"VOLT:DC", "VOLT:AC", "RESistance", "CURR:AC", "CURR:DC", "TEMP"})
        Me.MeasTypeComboBox.Location = New System.Drawing.Point(100, 49)
        Me.MeasTypeComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.MeasTypeComboBox.Name = "cmbMeasType"
        Me.MeasTypeComboBox.Size = New System.Drawing.Size(120, 24)
        Me.MeasTypeComboBox.TabIndex = 10
        '
        'KeycodeTextBox
        '
        Me.KeycodeTextBox.Location = New System.Drawing.Point(100, 80)
        Me.KeycodeTextBox.Name = "txtKeycode"
        Me.KeycodeTextBox.Size = New System.Drawing.Size(120, 23)
        Me.KeycodeTextBox.TabIndex = 12
        '
        'KeyCodeLabel
        '
        Me.KeyCodeLabel.AutoSize = True
        Me.KeyCodeLabel.Location = New System.Drawing.Point(20, 83)
        Me.KeyCodeLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.KeyCodeLabel.Name = "lbKeyCode"
        Me.KeyCodeLabel.Size = New System.Drawing.Size(71, 16)
        Me.KeyCodeLabel.TabIndex = 13
        Me.KeyCodeLabel.Text = "Key code"
        '
        'frmSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(242, 158)
        Me.Controls.Add(Me.KeyCodeLabel)
        Me.Controls.Add(Me.KeycodeTextBox)
        Me.Controls.Add(Me.MeasTypeLabel)
        Me.Controls.Add(Me.MeasTypeComboBox)
        Me.Controls.Add(Me.ComPortLabel)
        Me.Controls.Add(Me.ComPortComboBox)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.OkButton)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(6, 5, 6, 5)
        Me.Name = "frmSetup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Setup device"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents ComPortComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ComPortLabel As System.Windows.Forms.Label
    Friend WithEvents MeasTypeLabel As System.Windows.Forms.Label
    Friend WithEvents MeasTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents KeycodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents KeyCodeLabel As System.Windows.Forms.Label
End Class
