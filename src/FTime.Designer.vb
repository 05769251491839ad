<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FTime
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップする際に dispose をオーバーライドします。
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
        Me.btnClose = New System.Windows.Forms.Button()
        Me.txtSecond = New System.Windows.Forms.TextBox()
        Me.txtMinute = New System.Windows.Forms.TextBox()
        Me.txtHour = New System.Windows.Forms.TextBox()
        Me.txtDay = New System.Windows.Forms.TextBox()
        Me.txtMonth = New System.Windows.Forms.TextBox()
        Me.txtYear = New System.Windows.Forms.TextBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.btnPcTime = New System.Windows.Forms.Button()
        Me.btnTimeRx = New System.Windows.Forms.Button()
        Me.LblPegasusTime = New System.Windows.Forms.Label()
        Me.LblPcTime = New System.Windows.Forms.Label()
        Me.LblYear = New System.Windows.Forms.Label()
        Me.LblMonth = New System.Windows.Forms.Label()
        Me.LblDay = New System.Windows.Forms.Label()
        Me.LblHour = New System.Windows.Forms.Label()
        Me.LblMinute = New System.Windows.Forms.Label()
        Me.LblSecond = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(380, 116)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(2)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(102, 32)
        Me.btnClose.TabIndex = 22
        Me.btnClose.Text = "Close dialog(&C)"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'txtSecond
        '
        Me.txtSecond.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSecond.Location = New System.Drawing.Point(318, 31)
        Me.txtSecond.MaxLength = 2
        Me.txtSecond.Name = "txtSecond"
        Me.txtSecond.Size = New System.Drawing.Size(38, 19)
        Me.txtSecond.TabIndex = 12
        Me.txtSecond.Text = "56"
        Me.txtSecond.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMinute
        '
        Me.txtMinute.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMinute.Location = New System.Drawing.Point(274, 31)
        Me.txtMinute.MaxLength = 2
        Me.txtMinute.Name = "txtMinute"
        Me.txtMinute.Size = New System.Drawing.Size(38, 19)
        Me.txtMinute.TabIndex = 11
        Me.txtMinute.Text = "34"
        Me.txtMinute.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtHour
        '
        Me.txtHour.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHour.Location = New System.Drawing.Point(230, 31)
        Me.txtHour.MaxLength = 2
        Me.txtHour.Name = "txtHour"
        Me.txtHour.Size = New System.Drawing.Size(38, 19)
        Me.txtHour.TabIndex = 10
        Me.txtHour.Text = "12"
        Me.txtHour.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDay
        '
        Me.txtDay.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDay.Location = New System.Drawing.Point(186, 31)
        Me.txtDay.MaxLength = 2
        Me.txtDay.Name = "txtDay"
        Me.txtDay.Size = New System.Drawing.Size(38, 19)
        Me.txtDay.TabIndex = 9
        Me.txtDay.Text = "1"
        Me.txtDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMonth
        '
        Me.txtMonth.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMonth.Location = New System.Drawing.Point(142, 31)
        Me.txtMonth.MaxLength = 2
        Me.txtMonth.Name = "txtMonth"
        Me.txtMonth.Size = New System.Drawing.Size(38, 19)
        Me.txtMonth.TabIndex = 8
        Me.txtMonth.Text = "9"
        Me.txtMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtYear
        '
        Me.txtYear.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYear.Location = New System.Drawing.Point(98, 31)
        Me.txtYear.MaxLength = 4
        Me.txtYear.Name = "txtYear"
        Me.txtYear.Size = New System.Drawing.Size(38, 19)
        Me.txtYear.TabIndex = 7
        Me.txtYear.Text = "2020"
        Me.txtYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label70
        '
        Me.Label70.Location = New System.Drawing.Point(318, 9)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(38, 19)
        Me.Label70.TabIndex = 5
        Me.Label70.Text = "Sec."
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label68
        '
        Me.Label68.Location = New System.Drawing.Point(274, 9)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(38, 19)
        Me.Label68.TabIndex = 4
        Me.Label68.Text = "Min."
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label66
        '
        Me.Label66.Location = New System.Drawing.Point(230, 9)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(38, 19)
        Me.Label66.TabIndex = 3
        Me.Label66.Text = "Hour"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label65
        '
        Me.Label65.Location = New System.Drawing.Point(186, 9)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(38, 19)
        Me.Label65.TabIndex = 2
        Me.Label65.Text = "Day"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label63
        '
        Me.Label63.Location = New System.Drawing.Point(142, 9)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(38, 19)
        Me.Label63.TabIndex = 1
        Me.Label63.Text = "Month"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(98, 9)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(38, 19)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Year"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnPcTime
        '
        Me.btnPcTime.Location = New System.Drawing.Point(380, 61)
        Me.btnPcTime.Margin = New System.Windows.Forms.Padding(2)
        Me.btnPcTime.Name = "btnPcTime"
        Me.btnPcTime.Size = New System.Drawing.Size(102, 24)
        Me.btnPcTime.TabIndex = 21
        Me.btnPcTime.Text = "Write PC time"
        Me.btnPcTime.UseVisualStyleBackColor = True
        '
        'btnTimeRx
        '
        Me.btnTimeRx.Location = New System.Drawing.Point(380, 28)
        Me.btnTimeRx.Margin = New System.Windows.Forms.Padding(2)
        Me.btnTimeRx.Name = "btnTimeRx"
        Me.btnTimeRx.Size = New System.Drawing.Size(102, 24)
        Me.btnTimeRx.TabIndex = 13
        Me.btnTimeRx.Text = "Confirm"
        Me.btnTimeRx.UseVisualStyleBackColor = True
        '
        'LblPegasusTime
        '
        Me.LblPegasusTime.Location = New System.Drawing.Point(12, 34)
        Me.LblPegasusTime.Name = "LblPegasusTime"
        Me.LblPegasusTime.Size = New System.Drawing.Size(80, 12)
        Me.LblPegasusTime.TabIndex = 6
        Me.LblPegasusTime.Text = "Pegasus time"
        Me.LblPegasusTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblPcTime
        '
        Me.LblPcTime.Location = New System.Drawing.Point(12, 67)
        Me.LblPcTime.Name = "LblPcTime"
        Me.LblPcTime.Size = New System.Drawing.Size(80, 12)
        Me.LblPcTime.TabIndex = 14
        Me.LblPcTime.Text = "PC time"
        Me.LblPcTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblYear
        '
        Me.LblYear.BackColor = System.Drawing.SystemColors.Window
        Me.LblYear.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblYear.Location = New System.Drawing.Point(98, 64)
        Me.LblYear.Name = "LblYear"
        Me.LblYear.Size = New System.Drawing.Size(38, 19)
        Me.LblYear.TabIndex = 15
        Me.LblYear.Text = "2023"
        Me.LblYear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblMonth
        '
        Me.LblMonth.BackColor = System.Drawing.SystemColors.Window
        Me.LblMonth.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblMonth.Location = New System.Drawing.Point(142, 64)
        Me.LblMonth.Name = "LblMonth"
        Me.LblMonth.Size = New System.Drawing.Size(38, 19)
        Me.LblMonth.TabIndex = 16
        Me.LblMonth.Text = "2023"
        Me.LblMonth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblDay
        '
        Me.LblDay.BackColor = System.Drawing.SystemColors.Window
        Me.LblDay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblDay.Location = New System.Drawing.Point(186, 64)
        Me.LblDay.Name = "LblDay"
        Me.LblDay.Size = New System.Drawing.Size(38, 19)
        Me.LblDay.TabIndex = 17
        Me.LblDay.Text = "2023"
        Me.LblDay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblHour
        '
        Me.LblHour.BackColor = System.Drawing.SystemColors.Window
        Me.LblHour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblHour.Location = New System.Drawing.Point(230, 64)
        Me.LblHour.Name = "LblHour"
        Me.LblHour.Size = New System.Drawing.Size(38, 19)
        Me.LblHour.TabIndex = 18
        Me.LblHour.Text = "2023"
        Me.LblHour.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblMinute
        '
        Me.LblMinute.BackColor = System.Drawing.SystemColors.Window
        Me.LblMinute.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblMinute.Location = New System.Drawing.Point(274, 64)
        Me.LblMinute.Name = "LblMinute"
        Me.LblMinute.Size = New System.Drawing.Size(38, 19)
        Me.LblMinute.TabIndex = 19
        Me.LblMinute.Text = "2023"
        Me.LblMinute.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblSecond
        '
        Me.LblSecond.BackColor = System.Drawing.SystemColors.Window
        Me.LblSecond.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSecond.Location = New System.Drawing.Point(318, 64)
        Me.LblSecond.Name = "LblSecond"
        Me.LblSecond.Size = New System.Drawing.Size(38, 19)
        Me.LblSecond.TabIndex = 20
        Me.LblSecond.Text = "2023"
        Me.LblSecond.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FTime
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(510, 177)
        Me.Controls.Add(Me.LblSecond)
        Me.Controls.Add(Me.LblMinute)
        Me.Controls.Add(Me.LblHour)
        Me.Controls.Add(Me.LblDay)
        Me.Controls.Add(Me.LblMonth)
        Me.Controls.Add(Me.LblYear)
        Me.Controls.Add(Me.LblPcTime)
        Me.Controls.Add(Me.LblPegasusTime)
        Me.Controls.Add(Me.txtSecond)
        Me.Controls.Add(Me.txtMinute)
        Me.Controls.Add(Me.txtHour)
        Me.Controls.Add(Me.txtDay)
        Me.Controls.Add(Me.txtMonth)
        Me.Controls.Add(Me.txtYear)
        Me.Controls.Add(Me.Label70)
        Me.Controls.Add(Me.Label68)
        Me.Controls.Add(Me.Label66)
        Me.Controls.Add(Me.Label65)
        Me.Controls.Add(Me.Label63)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.btnPcTime)
        Me.Controls.Add(Me.btnTimeRx)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FTime"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Time settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents txtSecond As System.Windows.Forms.TextBox
    Friend WithEvents txtMinute As System.Windows.Forms.TextBox
    Friend WithEvents txtHour As System.Windows.Forms.TextBox
    Friend WithEvents txtDay As System.Windows.Forms.TextBox
    Friend WithEvents txtMonth As System.Windows.Forms.TextBox
    Friend WithEvents txtYear As System.Windows.Forms.TextBox
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents btnPcTime As System.Windows.Forms.Button
    Friend WithEvents btnTimeRx As System.Windows.Forms.Button
    Friend WithEvents LblPegasusTime As System.Windows.Forms.Label
    Friend WithEvents LblPcTime As System.Windows.Forms.Label
    Friend WithEvents LblYear As System.Windows.Forms.Label
    Friend WithEvents LblMonth As System.Windows.Forms.Label
    Friend WithEvents LblDay As System.Windows.Forms.Label
    Friend WithEvents LblHour As System.Windows.Forms.Label
    Friend WithEvents LblMinute As System.Windows.Forms.Label
    Friend WithEvents LblSecond As System.Windows.Forms.Label
End Class
