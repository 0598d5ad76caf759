<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.grpOptions = New System.Windows.Forms.GroupBox
        Me.btnAuto = New System.Windows.Forms.RadioButton
        Me.lblFaceInstructions = New System.Windows.Forms.Label
        Me.btnRed = New System.Windows.Forms.RadioButton
        Me.btnBlack = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.nudLoggingThreshold = New System.Windows.Forms.NumericUpDown
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpOptions.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nudLoggingThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(277, 274)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'grpOptions
        '
        Me.grpOptions.Controls.Add(Me.btnAuto)
        Me.grpOptions.Controls.Add(Me.lblFaceInstructions)
        Me.grpOptions.Controls.Add(Me.btnRed)
        Me.grpOptions.Controls.Add(Me.btnBlack)
        Me.grpOptions.Location = New System.Drawing.Point(109, 33)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Size = New System.Drawing.Size(238, 111)
        Me.grpOptions.TabIndex = 1
        Me.grpOptions.TabStop = False
        Me.grpOptions.Text = "INJ Sense Polarity"
        '
        'btnAuto
        '
        Me.btnAuto.AutoSize = True
        Me.btnAuto.Location = New System.Drawing.Point(63, 85)
        Me.btnAuto.Name = "btnAuto"
        Me.btnAuto.Size = New System.Drawing.Size(82, 17)
        Me.btnAuto.TabIndex = 3
        Me.btnAuto.Text = "Auto-Detect"
        Me.btnAuto.UseVisualStyleBackColor = True
        '
        'lblFaceInstructions
        '
        Me.lblFaceInstructions.Location = New System.Drawing.Point(22, 16)
        Me.lblFaceInstructions.Name = "lblFaceInstructions"
        Me.lblFaceInstructions.Size = New System.Drawing.Size(198, 17)
        Me.lblFaceInstructions.TabIndex = 2
        Me.lblFaceInstructions.Text = "Select the INJ sense polarity or auto"
        '
        'btnRed
        '
        Me.btnRed.AutoSize = True
        Me.btnRed.Location = New System.Drawing.Point(63, 62)
        Me.btnRed.Name = "btnRed"
        Me.btnRed.Size = New System.Drawing.Size(117, 17)
        Me.btnRed.TabIndex = 1
        Me.btnRed.Text = "Positive Pump Wire"
        Me.btnRed.UseVisualStyleBackColor = True
        '
        'btnBlack
        '
        Me.btnBlack.AutoSize = True
        Me.btnBlack.Checked = True
        Me.btnBlack.Location = New System.Drawing.Point(63, 39)
        Me.btnBlack.Name = "btnBlack"
        Me.btnBlack.Size = New System.Drawing.Size(123, 17)
        Me.btnBlack.TabIndex = 0
        Me.btnBlack.TabStop = True
        Me.btnBlack.Text = "Negative Pump Wire"
        Me.btnBlack.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.nudLoggingThreshold)
        Me.GroupBox1.Location = New System.Drawing.Point(109, 169)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(238, 63)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "INJ % Logging Threshold"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(122, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "% Injection"
        '
        'nudLoggingThreshold
        '
        Me.nudLoggingThreshold.Location = New System.Drawing.Point(75, 28)
        Me.nudLoggingThreshold.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.nudLoggingThreshold.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudLoggingThreshold.Name = "nudLoggingThreshold"
        Me.nudLoggingThreshold.Size = New System.Drawing.Size(41, 20)
        Me.nudLoggingThreshold.TabIndex = 0
        Me.nudLoggingThreshold.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudLoggingThreshold.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'frmOptions
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(435, 315)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grpOptions)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.grpOptions.ResumeLayout(False)
        Me.grpOptions.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nudLoggingThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents grpOptions As System.Windows.Forms.GroupBox
    Friend WithEvents lblFaceInstructions As System.Windows.Forms.Label
    Friend WithEvents btnRed As System.Windows.Forms.RadioButton
    Friend WithEvents btnBlack As System.Windows.Forms.RadioButton
    Friend WithEvents btnAuto As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents nudLoggingThreshold As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
