<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FCommunication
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
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.GrpConnect = New System.Windows.Forms.GroupBox()
        Me.LblConMelsec = New System.Windows.Forms.Label()
        Me.LblConPegasus = New System.Windows.Forms.Label()
        Me.TxtMyPort = New System.Windows.Forms.TextBox()
        Me.LblPort1 = New System.Windows.Forms.Label()
        Me.BtnCom = New System.Windows.Forms.Button()
        Me.TxtConPort = New System.Windows.Forms.TextBox()
        Me.LblIp1 = New System.Windows.Forms.Label()
        Me.TxtConIp4 = New System.Windows.Forms.TextBox()
        Me.TxtConIp3 = New System.Windows.Forms.TextBox()
        Me.TxtConIp2 = New System.Windows.Forms.TextBox()
        Me.TxtConIp1 = New System.Windows.Forms.TextBox()
        Me.RbConnLan = New System.Windows.Forms.RadioButton()
        Me.RbConnUsb = New System.Windows.Forms.RadioButton()
        Me.CmbCom = New System.Windows.Forms.ComboBox()
        Me.GrpNetwork = New System.Windows.Forms.GroupBox()
        Me.BtnCom2Write = New System.Windows.Forms.Button()
        Me.LblNetmask = New System.Windows.Forms.Label()
        Me.LblMelsec = New System.Windows.Forms.Label()
        Me.TxtPcPort = New System.Windows.Forms.TextBox()
        Me.LblPort2 = New System.Windows.Forms.Label()
        Me.LblIp2 = New System.Windows.Forms.Label()
        Me.TxtPcIp4 = New System.Windows.Forms.TextBox()
        Me.TxtPcIp3 = New System.Windows.Forms.TextBox()
        Me.TxtPcIp2 = New System.Windows.Forms.TextBox()
        Me.TxtPcIp1 = New System.Windows.Forms.TextBox()
        Me.TxtPgsIp4 = New System.Windows.Forms.TextBox()
        Me.TxtPgsIp3 = New System.Windows.Forms.TextBox()
        Me.TxtPgsIp2 = New System.Windows.Forms.TextBox()
        Me.TxtPgsIp1 = New System.Windows.Forms.TextBox()
        Me.BtnComConfirm = New System.Windows.Forms.Button()
        Me.BtnCom1Write = New System.Windows.Forms.Button()
        Me.TxtPgsPort = New System.Windows.Forms.TextBox()
        Me.TxtMask4 = New System.Windows.Forms.TextBox()
        Me.TxtMask3 = New System.Windows.Forms.TextBox()
        Me.TxtMask2 = New System.Windows.Forms.TextBox()
        Me.TxtMask1 = New System.Windows.Forms.TextBox()
        Me.LblPegasus = New System.Windows.Forms.Label()
        Me.GrpConnect.SuspendLayout()
        Me.GrpNetwork.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnClose
        '
        Me.BtnClose.Location = New System.Drawing.Point(356, 302)
        Me.BtnClose.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(102, 32)
        Me.BtnClose.TabIndex = 2
        Me.BtnClose.Text = "Close dialog(&C)"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'GrpConnect
        '
        Me.GrpConnect.Controls.Add(Me.LblConMelsec)
        Me.GrpConnect.Controls.Add(Me.LblConPegasus)
        Me.GrpConnect.Controls.Add(Me.TxtMyPort)
        Me.GrpConnect.Controls.Add(Me.LblPort1)
        Me.GrpConnect.Controls.Add(Me.BtnCom)
        Me.GrpConnect.Controls.Add(Me.TxtConPort)
        Me.GrpConnect.Controls.Add(Me.LblIp1)
        Me.GrpConnect.Controls.Add(Me.TxtConIp4)
        Me.GrpConnect.Controls.Add(Me.TxtConIp3)
        Me.GrpConnect.Controls.Add(Me.TxtConIp2)
        Me.GrpConnect.Controls.Add(Me.TxtConIp1)
        Me.GrpConnect.Controls.Add(Me.RbConnLan)
        Me.GrpConnect.Controls.Add(Me.RbConnUsb)
        Me.GrpConnect.Controls.Add(Me.CmbCom)
        Me.GrpConnect.Location = New System.Drawing.Point(12, 12)
        Me.GrpConnect.Name = "GrpConnect"
        Me.GrpConnect.Size = New System.Drawing.Size(446, 124)
        Me.GrpConnect.TabIndex = 0
        Me.GrpConnect.TabStop = False
        Me.GrpConnect.Text = "Connection settings (Pegasus side)"
        '
        'LblConMelsec
        '
        Me.LblConMelsec.Location = New System.Drawing.Point(281, 95)
        Me.LblConMelsec.Name = "LblConMelsec"
        Me.LblConMelsec.Size = New System.Drawing.Size(100, 12)
        Me.LblConMelsec.TabIndex = 12
        Me.LblConMelsec.Text = "Master/PC"
        Me.LblConMelsec.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblConPegasus
        '
        Me.LblConPegasus.Location = New System.Drawing.Point(281, 70)
        Me.LblConPegasus.Name = "LblConPegasus"
        Me.LblConPegasus.Size = New System.Drawing.Size(100, 12)
        Me.LblConPegasus.TabIndex = 10
        Me.LblConPegasus.Text = "Pegasus"
        Me.LblConPegasus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMyPort
        '
        Me.TxtMyPort.Location = New System.Drawing.Point(387, 92)
        Me.TxtMyPort.MaxLength = 9
        Me.TxtMyPort.Name = "TxtMyPort"
        Me.TxtMyPort.Size = New System.Drawing.Size(41, 19)
        Me.TxtMyPort.TabIndex = 13
        Me.TxtMyPort.Text = "10342"
        Me.TxtMyPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblPort1
        '
        Me.LblPort1.Location = New System.Drawing.Point(335, 52)
        Me.LblPort1.Name = "LblPort1"
        Me.LblPort1.Size = New System.Drawing.Size(93, 12)
        Me.LblPort1.TabIndex = 4
        Me.LblPort1.Text = "Port number"
        Me.LblPort1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnCom
        '
        Me.BtnCom.Location = New System.Drawing.Point(209, 14)
        Me.BtnCom.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnCom.Name = "BtnCom"
        Me.BtnCom.Size = New System.Drawing.Size(183, 24)
        Me.BtnCom.TabIndex = 2
        Me.BtnCom.Text = "COM port number list update"
        Me.BtnCom.UseVisualStyleBackColor = True
        '
        'TxtConPort
        '
        Me.TxtConPort.Location = New System.Drawing.Point(387, 67)
        Me.TxtConPort.MaxLength = 9
        Me.TxtConPort.Name = "TxtConPort"
        Me.TxtConPort.Size = New System.Drawing.Size(41, 19)
        Me.TxtConPort.TabIndex = 11
        Me.TxtConPort.Text = "10342"
        Me.TxtConPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblIp1
        '
        Me.LblIp1.Location = New System.Drawing.Point(151, 52)
        Me.LblIp1.Name = "LblIp1"
        Me.LblIp1.Size = New System.Drawing.Size(100, 12)
        Me.LblIp1.TabIndex = 3
        Me.LblIp1.Text = "IP address"
        Me.LblIp1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtConIp4
        '
        Me.TxtConIp4.Location = New System.Drawing.Point(242, 67)
        Me.TxtConIp4.MaxLength = 9
        Me.TxtConIp4.Name = "TxtConIp4"
        Me.TxtConIp4.Size = New System.Drawing.Size(33, 19)
        Me.TxtConIp4.TabIndex = 9
        Me.TxtConIp4.Text = "100"
        Me.TxtConIp4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtConIp3
        '
        Me.TxtConIp3.Location = New System.Drawing.Point(203, 67)
        Me.TxtConIp3.MaxLength = 9
        Me.TxtConIp3.Name = "TxtConIp3"
        Me.TxtConIp3.Size = New System.Drawing.Size(33, 19)
        Me.TxtConIp3.TabIndex = 8
        Me.TxtConIp3.Text = "0"
        Me.TxtConIp3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtConIp2
        '
        Me.TxtConIp2.Location = New System.Drawing.Point(164, 67)
        Me.TxtConIp2.MaxLength = 9
        Me.TxtConIp2.Name = "TxtConIp2"
        Me.TxtConIp2.Size = New System.Drawing.Size(33, 19)
        Me.TxtConIp2.TabIndex = 7
        Me.TxtConIp2.Text = "168"
        Me.TxtConIp2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtConIp1
        '
        Me.TxtConIp1.Location = New System.Drawing.Point(125, 67)
        Me.TxtConIp1.MaxLength = 9
        Me.TxtConIp1.Name = "TxtConIp1"
        Me.TxtConIp1.Size = New System.Drawing.Size(33, 19)
        Me.TxtConIp1.TabIndex = 6
        Me.TxtConIp1.Text = "192"
        Me.TxtConIp1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RbConnLan
        '
        Me.RbConnLan.AutoSize = True
        Me.RbConnLan.Location = New System.Drawing.Point(7, 68)
        Me.RbConnLan.Name = "RbConnLan"
        Me.RbConnLan.Size = New System.Drawing.Size(65, 16)
        Me.RbConnLan.TabIndex = 5
        Me.RbConnLan.Text = "Network"
        Me.RbConnLan.UseVisualStyleBackColor = True
        '
        'RbConnUsb
        '
        Me.RbConnUsb.AutoSize = True
        Me.RbConnUsb.Checked = True
        Me.RbConnUsb.Location = New System.Drawing.Point(6, 18)
        Me.RbConnUsb.Name = "RbConnUsb"
        Me.RbConnUsb.Size = New System.Drawing.Size(113, 16)
        Me.RbConnUsb.TabIndex = 0
        Me.RbConnUsb.TabStop = True
        Me.RbConnUsb.Text = "COM port number"
        Me.RbConnUsb.UseVisualStyleBackColor = True
        '
        'CmbCom
        '
        Me.CmbCom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCom.FormattingEnabled = True
        Me.CmbCom.Location = New System.Drawing.Point(125, 17)
        Me.CmbCom.Name = "CmbCom"
        Me.CmbCom.Size = New System.Drawing.Size(79, 20)
        Me.CmbCom.TabIndex = 1
        '
        'GrpNetwork
        '
        Me.GrpNetwork.Controls.Add(Me.BtnCom2Write)
        Me.GrpNetwork.Controls.Add(Me.LblNetmask)
        Me.GrpNetwork.Controls.Add(Me.LblMelsec)
        Me.GrpNetwork.Controls.Add(Me.TxtPcPort)
        Me.GrpNetwork.Controls.Add(Me.LblPort2)
        Me.GrpNetwork.Controls.Add(Me.LblIp2)
        Me.GrpNetwork.Controls.Add(Me.TxtPcIp4)
        Me.GrpNetwork.Controls.Add(Me.TxtPcIp3)
        Me.GrpNetwork.Controls.Add(Me.TxtPcIp2)
        Me.GrpNetwork.Controls.Add(Me.TxtPcIp1)
        Me.GrpNetwork.Controls.Add(Me.TxtPgsIp4)
        Me.GrpNetwork.Controls.Add(Me.TxtPgsIp3)
        Me.GrpNetwork.Controls.Add(Me.TxtPgsIp2)
        Me.GrpNetwork.Controls.Add(Me.TxtPgsIp1)
        Me.GrpNetwork.Controls.Add(Me.BtnComConfirm)
        Me.GrpNetwork.Controls.Add(Me.BtnCom1Write)
        Me.GrpNetwork.Controls.Add(Me.TxtPgsPort)
        Me.GrpNetwork.Controls.Add(Me.TxtMask4)
        Me.GrpNetwork.Controls.Add(Me.TxtMask3)
        Me.GrpNetwork.Controls.Add(Me.TxtMask2)
        Me.GrpNetwork.Controls.Add(Me.TxtMask1)
        Me.GrpNetwork.Controls.Add(Me.LblPegasus)
        Me.GrpNetwork.Location = New System.Drawing.Point(12, 142)
        Me.GrpNetwork.Name = "GrpNetwork"
        Me.GrpNetwork.Size = New System.Drawing.Size(446, 155)
        Me.GrpNetwork.TabIndex = 1
        Me.GrpNetwork.TabStop = False
        Me.GrpNetwork.Text = "Network settings"
        '
        'BtnCom2Write
        '
        Me.BtnCom2Write.Location = New System.Drawing.Point(372, 77)
        Me.BtnCom2Write.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnCom2Write.Name = "BtnCom2Write"
        Me.BtnCom2Write.Size = New System.Drawing.Size(56, 24)
        Me.BtnCom2Write.TabIndex = 20
        Me.BtnCom2Write.Text = "Writing"
        Me.BtnCom2Write.UseVisualStyleBackColor = True
        '
        'LblNetmask
        '
        Me.LblNetmask.Location = New System.Drawing.Point(6, 58)
        Me.LblNetmask.Name = "LblNetmask"
        Me.LblNetmask.Size = New System.Drawing.Size(100, 12)
        Me.LblNetmask.TabIndex = 9
        Me.LblNetmask.Text = "Net mask"
        Me.LblNetmask.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblMelsec
        '
        Me.LblMelsec.Location = New System.Drawing.Point(6, 83)
        Me.LblMelsec.Name = "LblMelsec"
        Me.LblMelsec.Size = New System.Drawing.Size(100, 12)
        Me.LblMelsec.TabIndex = 14
        Me.LblMelsec.Text = "Master/PC side"
        Me.LblMelsec.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtPcPort
        '
        Me.TxtPcPort.Location = New System.Drawing.Point(296, 80)
        Me.TxtPcPort.MaxLength = 9
        Me.TxtPcPort.Name = "TxtPcPort"
        Me.TxtPcPort.Size = New System.Drawing.Size(41, 19)
        Me.TxtPcPort.TabIndex = 19
        Me.TxtPcPort.Text = "10342"
        Me.TxtPcPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblPort2
        '
        Me.LblPort2.Location = New System.Drawing.Point(276, 15)
        Me.LblPort2.Name = "LblPort2"
        Me.LblPort2.Size = New System.Drawing.Size(93, 12)
        Me.LblPort2.TabIndex = 1
        Me.LblPort2.Text = "Port number"
        Me.LblPort2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblIp2
        '
        Me.LblIp2.Location = New System.Drawing.Point(138, 15)
        Me.LblIp2.Name = "LblIp2"
        Me.LblIp2.Size = New System.Drawing.Size(100, 12)
        Me.LblIp2.TabIndex = 0
        Me.LblIp2.Text = "IP address"
        Me.LblIp2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtPcIp4
        '
        Me.TxtPcIp4.Location = New System.Drawing.Point(229, 80)
        Me.TxtPcIp4.MaxLength = 9
        Me.TxtPcIp4.Name = "TxtPcIp4"
        Me.TxtPcIp4.Size = New System.Drawing.Size(33, 19)
        Me.TxtPcIp4.TabIndex = 18
        Me.TxtPcIp4.Text = "200"
        Me.TxtPcIp4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPcIp3
        '
        Me.TxtPcIp3.Location = New System.Drawing.Point(190, 80)
        Me.TxtPcIp3.MaxLength = 9
        Me.TxtPcIp3.Name = "TxtPcIp3"
        Me.TxtPcIp3.Size = New System.Drawing.Size(33, 19)
        Me.TxtPcIp3.TabIndex = 17
        Me.TxtPcIp3.Text = "0"
        Me.TxtPcIp3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPcIp2
        '
        Me.TxtPcIp2.Location = New System.Drawing.Point(151, 80)
        Me.TxtPcIp2.MaxLength = 9
        Me.TxtPcIp2.Name = "TxtPcIp2"
        Me.TxtPcIp2.Size = New System.Drawing.Size(33, 19)
        Me.TxtPcIp2.TabIndex = 16
        Me.TxtPcIp2.Text = "168"
        Me.TxtPcIp2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPcIp1
        '
        Me.TxtPcIp1.Location = New System.Drawing.Point(112, 80)
        Me.TxtPcIp1.MaxLength = 9
        Me.TxtPcIp1.Name = "TxtPcIp1"
        Me.TxtPcIp1.Size = New System.Drawing.Size(33, 19)
        Me.TxtPcIp1.TabIndex = 15
        Me.TxtPcIp1.Text = "192"
        Me.TxtPcIp1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPgsIp4
        '
        Me.TxtPgsIp4.Location = New System.Drawing.Point(229, 30)
        Me.TxtPgsIp4.MaxLength = 9
        Me.TxtPgsIp4.Name = "TxtPgsIp4"
        Me.TxtPgsIp4.Size = New System.Drawing.Size(33, 19)
        Me.TxtPgsIp4.TabIndex = 6
        Me.TxtPgsIp4.Text = "100"
        Me.TxtPgsIp4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPgsIp3
        '
        Me.TxtPgsIp3.Location = New System.Drawing.Point(190, 30)
        Me.TxtPgsIp3.MaxLength = 9
        Me.TxtPgsIp3.Name = "TxtPgsIp3"
        Me.TxtPgsIp3.Size = New System.Drawing.Size(33, 19)
        Me.TxtPgsIp3.TabIndex = 5
        Me.TxtPgsIp3.Text = "0"
        Me.TxtPgsIp3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPgsIp2
        '
        Me.TxtPgsIp2.Location = New System.Drawing.Point(151, 30)
        Me.TxtPgsIp2.MaxLength = 9
        Me.TxtPgsIp2.Name = "TxtPgsIp2"
        Me.TxtPgsIp2.Size = New System.Drawing.Size(33, 19)
        Me.TxtPgsIp2.TabIndex = 4
        Me.TxtPgsIp2.Text = "168"
        Me.TxtPgsIp2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPgsIp1
        '
        Me.TxtPgsIp1.Location = New System.Drawing.Point(112, 30)
        Me.TxtPgsIp1.MaxLength = 9
        Me.TxtPgsIp1.Name = "TxtPgsIp1"
        Me.TxtPgsIp1.Size = New System.Drawing.Size(33, 19)
        Me.TxtPgsIp1.TabIndex = 3
        Me.TxtPgsIp1.Text = "192"
        Me.TxtPgsIp1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BtnComConfirm
        '
        Me.BtnComConfirm.Location = New System.Drawing.Point(372, 119)
        Me.BtnComConfirm.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnComConfirm.Name = "BtnComConfirm"
        Me.BtnComConfirm.Size = New System.Drawing.Size(56, 24)
        Me.BtnComConfirm.TabIndex = 21
        Me.BtnComConfirm.Text = "Confirm"
        Me.BtnComConfirm.UseVisualStyleBackColor = True
        '
        'BtnCom1Write
        '
        Me.BtnCom1Write.Location = New System.Drawing.Point(372, 27)
        Me.BtnCom1Write.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnCom1Write.Name = "BtnCom1Write"
        Me.BtnCom1Write.Size = New System.Drawing.Size(56, 24)
        Me.BtnCom1Write.TabIndex = 8
        Me.BtnCom1Write.Text = "Writing"
        Me.BtnCom1Write.UseVisualStyleBackColor = True
        '
        'TxtPgsPort
        '
        Me.TxtPgsPort.Location = New System.Drawing.Point(296, 30)
        Me.TxtPgsPort.MaxLength = 9
        Me.TxtPgsPort.Name = "TxtPgsPort"
        Me.TxtPgsPort.Size = New System.Drawing.Size(41, 19)
        Me.TxtPgsPort.TabIndex = 7
        Me.TxtPgsPort.Text = "10342"
        Me.TxtPgsPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMask4
        '
        Me.TxtMask4.Location = New System.Drawing.Point(229, 55)
        Me.TxtMask4.MaxLength = 9
        Me.TxtMask4.Name = "TxtMask4"
        Me.TxtMask4.Size = New System.Drawing.Size(33, 19)
        Me.TxtMask4.TabIndex = 13
        Me.TxtMask4.Text = "0"
        Me.TxtMask4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMask3
        '
        Me.TxtMask3.Location = New System.Drawing.Point(190, 55)
        Me.TxtMask3.MaxLength = 9
        Me.TxtMask3.Name = "TxtMask3"
        Me.TxtMask3.Size = New System.Drawing.Size(33, 19)
        Me.TxtMask3.TabIndex = 12
        Me.TxtMask3.Text = "255"
        Me.TxtMask3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMask2
        '
        Me.TxtMask2.Location = New System.Drawing.Point(151, 55)
        Me.TxtMask2.MaxLength = 9
        Me.TxtMask2.Name = "TxtMask2"
        Me.TxtMask2.Size = New System.Drawing.Size(33, 19)
        Me.TxtMask2.TabIndex = 11
        Me.TxtMask2.Text = "255"
        Me.TxtMask2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMask1
        '
        Me.TxtMask1.Location = New System.Drawing.Point(112, 55)
        Me.TxtMask1.MaxLength = 9
        Me.TxtMask1.Name = "TxtMask1"
        Me.TxtMask1.Size = New System.Drawing.Size(33, 19)
        Me.TxtMask1.TabIndex = 10
        Me.TxtMask1.Text = "255"
        Me.TxtMask1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblPegasus
        '
        Me.LblPegasus.Location = New System.Drawing.Point(6, 33)
        Me.LblPegasus.Name = "LblPegasus"
        Me.LblPegasus.Size = New System.Drawing.Size(100, 12)
        Me.LblPegasus.TabIndex = 2
        Me.LblPegasus.Text = "Pegasus side"
        Me.LblPegasus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FCommunication
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.ClientSize = New System.Drawing.Size(486, 365)
        Me.Controls.Add(Me.GrpNetwork)
        Me.Controls.Add(Me.GrpConnect)
        Me.Controls.Add(Me.BtnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FCommunication"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Communication settings"
        Me.GrpConnect.ResumeLayout(False)
        Me.GrpConnect.PerformLayout()
        Me.GrpNetwork.ResumeLayout(False)
        Me.GrpNetwork.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents GrpConnect As System.Windows.Forms.GroupBox
    Friend WithEvents LblIp1 As System.Windows.Forms.Label
    Friend WithEvents TxtConIp4 As System.Windows.Forms.TextBox
    Friend WithEvents TxtConIp3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtConIp2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtConIp1 As System.Windows.Forms.TextBox
    Friend WithEvents RbConnLan As System.Windows.Forms.RadioButton
    Friend WithEvents RbConnUsb As System.Windows.Forms.RadioButton
    Friend WithEvents CmbCom As System.Windows.Forms.ComboBox
    Friend WithEvents GrpNetwork As System.Windows.Forms.GroupBox
    Friend WithEvents LblPegasus As System.Windows.Forms.Label
    Friend WithEvents TxtPgsPort As System.Windows.Forms.TextBox
    Friend WithEvents TxtMask4 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMask3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMask2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMask1 As System.Windows.Forms.TextBox
    Friend WithEvents BtnComConfirm As System.Windows.Forms.Button
    Friend WithEvents BtnCom1Write As System.Windows.Forms.Button
    Friend WithEvents TxtPgsIp4 As System.Windows.Forms.TextBox
    Friend WithEvents TxtPgsIp3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtPgsIp2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtPgsIp1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtConPort As System.Windows.Forms.TextBox
    Friend WithEvents BtnCom As System.Windows.Forms.Button
    Friend WithEvents TxtPcIp4 As System.Windows.Forms.TextBox
    Friend WithEvents TxtPcIp3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtPcIp2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtPcIp1 As System.Windows.Forms.TextBox
    Friend WithEvents LblPort1 As System.Windows.Forms.Label
    Friend WithEvents LblPort2 As System.Windows.Forms.Label
    Friend WithEvents LblIp2 As System.Windows.Forms.Label
    Friend WithEvents LblNetmask As System.Windows.Forms.Label
    Friend WithEvents LblMelsec As System.Windows.Forms.Label
    Friend WithEvents TxtPcPort As System.Windows.Forms.TextBox
    Friend WithEvents BtnCom2Write As System.Windows.Forms.Button
    Friend WithEvents LblConMelsec As System.Windows.Forms.Label
    Friend WithEvents LblConPegasus As System.Windows.Forms.Label
    Friend WithEvents TxtMyPort As System.Windows.Forms.TextBox
End Class
