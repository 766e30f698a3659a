<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormEncoderDetails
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
        Me.lbName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lbEncoder = New System.Windows.Forms.Label()
        Me.cbEncoder = New System.Windows.Forms.ComboBox()
        Me.lbBitrate = New System.Windows.Forms.Label()
        Me.cbBitrate = New System.Windows.Forms.ComboBox()
        Me.lbServerType = New System.Windows.Forms.Label()
        Me.cbServerType = New System.Windows.Forms.ComboBox()
        Me.lbServerIP = New System.Windows.Forms.Label()
        Me.txtServerIP = New System.Windows.Forms.TextBox()
        Me.lbServerPort = New System.Windows.Forms.Label()
        Me.numServerPort = New System.Windows.Forms.NumericUpDown()
        Me.lbServerPass = New System.Windows.Forms.Label()
        Me.txtServerPass = New System.Windows.Forms.TextBox()
        Me.lbStreamID = New System.Windows.Forms.Label()
        Me.numStreamID = New System.Windows.Forms.NumericUpDown()
        Me.lbMountPoint = New System.Windows.Forms.Label()
        Me.txtMountPoint = New System.Windows.Forms.TextBox()
        Me.lbGenre = New System.Windows.Forms.Label()
        Me.txtGenre = New System.Windows.Forms.TextBox()
        Me.lbURL = New System.Windows.Forms.Label()
        Me.txtURL = New System.Windows.Forms.TextBox()
        Me.lbIRC = New System.Windows.Forms.Label()
        Me.txtIRC = New System.Windows.Forms.TextBox()
        Me.lbICQ = New System.Windows.Forms.Label()
        Me.txtICQ = New System.Windows.Forms.TextBox()
        Me.lbAIM = New System.Windows.Forms.Label()
        Me.txtAIM = New System.Windows.Forms.TextBox()
        Me.lbAutoTitle = New System.Windows.Forms.Label()
        Me.txtAutoTitle = New System.Windows.Forms.TextBox()
        Me.lbReconnect = New System.Windows.Forms.Label()
        Me.numReconnect = New System.Windows.Forms.NumericUpDown()
        Me.chkEnabled = New System.Windows.Forms.CheckBox()
        Me.chkPublic = New System.Windows.Forms.CheckBox()
        Me.chkAutoTitleOn = New System.Windows.Forms.CheckBox()
        Me.butSave = New Lybra.Forms.Controls.HoverGradientButton()
        Me.butCancel = New Lybra.Forms.Controls.HoverGradientButton()
        CType(Me.numServerPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numStreamID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numReconnect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbName
        '
        Me.lbName.AutoSize = True
        Me.lbName.Location = New System.Drawing.Point(12, 15)
        Me.lbName.Name = "lbName"
        Me.lbName.Size = New System.Drawing.Size(29, 13)
        Me.lbName.TabIndex = 0
        Me.lbName.Text = "Name"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(130, 12)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(260, 20)
        Me.txtName.TabIndex = 1
        '
        'lbEncoder
        '
        Me.lbEncoder.AutoSize = True
        Me.lbEncoder.Location = New System.Drawing.Point(12, 41)
        Me.lbEncoder.Name = "lbEncoder"
        Me.lbEncoder.Size = New System.Drawing.Size(47, 13)
        Me.lbEncoder.TabIndex = 2
        Me.lbEncoder.Text = "Encoder"
        '
        'cbEncoder
        '
        Me.cbEncoder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbEncoder.Items.AddRange(New Object() {"MP3 Lame", "AACplus", "Ogg Vorbis", "Opus"})
        Me.cbEncoder.Location = New System.Drawing.Point(130, 38)
        Me.cbEncoder.Name = "cbEncoder"
        Me.cbEncoder.Size = New System.Drawing.Size(260, 20)
        Me.cbEncoder.TabIndex = 3
        '
        'lbBitrate
        '
        Me.lbBitrate.AutoSize = True
        Me.lbBitrate.Location = New System.Drawing.Point(12, 67)
        Me.lbBitrate.Name = "lbBitrate"
        Me.lbBitrate.Size = New System.Drawing.Size(89, 13)
        Me.lbBitrate.TabIndex = 4
        Me.lbBitrate.Text = "Bitrate (kbps)"
        '
        'cbBitrate
        '
        Me.cbBitrate.FormattingEnabled = True
        Me.cbBitrate.Items.AddRange(New Object() {"32", "48", "64", "96", "128", "192", "256", "320"})
        Me.cbBitrate.Location = New System.Drawing.Point(130, 64)
        Me.cbBitrate.Name = "cbBitrate"
        Me.cbBitrate.Size = New System.Drawing.Size(260, 20)
        Me.cbBitrate.TabIndex = 5
        '
        'lbServerType
        '
        Me.lbServerType.AutoSize = True
        Me.lbServerType.Location = New System.Drawing.Point(12, 93)
        Me.lbServerType.Name = "lbServerType"
        Me.lbServerType.Size = New System.Drawing.Size(71, 13)
        Me.lbServerType.TabIndex = 6
        Me.lbServerType.Text = "Server type"
        '
        'cbServerType
        '
        Me.cbServerType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbServerType.Items.AddRange(New Object() {"SHOUTcast", "SHOUTcast v2", "Icecast"})
        Me.cbServerType.Location = New System.Drawing.Point(130, 90)
        Me.cbServerType.Name = "cbServerType"
        Me.cbServerType.Size = New System.Drawing.Size(260, 20)
        Me.cbServerType.TabIndex = 7
        '
        'lbServerIP
        '
        Me.lbServerIP.AutoSize = True
        Me.lbServerIP.Location = New System.Drawing.Point(12, 119)
        Me.lbServerIP.Name = "lbServerIP"
        Me.lbServerIP.Size = New System.Drawing.Size(59, 13)
        Me.lbServerIP.TabIndex = 8
        Me.lbServerIP.Text = "Server IP"
        '
        'txtServerIP
        '
        Me.txtServerIP.Location = New System.Drawing.Point(130, 116)
        Me.txtServerIP.Name = "txtServerIP"
        Me.txtServerIP.Size = New System.Drawing.Size(260, 20)
        Me.txtServerIP.TabIndex = 9
        '
        'lbServerPort
        '
        Me.lbServerPort.AutoSize = True
        Me.lbServerPort.Location = New System.Drawing.Point(12, 145)
        Me.lbServerPort.Name = "lbServerPort"
        Me.lbServerPort.Size = New System.Drawing.Size(71, 13)
        Me.lbServerPort.TabIndex = 10
        Me.lbServerPort.Text = "Server port"
        '
        'numServerPort
        '
        Me.numServerPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.numServerPort.Location = New System.Drawing.Point(130, 142)
        Me.numServerPort.Name = "numServerPort"
        Me.numServerPort.Size = New System.Drawing.Size(260, 20)
        Me.numServerPort.TabIndex = 11
        '
        'lbServerPass
        '
        Me.lbServerPass.AutoSize = True
        Me.lbServerPass.Location = New System.Drawing.Point(12, 171)
        Me.lbServerPass.Name = "lbServerPass"
        Me.lbServerPass.Size = New System.Drawing.Size(53, 13)
        Me.lbServerPass.TabIndex = 12
        Me.lbServerPass.Text = "Password"
        '
        'txtServerPass
        '
        Me.txtServerPass.Location = New System.Drawing.Point(130, 168)
        Me.txtServerPass.Name = "txtServerPass"
        Me.txtServerPass.Size = New System.Drawing.Size(260, 20)
        Me.txtServerPass.TabIndex = 13
        '
        'lbStreamID
        '
        Me.lbStreamID.AutoSize = True
        Me.lbStreamID.Location = New System.Drawing.Point(12, 197)
        Me.lbStreamID.Name = "lbStreamID"
        Me.lbStreamID.Size = New System.Drawing.Size(59, 13)
        Me.lbStreamID.TabIndex = 14
        Me.lbStreamID.Text = "Stream ID"
        '
        'numStreamID
        '
        Me.numStreamID.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numStreamID.Location = New System.Drawing.Point(130, 194)
        Me.numStreamID.Name = "numStreamID"
        Me.numStreamID.Size = New System.Drawing.Size(260, 20)
        Me.numStreamID.TabIndex = 15
        '
        'lbMountPoint
        '
        Me.lbMountPoint.AutoSize = True
        Me.lbMountPoint.Location = New System.Drawing.Point(12, 223)
        Me.lbMountPoint.Name = "lbMountPoint"
        Me.lbMountPoint.Size = New System.Drawing.Size(71, 13)
        Me.lbMountPoint.TabIndex = 16
        Me.lbMountPoint.Text = "Mount point"
        '
        'txtMountPoint
        '
        Me.txtMountPoint.Location = New System.Drawing.Point(130, 220)
        Me.txtMountPoint.Name = "txtMountPoint"
        Me.txtMountPoint.Size = New System.Drawing.Size(260, 20)
        Me.txtMountPoint.TabIndex = 17
        '
        'lbGenre
        '
        Me.lbGenre.AutoSize = True
        Me.lbGenre.Location = New System.Drawing.Point(12, 249)
        Me.lbGenre.Name = "lbGenre"
        Me.lbGenre.Size = New System.Drawing.Size(35, 13)
        Me.lbGenre.TabIndex = 18
        Me.lbGenre.Text = "Genre"
        '
        'txtGenre
        '
        Me.txtGenre.Location = New System.Drawing.Point(130, 246)
        Me.txtGenre.Name = "txtGenre"
        Me.txtGenre.Size = New System.Drawing.Size(260, 20)
        Me.txtGenre.TabIndex = 19
        '
        'lbURL
        '
        Me.lbURL.AutoSize = True
        Me.lbURL.Location = New System.Drawing.Point(12, 275)
        Me.lbURL.Name = "lbURL"
        Me.lbURL.Size = New System.Drawing.Size(23, 13)
        Me.lbURL.TabIndex = 20
        Me.lbURL.Text = "URL"
        '
        'txtURL
        '
        Me.txtURL.Location = New System.Drawing.Point(130, 272)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(260, 20)
        Me.txtURL.TabIndex = 21
        '
        'lbIRC
        '
        Me.lbIRC.AutoSize = True
        Me.lbIRC.Location = New System.Drawing.Point(12, 301)
        Me.lbIRC.Name = "lbIRC"
        Me.lbIRC.Size = New System.Drawing.Size(23, 13)
        Me.lbIRC.TabIndex = 22
        Me.lbIRC.Text = "IRC"
        '
        'txtIRC
        '
        Me.txtIRC.Location = New System.Drawing.Point(130, 298)
        Me.txtIRC.Name = "txtIRC"
        Me.txtIRC.Size = New System.Drawing.Size(260, 20)
        Me.txtIRC.TabIndex = 23
        '
        'lbICQ
        '
        Me.lbICQ.AutoSize = True
        Me.lbICQ.Location = New System.Drawing.Point(12, 327)
        Me.lbICQ.Name = "lbICQ"
        Me.lbICQ.Size = New System.Drawing.Size(23, 13)
        Me.lbICQ.TabIndex = 24
        Me.lbICQ.Text = "ICQ"
        '
        'txtICQ
        '
        Me.txtICQ.Location = New System.Drawing.Point(130, 324)
        Me.txtICQ.Name = "txtICQ"
        Me.txtICQ.Size = New System.Drawing.Size(260, 20)
        Me.txtICQ.TabIndex = 25
        '
        'lbAIM
        '
        Me.lbAIM.AutoSize = True
        Me.lbAIM.Location = New System.Drawing.Point(12, 353)
        Me.lbAIM.Name = "lbAIM"
        Me.lbAIM.Size = New System.Drawing.Size(23, 13)
        Me.lbAIM.TabIndex = 26
        Me.lbAIM.Text = "AIM"
        '
        'txtAIM
        '
        Me.txtAIM.Location = New System.Drawing.Point(130, 350)
        Me.txtAIM.Name = "txtAIM"
        Me.txtAIM.Size = New System.Drawing.Size(260, 20)
        Me.txtAIM.TabIndex = 27
        '
        'lbAutoTitle
        '
        Me.lbAutoTitle.AutoSize = True
        Me.lbAutoTitle.Location = New System.Drawing.Point(12, 379)
        Me.lbAutoTitle.Name = "lbAutoTitle"
        Me.lbAutoTitle.Size = New System.Drawing.Size(71, 13)
        Me.lbAutoTitle.TabIndex = 28
        Me.lbAutoTitle.Text = "Fixed title"
        '
        'txtAutoTitle
        '
        Me.txtAutoTitle.Location = New System.Drawing.Point(130, 376)
        Me.txtAutoTitle.Name = "txtAutoTitle"
        Me.txtAutoTitle.Size = New System.Drawing.Size(260, 20)
        Me.txtAutoTitle.TabIndex = 29
        '
        'lbReconnect
        '
        Me.lbReconnect.AutoSize = True
        Me.lbReconnect.Location = New System.Drawing.Point(12, 405)
        Me.lbReconnect.Name = "lbReconnect"
        Me.lbReconnect.Size = New System.Drawing.Size(83, 13)
        Me.lbReconnect.TabIndex = 30
        Me.lbReconnect.Text = "Reconnect (s)"
        '
        'numReconnect
        '
        Me.numReconnect.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.numReconnect.Location = New System.Drawing.Point(130, 402)
        Me.numReconnect.Name = "numReconnect"
        Me.numReconnect.Size = New System.Drawing.Size(260, 20)
        Me.numReconnect.TabIndex = 31
        '
        'chkEnabled
        '
        Me.chkEnabled.AutoSize = True
        Me.chkEnabled.Location = New System.Drawing.Point(12, 428)
        Me.chkEnabled.Name = "chkEnabled"
        Me.chkEnabled.Size = New System.Drawing.Size(62, 17)
        Me.chkEnabled.TabIndex = 32
        Me.chkEnabled.Text = "Enabled"
        Me.chkEnabled.UseVisualStyleBackColor = True
        '
        'chkPublic
        '
        Me.chkPublic.AutoSize = True
        Me.chkPublic.Location = New System.Drawing.Point(130, 428)
        Me.chkPublic.Name = "chkPublic"
        Me.chkPublic.Size = New System.Drawing.Size(56, 17)
        Me.chkPublic.TabIndex = 33
        Me.chkPublic.Text = "Public"
        Me.chkPublic.UseVisualStyleBackColor = True
        '
        'chkAutoTitleOn
        '
        Me.chkAutoTitleOn.AutoSize = True
        Me.chkAutoTitleOn.Location = New System.Drawing.Point(230, 428)
        Me.chkAutoTitleOn.Name = "chkAutoTitleOn"
        Me.chkAutoTitleOn.Size = New System.Drawing.Size(116, 17)
        Me.chkAutoTitleOn.TabIndex = 34
        Me.chkAutoTitleOn.Text = "Title from track"
        Me.chkAutoTitleOn.UseVisualStyleBackColor = True
        '
        'butSave
        '
        Me.butSave.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(87, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.butSave.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(62, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.butSave.BorderHover = True
        Me.butSave.BorderHoverColor = System.Drawing.Color.Black
        Me.butSave.BorderNormal = True
        Me.butSave.BorderNormalColor = System.Drawing.Color.Black
        Me.butSave.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(81, Byte), Integer))
        Me.butSave.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(58, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.butSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butSave.ForeColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.butSave.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(103, Byte), Integer))
        Me.butSave.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(98, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(115, Byte), Integer))
        Me.butSave.Location = New System.Drawing.Point(130, 458)
        Me.butSave.Name = "butSave"
        Me.butSave.Size = New System.Drawing.Size(120, 32)
        Me.butSave.TabIndex = 35
        Me.butSave.Text = "Save"
        '
        'butCancel
        '
        Me.butCancel.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(87, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.butCancel.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(62, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.butCancel.BorderHover = True
        Me.butCancel.BorderHoverColor = System.Drawing.Color.Black
        Me.butCancel.BorderNormal = True
        Me.butCancel.BorderNormalColor = System.Drawing.Color.Black
        Me.butCancel.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(81, Byte), Integer))
        Me.butCancel.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(58, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.butCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butCancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.butCancel.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(103, Byte), Integer))
        Me.butCancel.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(98, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(115, Byte), Integer))
        Me.butCancel.Location = New System.Drawing.Point(270, 458)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(120, 32)
        Me.butCancel.TabIndex = 36
        Me.butCancel.Text = "Cancel"
        '
        'FormEncoderDetails
        '
        Me.AcceptButton = Me.butSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(41, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(404, 502)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butSave)
        Me.Controls.Add(Me.chkAutoTitleOn)
        Me.Controls.Add(Me.chkPublic)
        Me.Controls.Add(Me.chkEnabled)
        Me.Controls.Add(Me.numReconnect)
        Me.Controls.Add(Me.lbReconnect)
        Me.Controls.Add(Me.txtAutoTitle)
        Me.Controls.Add(Me.lbAutoTitle)
        Me.Controls.Add(Me.txtAIM)
        Me.Controls.Add(Me.lbAIM)
        Me.Controls.Add(Me.txtICQ)
        Me.Controls.Add(Me.lbICQ)
        Me.Controls.Add(Me.txtIRC)
        Me.Controls.Add(Me.lbIRC)
        Me.Controls.Add(Me.txtURL)
        Me.Controls.Add(Me.lbURL)
        Me.Controls.Add(Me.txtGenre)
        Me.Controls.Add(Me.lbGenre)
        Me.Controls.Add(Me.txtMountPoint)
        Me.Controls.Add(Me.lbMountPoint)
        Me.Controls.Add(Me.numStreamID)
        Me.Controls.Add(Me.lbStreamID)
        Me.Controls.Add(Me.txtServerPass)
        Me.Controls.Add(Me.lbServerPass)
        Me.Controls.Add(Me.numServerPort)
        Me.Controls.Add(Me.lbServerPort)
        Me.Controls.Add(Me.txtServerIP)
        Me.Controls.Add(Me.lbServerIP)
        Me.Controls.Add(Me.cbServerType)
        Me.Controls.Add(Me.lbServerType)
        Me.Controls.Add(Me.cbBitrate)
        Me.Controls.Add(Me.lbBitrate)
        Me.Controls.Add(Me.cbEncoder)
        Me.Controls.Add(Me.lbEncoder)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lbName)
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormEncoderDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Encoder"
        CType(Me.numServerPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numStreamID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numReconnect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lbEncoder As System.Windows.Forms.Label
    Friend WithEvents cbEncoder As System.Windows.Forms.ComboBox
    Friend WithEvents lbBitrate As System.Windows.Forms.Label
    Friend WithEvents cbBitrate As System.Windows.Forms.ComboBox
    Friend WithEvents lbServerType As System.Windows.Forms.Label
    Friend WithEvents cbServerType As System.Windows.Forms.ComboBox
    Friend WithEvents lbServerIP As System.Windows.Forms.Label
    Friend WithEvents txtServerIP As System.Windows.Forms.TextBox
    Friend WithEvents lbServerPort As System.Windows.Forms.Label
    Friend WithEvents numServerPort As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbServerPass As System.Windows.Forms.Label
    Friend WithEvents txtServerPass As System.Windows.Forms.TextBox
    Friend WithEvents lbStreamID As System.Windows.Forms.Label
    Friend WithEvents numStreamID As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbMountPoint As System.Windows.Forms.Label
    Friend WithEvents txtMountPoint As System.Windows.Forms.TextBox
    Friend WithEvents lbGenre As System.Windows.Forms.Label
    Friend WithEvents txtGenre As System.Windows.Forms.TextBox
    Friend WithEvents lbURL As System.Windows.Forms.Label
    Friend WithEvents txtURL As System.Windows.Forms.TextBox
    Friend WithEvents lbIRC As System.Windows.Forms.Label
    Friend WithEvents txtIRC As System.Windows.Forms.TextBox
    Friend WithEvents lbICQ As System.Windows.Forms.Label
    Friend WithEvents txtICQ As System.Windows.Forms.TextBox
    Friend WithEvents lbAIM As System.Windows.Forms.Label
    Friend WithEvents txtAIM As System.Windows.Forms.TextBox
    Friend WithEvents lbAutoTitle As System.Windows.Forms.Label
    Friend WithEvents txtAutoTitle As System.Windows.Forms.TextBox
    Friend WithEvents lbReconnect As System.Windows.Forms.Label
    Friend WithEvents numReconnect As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents chkPublic As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoTitleOn As System.Windows.Forms.CheckBox
    Friend WithEvents butSave As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents butCancel As Lybra.Forms.Controls.HoverGradientButton
End Class
