<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EncoderControl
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EncoderControl))
        Me.dtEncoders = New System.Windows.Forms.DataGridView()
        Me.colNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEncoderName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colListeners = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colConnected = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colEnabled = New System.Windows.Forms.DataGridViewImageColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.StartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lbListenersNumber = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.butStartEncoders = New Lybra.Forms.Controls.HoverGradientButton()
        Me.butAddEncoder = New Lybra.Forms.Controls.HoverGradientButton()
        Me.butStopEncoders = New Lybra.Forms.Controls.HoverGradientButton()
        Me.butRemoveEncoder = New Lybra.Forms.Controls.HoverGradientButton()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.dtEncoders, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dtEncoders
        '
        Me.dtEncoders.AllowUserToAddRows = False
        Me.dtEncoders.AllowUserToDeleteRows = False
        Me.dtEncoders.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(63, Byte), Integer))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.DarkOliveGreen
        Me.dtEncoders.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dtEncoders.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(41, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.dtEncoders.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dtEncoders.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.SlateGray
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Padding = New System.Windows.Forms.Padding(3)
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dtEncoders.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dtEncoders.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dtEncoders.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNumber, Me.colEncoderName, Me.colListeners, Me.colConnected, Me.colEnabled})
        Me.dtEncoders.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(73, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.DarkOliveGreen
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dtEncoders.DefaultCellStyle = DataGridViewCellStyle2
        Me.dtEncoders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtEncoders.EnableHeadersVisualStyles = False
        Me.dtEncoders.GridColor = System.Drawing.Color.Black
        Me.dtEncoders.Location = New System.Drawing.Point(0, 0)
        Me.dtEncoders.Margin = New System.Windows.Forms.Padding(0)
        Me.dtEncoders.Name = "dtEncoders"
        Me.dtEncoders.RowHeadersVisible = False
        Me.dtEncoders.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dtEncoders.Size = New System.Drawing.Size(492, 226)
        Me.dtEncoders.TabIndex = 3
        '
        'colNumber
        '
        Me.colNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colNumber.HeaderText = "#"
        Me.colNumber.Name = "colNumber"
        Me.colNumber.ReadOnly = True
        Me.colNumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNumber.Width = 26
        '
        'colEncoderName
        '
        Me.colEncoderName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colEncoderName.HeaderText = "Encoder"
        Me.colEncoderName.Name = "colEncoderName"
        Me.colEncoderName.ReadOnly = True
        Me.colEncoderName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colListeners
        '
        Me.colListeners.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colListeners.HeaderText = "Listeners"
        Me.colListeners.Name = "colListeners"
        Me.colListeners.ReadOnly = True
        Me.colListeners.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colListeners.Width = 61
        '
        'colConnected
        '
        Me.colConnected.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colConnected.HeaderText = "Connected"
        Me.colConnected.Name = "colConnected"
        Me.colConnected.ReadOnly = True
        Me.colConnected.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colConnected.Width = 71
        '
        'colEnabled
        '
        Me.colEnabled.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colEnabled.HeaderText = "Enabled"
        Me.colEnabled.Name = "colEnabled"
        Me.colEnabled.ReadOnly = True
        Me.colEnabled.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colEnabled.Width = 58
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StartToolStripMenuItem, Me.StopToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.AddToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(117, 92)
        '
        'StartToolStripMenuItem
        '
        Me.StartToolStripMenuItem.Image = CType(resources.GetObject("StartToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StartToolStripMenuItem.Name = "StartToolStripMenuItem"
        Me.StartToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.StartToolStripMenuItem.Text = "Start"
        '
        'StopToolStripMenuItem
        '
        Me.StopToolStripMenuItem.Image = CType(resources.GetObject("StopToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StopToolStripMenuItem.Name = "StopToolStripMenuItem"
        Me.StopToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.StopToolStripMenuItem.Text = "Stop"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Image = CType(resources.GetObject("DeleteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.Image = CType(resources.GetObject("AddToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.AddToolStripMenuItem.Text = "Add"
        '
        'lbListenersNumber
        '
        Me.lbListenersNumber.BackColor = System.Drawing.Color.DimGray
        Me.lbListenersNumber.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbListenersNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbListenersNumber.ForeColor = System.Drawing.Color.GreenYellow
        Me.lbListenersNumber.Location = New System.Drawing.Point(392, 0)
        Me.lbListenersNumber.Margin = New System.Windows.Forms.Padding(0)
        Me.lbListenersNumber.Name = "lbListenersNumber"
        Me.lbListenersNumber.Size = New System.Drawing.Size(100, 40)
        Me.lbListenersNumber.TabIndex = 6
        Me.lbListenersNumber.Text = "0"
        Me.lbListenersNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.butStartEncoders, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.butAddEncoder, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lbListenersNumber, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.butStopEncoders, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.butRemoveEncoder, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 226)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(492, 40)
        Me.TableLayoutPanel1.TabIndex = 567
        '
        'butStartEncoders
        '
        Me.butStartEncoders.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(87, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.butStartEncoders.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(62, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.butStartEncoders.BorderHover = True
        Me.butStartEncoders.BorderHoverColor = System.Drawing.Color.Black
        Me.butStartEncoders.BorderNormal = True
        Me.butStartEncoders.BorderNormalColor = System.Drawing.Color.Black
        Me.butStartEncoders.BorderSelectedColor = System.Drawing.Color.Black
        Me.butStartEncoders.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(81, Byte), Integer))
        Me.butStartEncoders.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(58, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.butStartEncoders.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butStartEncoders.DialogResult = System.Windows.Forms.DialogResult.None
        Me.butStartEncoders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.butStartEncoders.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.butStartEncoders.ForeColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.butStartEncoders.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(103, Byte), Integer))
        Me.butStartEncoders.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(98, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(115, Byte), Integer))
        Me.butStartEncoders.Image = CType(resources.GetObject("butStartEncoders.Image"), System.Drawing.Image)
        Me.butStartEncoders.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.butStartEncoders.Location = New System.Drawing.Point(294, 0)
        Me.butStartEncoders.Margin = New System.Windows.Forms.Padding(0)
        Me.butStartEncoders.Name = "butStartEncoders"
        Me.butStartEncoders.SelectedColor1 = System.Drawing.Color.OrangeRed
        Me.butStartEncoders.SelectedColor2 = System.Drawing.Color.Coral
        Me.butStartEncoders.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.butStartEncoders.SelectedHoverColor2 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.butStartEncoders.Size = New System.Drawing.Size(98, 40)
        Me.butStartEncoders.TabIndex = 568
        '
        'butAddEncoder
        '
        Me.butAddEncoder.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(87, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.butAddEncoder.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(62, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.butAddEncoder.BorderHover = True
        Me.butAddEncoder.BorderHoverColor = System.Drawing.Color.Black
        Me.butAddEncoder.BorderNormal = True
        Me.butAddEncoder.BorderNormalColor = System.Drawing.Color.Black
        Me.butAddEncoder.BorderSelectedColor = System.Drawing.Color.Black
        Me.butAddEncoder.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(81, Byte), Integer))
        Me.butAddEncoder.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(58, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.butAddEncoder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butAddEncoder.DialogResult = System.Windows.Forms.DialogResult.None
        Me.butAddEncoder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.butAddEncoder.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.butAddEncoder.ForeColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.butAddEncoder.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(103, Byte), Integer))
        Me.butAddEncoder.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(98, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(115, Byte), Integer))
        Me.butAddEncoder.Image = CType(resources.GetObject("butAddEncoder.Image"), System.Drawing.Image)
        Me.butAddEncoder.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.butAddEncoder.Location = New System.Drawing.Point(0, 0)
        Me.butAddEncoder.Margin = New System.Windows.Forms.Padding(0)
        Me.butAddEncoder.Name = "butAddEncoder"
        Me.butAddEncoder.SelectedColor1 = System.Drawing.Color.OrangeRed
        Me.butAddEncoder.SelectedColor2 = System.Drawing.Color.Coral
        Me.butAddEncoder.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.butAddEncoder.SelectedHoverColor2 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.butAddEncoder.Size = New System.Drawing.Size(98, 40)
        Me.butAddEncoder.TabIndex = 565
        '
        'butStopEncoders
        '
        Me.butStopEncoders.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(87, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.butStopEncoders.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(62, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.butStopEncoders.BorderHover = True
        Me.butStopEncoders.BorderHoverColor = System.Drawing.Color.Black
        Me.butStopEncoders.BorderNormal = True
        Me.butStopEncoders.BorderNormalColor = System.Drawing.Color.Black
        Me.butStopEncoders.BorderSelectedColor = System.Drawing.Color.Black
        Me.butStopEncoders.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(81, Byte), Integer))
        Me.butStopEncoders.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(58, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.butStopEncoders.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butStopEncoders.DialogResult = System.Windows.Forms.DialogResult.None
        Me.butStopEncoders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.butStopEncoders.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.butStopEncoders.ForeColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.butStopEncoders.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(103, Byte), Integer))
        Me.butStopEncoders.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(98, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(115, Byte), Integer))
        Me.butStopEncoders.Image = CType(resources.GetObject("butStopEncoders.Image"), System.Drawing.Image)
        Me.butStopEncoders.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.butStopEncoders.Location = New System.Drawing.Point(196, 0)
        Me.butStopEncoders.Margin = New System.Windows.Forms.Padding(0)
        Me.butStopEncoders.Name = "butStopEncoders"
        Me.butStopEncoders.SelectedColor1 = System.Drawing.Color.OrangeRed
        Me.butStopEncoders.SelectedColor2 = System.Drawing.Color.Coral
        Me.butStopEncoders.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.butStopEncoders.SelectedHoverColor2 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.butStopEncoders.Size = New System.Drawing.Size(98, 40)
        Me.butStopEncoders.TabIndex = 567
        '
        'butRemoveEncoder
        '
        Me.butRemoveEncoder.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(87, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.butRemoveEncoder.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(62, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.butRemoveEncoder.BorderHover = True
        Me.butRemoveEncoder.BorderHoverColor = System.Drawing.Color.Black
        Me.butRemoveEncoder.BorderNormal = True
        Me.butRemoveEncoder.BorderNormalColor = System.Drawing.Color.Black
        Me.butRemoveEncoder.BorderSelectedColor = System.Drawing.Color.Black
        Me.butRemoveEncoder.ClickColor1 = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(81, Byte), Integer))
        Me.butRemoveEncoder.ClickColor2 = System.Drawing.Color.FromArgb(CType(CType(58, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.butRemoveEncoder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butRemoveEncoder.DialogResult = System.Windows.Forms.DialogResult.None
        Me.butRemoveEncoder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.butRemoveEncoder.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.butRemoveEncoder.ForeColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.butRemoveEncoder.HoverColor1 = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(103, Byte), Integer))
        Me.butRemoveEncoder.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(98, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(115, Byte), Integer))
        Me.butRemoveEncoder.Image = CType(resources.GetObject("butRemoveEncoder.Image"), System.Drawing.Image)
        Me.butRemoveEncoder.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.butRemoveEncoder.Location = New System.Drawing.Point(98, 0)
        Me.butRemoveEncoder.Margin = New System.Windows.Forms.Padding(0)
        Me.butRemoveEncoder.Name = "butRemoveEncoder"
        Me.butRemoveEncoder.SelectedColor1 = System.Drawing.Color.OrangeRed
        Me.butRemoveEncoder.SelectedColor2 = System.Drawing.Color.Coral
        Me.butRemoveEncoder.SelectedHoverColor1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.butRemoveEncoder.SelectedHoverColor2 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.butRemoveEncoder.Size = New System.Drawing.Size(98, 40)
        Me.butRemoveEncoder.TabIndex = 566
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 15000
        '
        'EncoderControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(492, 266)
        Me.Controls.Add(Me.dtEncoders)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1024, 768)
        Me.MinimumSize = New System.Drawing.Size(100, 100)
        Me.Name = "EncoderControl"
        Me.Text = "AltaCast"
        CType(Me.dtEncoders, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbListenersNumber As System.Windows.Forms.Label
    Friend WithEvents dtEncoders As System.Windows.Forms.DataGridView
    Friend WithEvents butStartEncoders As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents butStopEncoders As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents butRemoveEncoder As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents butAddEncoder As Lybra.Forms.Controls.HoverGradientButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents colNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEncoderName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colListeners As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colConnected As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colEnabled As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents StartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
