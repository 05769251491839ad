<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FDownload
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
        Me.chkCommunication = New System.Windows.Forms.CheckBox()
        Me.chkPegasusPlus = New System.Windows.Forms.CheckBox()
        Me.btnDownload = New System.Windows.Forms.Button()
        Me.chkTouch = New System.Windows.Forms.CheckBox()
        Me.grpSelect = New System.Windows.Forms.GroupBox()
        Me.btnClearAll = New System.Windows.Forms.Button()
        Me.btnSelectAll = New System.Windows.Forms.Button()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.grpSelect.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkCommunication
        '
        Me.chkCommunication.AutoSize = True
        Me.chkCommunication.Location = New System.Drawing.Point(35, 67)
        Me.chkCommunication.Name = "chkCommunication"
        Me.chkCommunication.Size = New System.Drawing.Size(102, 16)
        Me.chkCommunication.TabIndex = 0
        Me.chkCommunication.Text = "Communication"
        Me.chkCommunication.UseVisualStyleBackColor = True
        '
        'chkPegasusPlus
        '
        Me.chkPegasusPlus.AutoSize = True
        Me.chkPegasusPlus.Location = New System.Drawing.Point(35, 111)
        Me.chkPegasusPlus.Name = "chkPegasusPlus"
        Me.chkPegasusPlus.Size = New System.Drawing.Size(89, 16)
        Me.chkPegasusPlus.TabIndex = 1
        Me.chkPegasusPlus.Text = "PegasusPlus"
        Me.chkPegasusPlus.UseVisualStyleBackColor = True
        '
        'btnDownload
        '
        Me.btnDownload.Location = New System.Drawing.Point(12, 164)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(124, 33)
        Me.btnDownload.TabIndex = 2
        Me.btnDownload.Text = "Download(&D)"
        Me.btnDownload.UseVisualStyleBackColor = True
        '
        'chkTouch
        '
        Me.chkTouch.AutoSize = True
        Me.chkTouch.Location = New System.Drawing.Point(35, 89)
        Me.chkTouch.Name = "chkTouch"
        Me.chkTouch.Size = New System.Drawing.Size(93, 16)
        Me.chkTouch.TabIndex = 3
        Me.chkTouch.Text = "Touch sensor"
        Me.chkTouch.UseVisualStyleBackColor = True
        '
        'grpSelect
        '
        Me.grpSelect.Controls.Add(Me.btnClearAll)
        Me.grpSelect.Controls.Add(Me.btnSelectAll)
        Me.grpSelect.Controls.Add(Me.chkCommunication)
        Me.grpSelect.Controls.Add(Me.chkTouch)
        Me.grpSelect.Controls.Add(Me.chkPegasusPlus)
        Me.grpSelect.Location = New System.Drawing.Point(12, 12)
        Me.grpSelect.Name = "grpSelect"
        Me.grpSelect.Size = New System.Drawing.Size(389, 146)
        Me.grpSelect.TabIndex = 4
        Me.grpSelect.TabStop = False
        '
        'btnClearAll
        '
        Me.btnClearAll.Location = New System.Drawing.Point(207, 11)
        Me.btnClearAll.Name = "btnClearAll"
        Me.btnClearAll.Size = New System.Drawing.Size(176, 29)
        Me.btnClearAll.TabIndex = 5
        Me.btnClearAll.Text = "Cancel all selections(&N)"
        Me.btnClearAll.UseVisualStyleBackColor = True
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Location = New System.Drawing.Point(6, 11)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(168, 29)
        Me.btnSelectAll.TabIndex = 4
        Me.btnSelectAll.Text = "Select all(&S)"
        Me.btnSelectAll.UseVisualStyleBackColor = True
        '
        'BtnClose
        '
        Me.BtnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtnClose.Location = New System.Drawing.Point(292, 195)
        Me.BtnClose.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(109, 32)
        Me.BtnClose.TabIndex = 10
        Me.BtnClose.Text = "Close dialog(&C)"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'FDownload
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(413, 240)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.btnDownload)
        Me.Controls.Add(Me.grpSelect)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FDownload"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FDownload"
        Me.grpSelect.ResumeLayout(False)
        Me.grpSelect.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkCommunication As System.Windows.Forms.CheckBox
    Friend WithEvents chkPegasusPlus As System.Windows.Forms.CheckBox
    Friend WithEvents btnDownload As System.Windows.Forms.Button
    Friend WithEvents chkTouch As System.Windows.Forms.CheckBox
    Friend WithEvents grpSelect As System.Windows.Forms.GroupBox
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnClearAll As System.Windows.Forms.Button
    Friend WithEvents BtnClose As System.Windows.Forms.Button
End Class
