<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FAuto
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.TxtRxLog = New System.Windows.Forms.RichTextBox()
        Me.BtnClip = New System.Windows.Forms.Button()
        Me.LblFreq = New System.Windows.Forms.Label()
        Me.CmbFreq = New System.Windows.Forms.ComboBox()
        Me.BtnAutoRx = New System.Windows.Forms.Button()
        Me.BtnAutoTx = New System.Windows.Forms.Button()
        Me.ChkGain = New System.Windows.Forms.CheckBox()
        Me.ChkHpfLpf = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'BtnClose
        '
        Me.BtnClose.Location = New System.Drawing.Point(205, 270)
        Me.BtnClose.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(102, 32)
        Me.BtnClose.TabIndex = 8
        Me.BtnClose.Text = "Close dialog(&C)"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'TxtRxLog
        '
        Me.TxtRxLog.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRxLog.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtRxLog.Location = New System.Drawing.Point(12, 12)
        Me.TxtRxLog.Name = "TxtRxLog"
        Me.TxtRxLog.Size = New System.Drawing.Size(295, 158)
        Me.TxtRxLog.TabIndex = 0
        Me.TxtRxLog.Text = ""
        '
        'BtnClip
        '
        Me.BtnClip.Location = New System.Drawing.Point(12, 175)
        Me.BtnClip.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnClip.Name = "BtnClip"
        Me.BtnClip.Size = New System.Drawing.Size(295, 24)
        Me.BtnClip.TabIndex = 1
        Me.BtnClip.Text = "クリップボードへコピー"
        Me.BtnClip.UseVisualStyleBackColor = True
        '
        'LblFreq
        '
        Me.LblFreq.Location = New System.Drawing.Point(75, 233)
        Me.LblFreq.Name = "LblFreq"
        Me.LblFreq.Size = New System.Drawing.Size(154, 12)
        Me.LblFreq.TabIndex = 6
        Me.LblFreq.Text = "Sensor resonant frequency"
        Me.LblFreq.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmbFreq
        '
        Me.CmbFreq.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbFreq.FormattingEnabled = True
        Me.CmbFreq.Items.AddRange(New Object() {"60kHz", "150kHz", "300kHz"})
        Me.CmbFreq.Location = New System.Drawing.Point(235, 230)
        Me.CmbFreq.Name = "CmbFreq"
        Me.CmbFreq.Size = New System.Drawing.Size(72, 20)
        Me.CmbFreq.TabIndex = 7
        '
        'BtnAutoRx
        '
        Me.BtnAutoRx.Location = New System.Drawing.Point(12, 203)
        Me.BtnAutoRx.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnAutoRx.Name = "BtnAutoRx"
        Me.BtnAutoRx.Size = New System.Drawing.Size(56, 24)
        Me.BtnAutoRx.TabIndex = 2
        Me.BtnAutoRx.Text = "Confirm"
        Me.BtnAutoRx.UseVisualStyleBackColor = True
        '
        'BtnAutoTx
        '
        Me.BtnAutoTx.Location = New System.Drawing.Point(97, 203)
        Me.BtnAutoTx.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnAutoTx.Name = "BtnAutoTx"
        Me.BtnAutoTx.Size = New System.Drawing.Size(56, 24)
        Me.BtnAutoTx.TabIndex = 3
        Me.BtnAutoTx.Text = "Writing"
        Me.BtnAutoTx.UseVisualStyleBackColor = True
        '
        'ChkGain
        '
        Me.ChkGain.AutoSize = True
        Me.ChkGain.Location = New System.Drawing.Point(158, 208)
        Me.ChkGain.Name = "ChkGain"
        Me.ChkGain.Size = New System.Drawing.Size(47, 16)
        Me.ChkGain.TabIndex = 4
        Me.ChkGain.Text = "Gain"
        Me.ChkGain.UseVisualStyleBackColor = True
        '
        'ChkHpfLpf
        '
        Me.ChkHpfLpf.AutoSize = True
        Me.ChkHpfLpf.Location = New System.Drawing.Point(235, 208)
        Me.ChkHpfLpf.Name = "ChkHpfLpf"
        Me.ChkHpfLpf.Size = New System.Drawing.Size(72, 16)
        Me.ChkHpfLpf.TabIndex = 5
        Me.ChkHpfLpf.Text = "HPF/LPF"
        Me.ChkHpfLpf.UseVisualStyleBackColor = True
        '
        'FAuto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(331, 319)
        Me.Controls.Add(Me.ChkHpfLpf)
        Me.Controls.Add(Me.ChkGain)
        Me.Controls.Add(Me.LblFreq)
        Me.Controls.Add(Me.CmbFreq)
        Me.Controls.Add(Me.BtnAutoRx)
        Me.Controls.Add(Me.BtnAutoTx)
        Me.Controls.Add(Me.BtnClip)
        Me.Controls.Add(Me.TxtRxLog)
        Me.Controls.Add(Me.BtnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FAuto"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Automatic adjustment"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents TxtRxLog As System.Windows.Forms.RichTextBox
    Friend WithEvents BtnClip As System.Windows.Forms.Button
    Friend WithEvents LblFreq As System.Windows.Forms.Label
    Friend WithEvents CmbFreq As System.Windows.Forms.ComboBox
    Friend WithEvents BtnAutoRx As System.Windows.Forms.Button
    Friend WithEvents BtnAutoTx As System.Windows.Forms.Button
    Friend WithEvents ChkGain As System.Windows.Forms.CheckBox
    Friend WithEvents ChkHpfLpf As System.Windows.Forms.CheckBox
End Class
