<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FSensor
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.txtRxLog = New System.Windows.Forms.RichTextBox()
        Me.btnClip = New System.Windows.Forms.Button()
        Me.lblAxis = New System.Windows.Forms.Label()
        Me.cmbAxis = New System.Windows.Forms.ComboBox()
        Me.btnSensorRx = New System.Windows.Forms.Button()
        Me.btnSensorTx = New System.Windows.Forms.Button()
        Me.chkSensor = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(205, 254)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(2)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(102, 32)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "Close dialog(&C)"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'txtRxLog
        '
        Me.txtRxLog.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRxLog.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtRxLog.Location = New System.Drawing.Point(12, 12)
        Me.txtRxLog.Name = "txtRxLog"
        Me.txtRxLog.Size = New System.Drawing.Size(295, 158)
        Me.txtRxLog.TabIndex = 0
        Me.txtRxLog.Text = ""
        '
        'btnClip
        '
        Me.btnClip.Location = New System.Drawing.Point(12, 175)
        Me.btnClip.Margin = New System.Windows.Forms.Padding(2)
        Me.btnClip.Name = "btnClip"
        Me.btnClip.Size = New System.Drawing.Size(295, 24)
        Me.btnClip.TabIndex = 1
        Me.btnClip.Text = "クリップボードへコピー"
        Me.btnClip.UseVisualStyleBackColor = True
        '
        'lblAxis
        '
        Me.lblAxis.Location = New System.Drawing.Point(189, 210)
        Me.lblAxis.Name = "lblAxis"
        Me.lblAxis.Size = New System.Drawing.Size(69, 12)
        Me.lblAxis.TabIndex = 4
        Me.lblAxis.Text = "Axis number"
        Me.lblAxis.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAxis.Visible = False
        '
        'cmbAxis
        '
        Me.cmbAxis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAxis.FormattingEnabled = True
        Me.cmbAxis.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.cmbAxis.Location = New System.Drawing.Point(264, 207)
        Me.cmbAxis.Name = "cmbAxis"
        Me.cmbAxis.Size = New System.Drawing.Size(43, 20)
        Me.cmbAxis.TabIndex = 5
        Me.cmbAxis.Visible = False
        '
        'btnSensorRx
        '
        Me.btnSensorRx.Location = New System.Drawing.Point(12, 203)
        Me.btnSensorRx.Margin = New System.Windows.Forms.Padding(2)
        Me.btnSensorRx.Name = "btnSensorRx"
        Me.btnSensorRx.Size = New System.Drawing.Size(56, 24)
        Me.btnSensorRx.TabIndex = 2
        Me.btnSensorRx.Text = "Confirm"
        Me.btnSensorRx.UseVisualStyleBackColor = True
        '
        'btnSensorTx
        '
        Me.btnSensorTx.Location = New System.Drawing.Point(97, 203)
        Me.btnSensorTx.Margin = New System.Windows.Forms.Padding(2)
        Me.btnSensorTx.Name = "btnSensorTx"
        Me.btnSensorTx.Size = New System.Drawing.Size(56, 24)
        Me.btnSensorTx.TabIndex = 3
        Me.btnSensorTx.Text = "Writing"
        Me.btnSensorTx.UseVisualStyleBackColor = True
        '
        'chkSensor
        '
        Me.chkSensor.AutoSize = True
        Me.chkSensor.Location = New System.Drawing.Point(97, 232)
        Me.chkSensor.Name = "chkSensor"
        Me.chkSensor.Size = New System.Drawing.Size(125, 16)
        Me.chkSensor.TabIndex = 6
        Me.chkSensor.Text = "Sensor replacement"
        Me.chkSensor.UseVisualStyleBackColor = True
        '
        'FSensor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(322, 304)
        Me.Controls.Add(Me.lblAxis)
        Me.Controls.Add(Me.cmbAxis)
        Me.Controls.Add(Me.btnSensorRx)
        Me.Controls.Add(Me.btnSensorTx)
        Me.Controls.Add(Me.chkSensor)
        Me.Controls.Add(Me.btnClip)
        Me.Controls.Add(Me.txtRxLog)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FSensor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClose As Button
    Friend WithEvents txtRxLog As RichTextBox
    Friend WithEvents btnClip As Button
    Friend WithEvents lblAxis As Label
    Friend WithEvents cmbAxis As ComboBox
    Friend WithEvents btnSensorRx As Button
    Friend WithEvents btnSensorTx As Button
    Friend WithEvents chkSensor As CheckBox
End Class
