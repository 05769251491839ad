<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FTouch
    Inherits System.Windows.Forms.Form

    'Overrides dispose to clean up the component list.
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
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.BtnTouchWrite = New System.Windows.Forms.Button()
        Me.BtnTouchResd = New System.Windows.Forms.Button()
        Me.LabelTouchCount = New System.Windows.Forms.Label()
        Me.LabelTouchThres = New System.Windows.Forms.Label()
        Me.LabelTouchOut = New System.Windows.Forms.Label()
        Me.NudTouchCount = New System.Windows.Forms.NumericUpDown()
        Me.NudTouchThres = New System.Windows.Forms.NumericUpDown()
        Me.NudTouchOut = New System.Windows.Forms.NumericUpDown()
        Me.LabelTouchOutUnit = New System.Windows.Forms.Label()
        Me.NudTouchEngThres = New System.Windows.Forms.NumericUpDown()
        Me.LabelTouchEngThres = New System.Windows.Forms.Label()
        Me.LabelTouchEngThresUnit = New System.Windows.Forms.Label()
        Me.LabelTouchThresUnit = New System.Windows.Forms.Label()
        CType(Me.NudTouchCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudTouchThres, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudTouchOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudTouchEngThres, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnClose
        '
        Me.BtnClose.Location = New System.Drawing.Point(181, 187)
        Me.BtnClose.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(102, 32)
        Me.BtnClose.TabIndex = 9
        Me.BtnClose.Text = "Close dialog(&C)"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'BtnTouchWrite
        '
        Me.BtnTouchWrite.Location = New System.Drawing.Point(112, 147)
        Me.BtnTouchWrite.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnTouchWrite.Name = "BtnTouchWrite"
        Me.BtnTouchWrite.Size = New System.Drawing.Size(84, 24)
        Me.BtnTouchWrite.TabIndex = 8
        Me.BtnTouchWrite.Text = "Writing"
        Me.BtnTouchWrite.UseVisualStyleBackColor = True
        '
        'BtnTouchResd
        '
        Me.BtnTouchResd.Location = New System.Drawing.Point(14, 147)
        Me.BtnTouchResd.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnTouchResd.Name = "BtnTouchResd"
        Me.BtnTouchResd.Size = New System.Drawing.Size(84, 24)
        Me.BtnTouchResd.TabIndex = 7
        Me.BtnTouchResd.Text = "Confirm"
        Me.BtnTouchResd.UseVisualStyleBackColor = True
        '
        'LabelTouchCount
        '
        Me.LabelTouchCount.Location = New System.Drawing.Point(12, 103)
        Me.LabelTouchCount.Name = "LabelTouchCount"
        Me.LabelTouchCount.Size = New System.Drawing.Size(120, 12)
        Me.LabelTouchCount.TabIndex = 0
        Me.LabelTouchCount.Text = "Number of detections"
        Me.LabelTouchCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelTouchThres
        '
        Me.LabelTouchThres.Location = New System.Drawing.Point(12, 79)
        Me.LabelTouchThres.Name = "LabelTouchThres"
        Me.LabelTouchThres.Size = New System.Drawing.Size(120, 12)
        Me.LabelTouchThres.TabIndex = 2
        Me.LabelTouchThres.Text = "Threshold"
        Me.LabelTouchThres.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelTouchOut
        '
        Me.LabelTouchOut.Location = New System.Drawing.Point(12, 39)
        Me.LabelTouchOut.Name = "LabelTouchOut"
        Me.LabelTouchOut.Size = New System.Drawing.Size(120, 12)
        Me.LabelTouchOut.TabIndex = 4
        Me.LabelTouchOut.Text = "Signal output time"
        Me.LabelTouchOut.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NudTouchCount
        '
        Me.NudTouchCount.BackColor = System.Drawing.SystemColors.Control
        Me.NudTouchCount.Location = New System.Drawing.Point(138, 101)
        Me.NudTouchCount.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NudTouchCount.Name = "NudTouchCount"
        Me.NudTouchCount.Size = New System.Drawing.Size(58, 19)
        Me.NudTouchCount.TabIndex = 1
        Me.NudTouchCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NudTouchThres
        '
        Me.NudTouchThres.Location = New System.Drawing.Point(138, 76)
        Me.NudTouchThres.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.NudTouchThres.Name = "NudTouchThres"
        Me.NudTouchThres.Size = New System.Drawing.Size(58, 19)
        Me.NudTouchThres.TabIndex = 3
        Me.NudTouchThres.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NudTouchThres.Value = New Decimal(New Integer() {150, 0, 0, 0})
        '
        'NudTouchOut
        '
        Me.NudTouchOut.Location = New System.Drawing.Point(138, 37)
        Me.NudTouchOut.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NudTouchOut.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NudTouchOut.Name = "NudTouchOut"
        Me.NudTouchOut.Size = New System.Drawing.Size(58, 19)
        Me.NudTouchOut.TabIndex = 5
        Me.NudTouchOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NudTouchOut.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'LabelTouchOutUnit
        '
        Me.LabelTouchOutUnit.AutoSize = True
        Me.LabelTouchOutUnit.Location = New System.Drawing.Point(202, 39)
        Me.LabelTouchOutUnit.Name = "LabelTouchOutUnit"
        Me.LabelTouchOutUnit.Size = New System.Drawing.Size(38, 12)
        Me.LabelTouchOutUnit.TabIndex = 6
        Me.LabelTouchOutUnit.Text = "x10ms"
        '
        'NudTouchEngThres
        '
        Me.NudTouchEngThres.DecimalPlaces = 1
        Me.NudTouchEngThres.Location = New System.Drawing.Point(138, 12)
        Me.NudTouchEngThres.Name = "NudTouchEngThres"
        Me.NudTouchEngThres.Size = New System.Drawing.Size(58, 19)
        Me.NudTouchEngThres.TabIndex = 11
        Me.NudTouchEngThres.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NudTouchEngThres.Value = New Decimal(New Integer() {40, 0, 0, 65536})
        '
        'LabelTouchEngThres
        '
        Me.LabelTouchEngThres.Location = New System.Drawing.Point(12, 14)
        Me.LabelTouchEngThres.Name = "LabelTouchEngThres"
        Me.LabelTouchEngThres.Size = New System.Drawing.Size(120, 12)
        Me.LabelTouchEngThres.TabIndex = 10
        Me.LabelTouchEngThres.Text = "Energy threshold"
        Me.LabelTouchEngThres.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelTouchEngThresUnit
        '
        Me.LabelTouchEngThresUnit.AutoSize = True
        Me.LabelTouchEngThresUnit.Location = New System.Drawing.Point(202, 14)
        Me.LabelTouchEngThresUnit.Name = "LabelTouchEngThresUnit"
        Me.LabelTouchEngThresUnit.Size = New System.Drawing.Size(11, 12)
        Me.LabelTouchEngThresUnit.TabIndex = 12
        Me.LabelTouchEngThresUnit.Text = "%"
        '
        'LabelTouchThresUnit
        '
        Me.LabelTouchThresUnit.AutoSize = True
        Me.LabelTouchThresUnit.Location = New System.Drawing.Point(202, 79)
        Me.LabelTouchThresUnit.Name = "LabelTouchThresUnit"
        Me.LabelTouchThresUnit.Size = New System.Drawing.Size(22, 12)
        Me.LabelTouchThresUnit.TabIndex = 13
        Me.LabelTouchThresUnit.Text = "mV"
        '
        'FTouch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(310, 230)
        Me.Controls.Add(Me.LabelTouchThresUnit)
        Me.Controls.Add(Me.LabelTouchEngThresUnit)
        Me.Controls.Add(Me.NudTouchEngThres)
        Me.Controls.Add(Me.LabelTouchEngThres)
        Me.Controls.Add(Me.LabelTouchOutUnit)
        Me.Controls.Add(Me.NudTouchOut)
        Me.Controls.Add(Me.NudTouchThres)
        Me.Controls.Add(Me.NudTouchCount)
        Me.Controls.Add(Me.LabelTouchOut)
        Me.Controls.Add(Me.LabelTouchThres)
        Me.Controls.Add(Me.LabelTouchCount)
        Me.Controls.Add(Me.BtnTouchWrite)
        Me.Controls.Add(Me.BtnTouchResd)
        Me.Controls.Add(Me.BtnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FTouch"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Touch sensor settings"
        CType(Me.NudTouchCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudTouchThres, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudTouchOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudTouchEngThres, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnClose As Button
    Friend WithEvents BtnTouchWrite As Button
    Friend WithEvents BtnTouchResd As Button
    Friend WithEvents LabelTouchCount As Label
    Friend WithEvents LabelTouchThres As Label
    Friend WithEvents LabelTouchOut As Label
    Friend WithEvents NudTouchCount As NumericUpDown
    Friend WithEvents NudTouchThres As NumericUpDown
    Friend WithEvents NudTouchOut As NumericUpDown
    Friend WithEvents LabelTouchOutUnit As Label
    Friend WithEvents NudTouchEngThres As NumericUpDown
    Friend WithEvents LabelTouchEngThres As Label
    Friend WithEvents LabelTouchEngThresUnit As Label
    Friend WithEvents LabelTouchThresUnit As Label
End Class
