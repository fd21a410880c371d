<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalibrateSensor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCalibrateSensor))
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Label1 = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.portName0 = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblProg = New System.Windows.Forms.ToolStripStatusLabel
        Me.progBar = New System.Windows.Forms.ToolStripProgressBar
        Me.spacer = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.cmdSetup = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdCalibrate = New System.Windows.Forms.ToolStripButton
        Me.cmdOptions = New System.Windows.Forms.ToolStripDropDownButton
        Me.mnuEditIniFile = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStoreLocation1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRetrieveLocation1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStoreLocation2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRetrieveLocation2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdVerify = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.pnlSDI = New System.Windows.Forms.Panel
        Me.pnlSetup = New System.Windows.Forms.Panel
        Me.lblFirmware = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtPrevCalibDate = New System.Windows.Forms.TextBox
        Me.cmdLoadLastCal = New System.Windows.Forms.Button
        Me.txtOldCapacity = New System.Windows.Forms.TextBox
        Me.txtOldId = New System.Windows.Forms.TextBox
        Me.cmdBurnCapacity = New System.Windows.Forms.Button
        Me.cmdBurnName = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtCapacity = New System.Windows.Forms.TextBox
        Me.cmbPort = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtSensorId = New System.Windows.Forms.TextBox
        Me.cmdReconnect = New System.Windows.Forms.Button
        Me.pnlCalibrate = New System.Windows.Forms.Panel
        Me.pnlReadings = New System.Windows.Forms.Panel
        Me.CalibrateUserControl1 = New LvMfgUserControls.calibrateUserControl
        Me.cmdClear = New System.Windows.Forms.Button
        Me.cmbLoadType = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.tabBurn = New System.Windows.Forms.TabControl
        Me.tabPageBurn = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkFlipCoeff = New System.Windows.Forms.CheckBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.optBurnBoth = New System.Windows.Forms.RadioButton
        Me.optBurnTension = New System.Windows.Forms.RadioButton
        Me.optBurnCompression = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.optBurnCubic = New System.Windows.Forms.RadioButton
        Me.cmdBurn = New System.Windows.Forms.Button
        Me.optBurnQuadratic = New System.Windows.Forms.RadioButton
        Me.tabPageView = New System.Windows.Forms.TabPage
        Me.txtBurnt = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtNCalAverage = New LvNumericTextBox.LvNumericTextBox
        Me.pnlEquation = New System.Windows.Forms.Panel
        Me.cmdFit = New System.Windows.Forms.Button
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.coeff = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.twoPt = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.linear = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.quadratic = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cubic = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.fillter = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cmdSaveFit = New System.Windows.Forms.Button
        Me.cmdCopy2 = New System.Windows.Forms.Button
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.pnlSDI.SuspendLayout()
        Me.pnlSetup.SuspendLayout()
        Me.pnlCalibrate.SuspendLayout()
        Me.pnlReadings.SuspendLayout()
        Me.tabBurn.SuspendLayout()
        Me.tabPageBurn.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tabPageView.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "No."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "erase_button.png")
        Me.ImageList1.Images.SetKeyName(1, "save.png")
        Me.ImageList1.Images.SetKeyName(2, "curve-fit.png")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.portName0, Me.lblProg, Me.progBar, Me.spacer})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 717)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1160, 22)
        Me.StatusStrip1.TabIndex = 18
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'portName0
        '
        Me.portName0.Name = "portName0"
        Me.portName0.Size = New System.Drawing.Size(0, 17)
        '
        'lblProg
        '
        Me.lblProg.Name = "lblProg"
        Me.lblProg.Size = New System.Drawing.Size(19, 17)
        Me.lblProg.Text = "    "
        '
        'progBar
        '
        Me.progBar.Name = "progBar"
        Me.progBar.Size = New System.Drawing.Size(100, 16)
        Me.progBar.Visible = False
        '
        'spacer
        '
        Me.spacer.Name = "spacer"
        Me.spacer.Size = New System.Drawing.Size(1126, 17)
        Me.spacer.Spring = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.CanOverflow = False
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdSetup, Me.ToolStripSeparator1, Me.cmdCalibrate, Me.cmdOptions, Me.ToolStripSeparator3, Me.cmdVerify, Me.ToolStripSeparator2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1160, 54)
        Me.ToolStrip1.TabIndex = 27
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'cmdSetup
        '
        Me.cmdSetup.Image = CType(resources.GetObject("cmdSetup.Image"), System.Drawing.Image)
        Me.cmdSetup.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdSetup.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.cmdSetup.Name = "cmdSetup"
        Me.cmdSetup.Padding = New System.Windows.Forms.Padding(0, 0, 0, 15)
        Me.cmdSetup.Size = New System.Drawing.Size(57, 51)
        Me.cmdSetup.Text = "   Setup   "
        Me.cmdSetup.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdSetup.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 54)
        '
        'cmdCalibrate
        '
        Me.cmdCalibrate.Enabled = False
        Me.cmdCalibrate.Image = CType(resources.GetObject("cmdCalibrate.Image"), System.Drawing.Image)
        Me.cmdCalibrate.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdCalibrate.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.cmdCalibrate.Name = "cmdCalibrate"
        Me.cmdCalibrate.Size = New System.Drawing.Size(54, 51)
        Me.cmdCalibrate.Text = "Calibrate"
        Me.cmdCalibrate.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCalibrate.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'cmdOptions
        '
        Me.cmdOptions.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmdOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditIniFile, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5})
        Me.cmdOptions.Image = CType(resources.GetObject("cmdOptions.Image"), System.Drawing.Image)
        Me.cmdOptions.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdOptions.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdOptions.Name = "cmdOptions"
        Me.cmdOptions.ShowDropDownArrow = False
        Me.cmdOptions.Size = New System.Drawing.Size(48, 51)
        Me.cmdOptions.Text = "Options"
        Me.cmdOptions.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdOptions.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'mnuEditIniFile
        '
        Me.mnuEditIniFile.Name = "mnuEditIniFile"
        Me.mnuEditIniFile.Size = New System.Drawing.Size(186, 22)
        Me.mnuEditIniFile.Text = "Edit LoadVUE.INI File"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuStoreLocation1, Me.mnuRetrieveLocation1})
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(186, 22)
        Me.ToolStripMenuItem4.Text = "Location-1"
        Me.ToolStripMenuItem4.Visible = False
        '
        'mnuStoreLocation1
        '
        Me.mnuStoreLocation1.Name = "mnuStoreLocation1"
        Me.mnuStoreLocation1.Size = New System.Drawing.Size(126, 22)
        Me.mnuStoreLocation1.Text = "Store"
        '
        'mnuRetrieveLocation1
        '
        Me.mnuRetrieveLocation1.Name = "mnuRetrieveLocation1"
        Me.mnuRetrieveLocation1.Size = New System.Drawing.Size(126, 22)
        Me.mnuRetrieveLocation1.Text = "Retrieve"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuStoreLocation2, Me.mnuRetrieveLocation2})
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(186, 22)
        Me.ToolStripMenuItem5.Text = "Location-2"
        Me.ToolStripMenuItem5.Visible = False
        '
        'mnuStoreLocation2
        '
        Me.mnuStoreLocation2.Name = "mnuStoreLocation2"
        Me.mnuStoreLocation2.Size = New System.Drawing.Size(126, 22)
        Me.mnuStoreLocation2.Text = "Store"
        '
        'mnuRetrieveLocation2
        '
        Me.mnuRetrieveLocation2.Name = "mnuRetrieveLocation2"
        Me.mnuRetrieveLocation2.Size = New System.Drawing.Size(126, 22)
        Me.mnuRetrieveLocation2.Text = "Retrieve"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 54)
        '
        'cmdVerify
        '
        Me.cmdVerify.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmdVerify.Image = My.Resources.Resources.thumbs_up_50x50
        Me.cmdVerify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdVerify.Name = "cmdVerify"
        Me.cmdVerify.Size = New System.Drawing.Size(39, 51)
        Me.cmdVerify.Text = "Verify"
        Me.cmdVerify.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdVerify.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 54)
        '
        'pnlSDI
        '
        Me.pnlSDI.BackColor = System.Drawing.Color.Blue
        Me.pnlSDI.Controls.Add(Me.pnlSetup)
        Me.pnlSDI.Controls.Add(Me.pnlCalibrate)
        Me.pnlSDI.Location = New System.Drawing.Point(0, 52)
        Me.pnlSDI.Name = "pnlSDI"
        Me.pnlSDI.Size = New System.Drawing.Size(1137, 631)
        Me.pnlSDI.TabIndex = 28
        '
        'pnlSetup
        '
        Me.pnlSetup.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlSetup.Controls.Add(Me.lblFirmware)
        Me.pnlSetup.Controls.Add(Me.Label5)
        Me.pnlSetup.Controls.Add(Me.txtPrevCalibDate)
        Me.pnlSetup.Controls.Add(Me.cmdLoadLastCal)
        Me.pnlSetup.Controls.Add(Me.txtOldCapacity)
        Me.pnlSetup.Controls.Add(Me.txtOldId)
        Me.pnlSetup.Controls.Add(Me.cmdBurnCapacity)
        Me.pnlSetup.Controls.Add(Me.cmdBurnName)
        Me.pnlSetup.Controls.Add(Me.Label3)
        Me.pnlSetup.Controls.Add(Me.txtCapacity)
        Me.pnlSetup.Controls.Add(Me.cmbPort)
        Me.pnlSetup.Controls.Add(Me.Label6)
        Me.pnlSetup.Controls.Add(Me.Label8)
        Me.pnlSetup.Controls.Add(Me.Label7)
        Me.pnlSetup.Controls.Add(Me.txtSensorId)
        Me.pnlSetup.Controls.Add(Me.cmdReconnect)
        Me.pnlSetup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSetup.Location = New System.Drawing.Point(0, 0)
        Me.pnlSetup.Name = "pnlSetup"
        Me.pnlSetup.Size = New System.Drawing.Size(1137, 631)
        Me.pnlSetup.TabIndex = 32
        Me.pnlSetup.Visible = False
        '
        'lblFirmware
        '
        Me.lblFirmware.AutoSize = True
        Me.lblFirmware.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFirmware.Location = New System.Drawing.Point(448, 29)
        Me.lblFirmware.Name = "lblFirmware"
        Me.lblFirmware.Size = New System.Drawing.Size(74, 13)
        Me.lblFirmware.TabIndex = 128
        Me.lblFirmware.Text = "<Unknown>"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(329, 29)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(113, 13)
        Me.Label5.TabIndex = 127
        Me.Label5.Text = "Firmware Compatibility:"
        '
        'txtPrevCalibDate
        '
        Me.txtPrevCalibDate.Location = New System.Drawing.Point(358, 174)
        Me.txtPrevCalibDate.Name = "txtPrevCalibDate"
        Me.txtPrevCalibDate.ReadOnly = True
        Me.txtPrevCalibDate.Size = New System.Drawing.Size(148, 20)
        Me.txtPrevCalibDate.TabIndex = 75
        '
        'cmdLoadLastCal
        '
        Me.cmdLoadLastCal.Enabled = False
        Me.cmdLoadLastCal.Image = CType(resources.GetObject("cmdLoadLastCal.Image"), System.Drawing.Image)
        Me.cmdLoadLastCal.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdLoadLastCal.Location = New System.Drawing.Point(122, 167)
        Me.cmdLoadLastCal.Name = "cmdLoadLastCal"
        Me.cmdLoadLastCal.Size = New System.Drawing.Size(231, 32)
        Me.cmdLoadLastCal.TabIndex = 74
        Me.cmdLoadLastCal.Text = "Load Last Calibration (Local File)..."
        Me.cmdLoadLastCal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdLoadLastCal.UseVisualStyleBackColor = True
        '
        'txtOldCapacity
        '
        Me.txtOldCapacity.BackColor = System.Drawing.SystemColors.Window
        Me.txtOldCapacity.Enabled = False
        Me.txtOldCapacity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOldCapacity.Location = New System.Drawing.Point(968, 105)
        Me.txtOldCapacity.MaxLength = 6
        Me.txtOldCapacity.Name = "txtOldCapacity"
        Me.txtOldCapacity.Size = New System.Drawing.Size(148, 20)
        Me.txtOldCapacity.TabIndex = 33
        Me.txtOldCapacity.Visible = False
        '
        'txtOldId
        '
        Me.txtOldId.BackColor = System.Drawing.SystemColors.Window
        Me.txtOldId.Enabled = False
        Me.txtOldId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOldId.Location = New System.Drawing.Point(968, 55)
        Me.txtOldId.MaxLength = 15
        Me.txtOldId.Name = "txtOldId"
        Me.txtOldId.Size = New System.Drawing.Size(148, 20)
        Me.txtOldId.TabIndex = 32
        Me.txtOldId.Visible = False
        '
        'cmdBurnCapacity
        '
        Me.cmdBurnCapacity.Enabled = False
        Me.cmdBurnCapacity.Image = CType(resources.GetObject("cmdBurnCapacity.Image"), System.Drawing.Image)
        Me.cmdBurnCapacity.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdBurnCapacity.Location = New System.Drawing.Point(276, 119)
        Me.cmdBurnCapacity.Name = "cmdBurnCapacity"
        Me.cmdBurnCapacity.Size = New System.Drawing.Size(120, 32)
        Me.cmdBurnCapacity.TabIndex = 30
        Me.cmdBurnCapacity.Text = "Burn Capacity..."
        Me.cmdBurnCapacity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdBurnCapacity.UseVisualStyleBackColor = True
        '
        'cmdBurnName
        '
        Me.cmdBurnName.Enabled = False
        Me.cmdBurnName.Image = CType(resources.GetObject("cmdBurnName.Image"), System.Drawing.Image)
        Me.cmdBurnName.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdBurnName.Location = New System.Drawing.Point(276, 69)
        Me.cmdBurnName.Name = "cmdBurnName"
        Me.cmdBurnName.Size = New System.Drawing.Size(120, 32)
        Me.cmdBurnName.TabIndex = 29
        Me.cmdBurnName.Text = "Burn Name..."
        Me.cmdBurnName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdBurnName.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(18, 130)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(87, 13)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "Sensor Capacity:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtCapacity
        '
        Me.txtCapacity.BackColor = System.Drawing.SystemColors.Window
        Me.txtCapacity.Enabled = False
        Me.txtCapacity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCapacity.Location = New System.Drawing.Point(122, 126)
        Me.txtCapacity.MaxLength = 6
        Me.txtCapacity.Name = "txtCapacity"
        Me.txtCapacity.Size = New System.Drawing.Size(148, 20)
        Me.txtCapacity.TabIndex = 27
        '
        'cmbPort
        '
        Me.cmbPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPort.FormattingEnabled = True
        Me.cmbPort.Location = New System.Drawing.Point(122, 25)
        Me.cmbPort.Name = "cmbPort"
        Me.cmbPort.Size = New System.Drawing.Size(148, 21)
        Me.cmbPort.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(18, 29)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "COM Port:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(20, 166)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(104, 35)
        Me.Label8.TabIndex = 26
        Me.Label8.Text = "Saved" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Calibration(s):"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(18, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Sensor Name/ID:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSensorId
        '
        Me.txtSensorId.BackColor = System.Drawing.SystemColors.Window
        Me.txtSensorId.Enabled = False
        Me.txtSensorId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSensorId.Location = New System.Drawing.Point(122, 76)
        Me.txtSensorId.MaxLength = 15
        Me.txtSensorId.Name = "txtSensorId"
        Me.txtSensorId.Size = New System.Drawing.Size(148, 20)
        Me.txtSensorId.TabIndex = 12
        '
        'cmdReconnect
        '
        Me.cmdReconnect.Image = My.Resources.Resources.refresh
        Me.cmdReconnect.Location = New System.Drawing.Point(277, 19)
        Me.cmdReconnect.Name = "cmdReconnect"
        Me.cmdReconnect.Size = New System.Drawing.Size(35, 32)
        Me.cmdReconnect.TabIndex = 23
        Me.cmdReconnect.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdReconnect.UseVisualStyleBackColor = True
        '
        'pnlCalibrate
        '
        Me.pnlCalibrate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlCalibrate.Controls.Add(Me.pnlReadings)
        Me.pnlCalibrate.Controls.Add(Me.cmbLoadType)
        Me.pnlCalibrate.Controls.Add(Me.Label4)
        Me.pnlCalibrate.Controls.Add(Me.tabBurn)
        Me.pnlCalibrate.Controls.Add(Me.Label24)
        Me.pnlCalibrate.Controls.Add(Me.txtNCalAverage)
        Me.pnlCalibrate.Controls.Add(Me.pnlEquation)
        Me.pnlCalibrate.Controls.Add(Me.cmdFit)
        Me.pnlCalibrate.Controls.Add(Me.DataGridView1)
        Me.pnlCalibrate.Controls.Add(Me.cmdSaveFit)
        Me.pnlCalibrate.Controls.Add(Me.cmdCopy2)
        Me.pnlCalibrate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCalibrate.Location = New System.Drawing.Point(0, 0)
        Me.pnlCalibrate.Name = "pnlCalibrate"
        Me.pnlCalibrate.Size = New System.Drawing.Size(1137, 631)
        Me.pnlCalibrate.TabIndex = 30
        Me.pnlCalibrate.Visible = False
        '
        'pnlReadings
        '
        Me.pnlReadings.Controls.Add(Me.CalibrateUserControl1)
        Me.pnlReadings.Controls.Add(Me.cmdClear)
        Me.pnlReadings.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlReadings.Location = New System.Drawing.Point(0, 0)
        Me.pnlReadings.Name = "pnlReadings"
        Me.pnlReadings.Size = New System.Drawing.Size(486, 631)
        Me.pnlReadings.TabIndex = 78
        '
        'CalibrateUserControl1
        '
        Me.CalibrateUserControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CalibrateUserControl1.Location = New System.Drawing.Point(0, 0)
        Me.CalibrateUserControl1.mode = LvMfgUserControls.calibrateUserControl.Enum_MODE.calibrateDigital
        Me.CalibrateUserControl1.Name = "CalibrateUserControl1"
        Me.CalibrateUserControl1.Size = New System.Drawing.Size(444, 551)
        Me.CalibrateUserControl1.TabIndex = 82
        '
        'cmdClear
        '
        Me.cmdClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdClear.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdClear.Image = CType(resources.GetObject("cmdClear.Image"), System.Drawing.Image)
        Me.cmdClear.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClear.Location = New System.Drawing.Point(6, 557)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(114, 32)
        Me.cmdClear.TabIndex = 79
        Me.cmdClear.Text = "Clear Readings..."
        Me.cmdClear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdClear.UseVisualStyleBackColor = True
        '
        'cmbLoadType
        '
        Me.cmbLoadType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLoadType.FormattingEnabled = True
        Me.cmbLoadType.Items.AddRange(New Object() {"Compression", "Tension", "Universal (Compression -ve, Tension +ve)"})
        Me.cmbLoadType.Location = New System.Drawing.Point(545, 9)
        Me.cmbLoadType.Name = "cmbLoadType"
        Me.cmbLoadType.Size = New System.Drawing.Size(250, 21)
        Me.cmbLoadType.TabIndex = 77
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(491, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 13)
        Me.Label4.TabIndex = 76
        Me.Label4.Text = "Loading:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabBurn
        '
        Me.tabBurn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tabBurn.Controls.Add(Me.tabPageBurn)
        Me.tabBurn.Controls.Add(Me.tabPageView)
        Me.tabBurn.Location = New System.Drawing.Point(494, 304)
        Me.tabBurn.Name = "tabBurn"
        Me.tabBurn.SelectedIndex = 0
        Me.tabBurn.Size = New System.Drawing.Size(512, 318)
        Me.tabBurn.TabIndex = 74
        '
        'tabPageBurn
        '
        Me.tabPageBurn.Controls.Add(Me.GroupBox1)
        Me.tabPageBurn.Controls.Add(Me.GroupBox2)
        Me.tabPageBurn.Location = New System.Drawing.Point(4, 22)
        Me.tabPageBurn.Name = "tabPageBurn"
        Me.tabPageBurn.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPageBurn.Size = New System.Drawing.Size(504, 292)
        Me.tabPageBurn.TabIndex = 0
        Me.tabPageBurn.Text = "Burn Coefficients"
        Me.tabPageBurn.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkFlipCoeff)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.optBurnBoth)
        Me.GroupBox1.Controls.Add(Me.optBurnTension)
        Me.GroupBox1.Controls.Add(Me.optBurnCompression)
        Me.GroupBox1.Location = New System.Drawing.Point(231, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(263, 221)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Coefficients to Burn"
        '
        'chkFlipCoeff
        '
        Me.chkFlipCoeff.AutoSize = True
        Me.chkFlipCoeff.Location = New System.Drawing.Point(37, 202)
        Me.chkFlipCoeff.Name = "chkFlipCoeff"
        Me.chkFlipCoeff.Size = New System.Drawing.Size(124, 17)
        Me.chkFlipCoeff.TabIndex = 6
        Me.chkFlipCoeff.Text = "Flip Coefficient Signs"
        Me.chkFlipCoeff.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(55, 100)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(189, 13)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "Burn Tension Side Only (A2,B2,C2,D2)"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(55, 149)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(188, 30)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "(Burn both sides - Make A,B,C,D same as A2,B2,C2,D2)"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(55, 51)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(187, 13)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Burn Compression Side Only (A,B,C,D)"
        '
        'optBurnBoth
        '
        Me.optBurnBoth.AutoSize = True
        Me.optBurnBoth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBurnBoth.Location = New System.Drawing.Point(37, 129)
        Me.optBurnBoth.Name = "optBurnBoth"
        Me.optBurnBoth.Size = New System.Drawing.Size(147, 17)
        Me.optBurnBoth.TabIndex = 2
        Me.optBurnBoth.Text = "Compression and Tension"
        Me.optBurnBoth.UseVisualStyleBackColor = True
        '
        'optBurnTension
        '
        Me.optBurnTension.AutoSize = True
        Me.optBurnTension.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBurnTension.Location = New System.Drawing.Point(37, 80)
        Me.optBurnTension.Name = "optBurnTension"
        Me.optBurnTension.Size = New System.Drawing.Size(140, 17)
        Me.optBurnTension.TabIndex = 1
        Me.optBurnTension.Text = "Universal - Tension Side"
        Me.optBurnTension.UseVisualStyleBackColor = True
        '
        'optBurnCompression
        '
        Me.optBurnCompression.AutoSize = True
        Me.optBurnCompression.Checked = True
        Me.optBurnCompression.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBurnCompression.Location = New System.Drawing.Point(37, 31)
        Me.optBurnCompression.Name = "optBurnCompression"
        Me.optBurnCompression.Size = New System.Drawing.Size(162, 17)
        Me.optBurnCompression.TabIndex = 0
        Me.optBurnCompression.TabStop = True
        Me.optBurnCompression.Text = "Universal - Compression Side"
        Me.optBurnCompression.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.optBurnCubic)
        Me.GroupBox2.Controls.Add(Me.cmdBurn)
        Me.GroupBox2.Controls.Add(Me.optBurnQuadratic)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(217, 221)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Curve Fit To Burn"
        '
        'optBurnCubic
        '
        Me.optBurnCubic.AutoSize = True
        Me.optBurnCubic.Checked = True
        Me.optBurnCubic.Location = New System.Drawing.Point(34, 65)
        Me.optBurnCubic.Name = "optBurnCubic"
        Me.optBurnCubic.Size = New System.Drawing.Size(52, 17)
        Me.optBurnCubic.TabIndex = 9
        Me.optBurnCubic.TabStop = True
        Me.optBurnCubic.Text = "Cubic"
        Me.optBurnCubic.UseVisualStyleBackColor = True
        '
        'cmdBurn
        '
        Me.cmdBurn.Image = CType(resources.GetObject("cmdBurn.Image"), System.Drawing.Image)
        Me.cmdBurn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdBurn.Location = New System.Drawing.Point(34, 99)
        Me.cmdBurn.Name = "cmdBurn"
        Me.cmdBurn.Size = New System.Drawing.Size(160, 47)
        Me.cmdBurn.TabIndex = 25
        Me.cmdBurn.Text = "Burn..."
        Me.cmdBurn.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdBurn.UseVisualStyleBackColor = True
        '
        'optBurnQuadratic
        '
        Me.optBurnQuadratic.AutoSize = True
        Me.optBurnQuadratic.Location = New System.Drawing.Point(34, 31)
        Me.optBurnQuadratic.Name = "optBurnQuadratic"
        Me.optBurnQuadratic.Size = New System.Drawing.Size(71, 17)
        Me.optBurnQuadratic.TabIndex = 8
        Me.optBurnQuadratic.Text = "Quadratic"
        Me.optBurnQuadratic.UseVisualStyleBackColor = True
        '
        'tabPageView
        '
        Me.tabPageView.Controls.Add(Me.txtBurnt)
        Me.tabPageView.Location = New System.Drawing.Point(4, 22)
        Me.tabPageView.Name = "tabPageView"
        Me.tabPageView.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPageView.Size = New System.Drawing.Size(504, 292)
        Me.tabPageView.TabIndex = 1
        Me.tabPageView.Text = "View Coefficients"
        Me.tabPageView.UseVisualStyleBackColor = True
        '
        'txtBurnt
        '
        Me.txtBurnt.BackColor = System.Drawing.SystemColors.Window
        Me.txtBurnt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBurnt.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBurnt.Location = New System.Drawing.Point(3, 3)
        Me.txtBurnt.Multiline = True
        Me.txtBurnt.Name = "txtBurnt"
        Me.txtBurnt.ReadOnly = True
        Me.txtBurnt.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBurnt.Size = New System.Drawing.Size(498, 286)
        Me.txtBurnt.TabIndex = 37
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(491, 48)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(109, 37)
        Me.Label24.TabIndex = 73
        Me.Label24.Text = "Readings to average during calibration:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNCalAverage
        '
        Me.txtNCalAverage.Location = New System.Drawing.Point(611, 55)
        Me.txtNCalAverage.Name = "txtNCalAverage"
        Me.txtNCalAverage.Size = New System.Drawing.Size(39, 20)
        Me.txtNCalAverage.TabIndex = 72
        Me.txtNCalAverage.Text = "100"
        '
        'pnlEquation
        '
        Me.pnlEquation.BackColor = System.Drawing.Color.Transparent
        Me.pnlEquation.BackgroundImage = CType(resources.GetObject("pnlEquation.BackgroundImage"), System.Drawing.Image)
        Me.pnlEquation.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pnlEquation.Location = New System.Drawing.Point(659, 41)
        Me.pnlEquation.Name = "pnlEquation"
        Me.pnlEquation.Size = New System.Drawing.Size(303, 49)
        Me.pnlEquation.TabIndex = 33
        '
        'cmdFit
        '
        Me.cmdFit.Image = CType(resources.GetObject("cmdFit.Image"), System.Drawing.Image)
        Me.cmdFit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFit.Location = New System.Drawing.Point(497, 263)
        Me.cmdFit.Name = "cmdFit"
        Me.cmdFit.Size = New System.Drawing.Size(92, 32)
        Me.cmdFit.TabIndex = 23
        Me.cmdFit.Text = "Curve Fit"
        Me.cmdFit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdFit.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.coeff, Me.twoPt, Me.linear, Me.quadratic, Me.cubic, Me.fillter})
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.Enabled = False
        Me.DataGridView1.Location = New System.Drawing.Point(497, 96)
        Me.DataGridView1.MaximumSize = New System.Drawing.Size(465, 159)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView1.ShowEditingIcon = False
        Me.DataGridView1.Size = New System.Drawing.Size(465, 159)
        Me.DataGridView1.TabIndex = 22
        Me.DataGridView1.TabStop = False
        '
        'coeff
        '
        Me.coeff.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.coeff.DefaultCellStyle = DataGridViewCellStyle10
        Me.coeff.HeaderText = "Coefficient"
        Me.coeff.Name = "coeff"
        Me.coeff.ReadOnly = True
        Me.coeff.Width = 102
        '
        'twoPt
        '
        Me.twoPt.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.twoPt.HeaderText = "Two-Point Fit"
        Me.twoPt.Name = "twoPt"
        Me.twoPt.ReadOnly = True
        Me.twoPt.Visible = False
        '
        'linear
        '
        Me.linear.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.linear.HeaderText = "Linear Fit"
        Me.linear.Name = "linear"
        Me.linear.ReadOnly = True
        Me.linear.Width = 90
        '
        'quadratic
        '
        Me.quadratic.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.quadratic.HeaderText = "Quadratic Fit"
        Me.quadratic.Name = "quadratic"
        Me.quadratic.ReadOnly = True
        Me.quadratic.Width = 105
        '
        'cubic
        '
        Me.cubic.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cubic.HeaderText = "Cubic Fit"
        Me.cubic.MinimumWidth = 120
        Me.cubic.Name = "cubic"
        Me.cubic.ReadOnly = True
        Me.cubic.Width = 120
        '
        'fillter
        '
        Me.fillter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.fillter.HeaderText = "."
        Me.fillter.Name = "fillter"
        Me.fillter.ReadOnly = True
        '
        'cmdSaveFit
        '
        Me.cmdSaveFit.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdSaveFit.Enabled = False
        Me.cmdSaveFit.FlatAppearance.BorderSize = 0
        Me.cmdSaveFit.Image = CType(resources.GetObject("cmdSaveFit.Image"), System.Drawing.Image)
        Me.cmdSaveFit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSaveFit.Location = New System.Drawing.Point(606, 263)
        Me.cmdSaveFit.Name = "cmdSaveFit"
        Me.cmdSaveFit.Size = New System.Drawing.Size(92, 32)
        Me.cmdSaveFit.TabIndex = 15
        Me.cmdSaveFit.Text = "Save Fit"
        Me.cmdSaveFit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSaveFit.UseVisualStyleBackColor = True
        '
        'cmdCopy2
        '
        Me.cmdCopy2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdCopy2.Image = CType(resources.GetObject("cmdCopy2.Image"), System.Drawing.Image)
        Me.cmdCopy2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCopy2.Location = New System.Drawing.Point(776, 263)
        Me.cmdCopy2.Name = "cmdCopy2"
        Me.cmdCopy2.Size = New System.Drawing.Size(186, 32)
        Me.cmdCopy2.TabIndex = 79
        Me.cmdCopy2.Text = "Copy Verification to Clipboard"
        Me.cmdCopy2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCopy2.UseVisualStyleBackColor = True
        '
        'frmCalibrateSensor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1160, 739)
        Me.Controls.Add(Me.pnlSDI)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCalibrateSensor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Calibrate Sensor"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.pnlSDI.ResumeLayout(False)
        Me.pnlSetup.ResumeLayout(False)
        Me.pnlSetup.PerformLayout()
        Me.pnlCalibrate.ResumeLayout(False)
        Me.pnlCalibrate.PerformLayout()
        Me.pnlReadings.ResumeLayout(False)
        Me.tabBurn.ResumeLayout(False)
        Me.tabPageBurn.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.tabPageView.ResumeLayout(False)
        Me.tabPageView.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblProg As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents progBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents cmdSetup As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents portName0 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents spacer As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pnlSDI As System.Windows.Forms.Panel
    Friend WithEvents pnlCalibrate As System.Windows.Forms.Panel
    Friend WithEvents pnlEquation As System.Windows.Forms.Panel
    Friend WithEvents cmdFit As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents cmdSaveFit As System.Windows.Forms.Button
    Friend WithEvents pnlSetup As System.Windows.Forms.Panel
    Friend WithEvents cmbPort As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtSensorId As System.Windows.Forms.TextBox
    Friend WithEvents cmdReconnect As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCapacity As System.Windows.Forms.TextBox
    Friend WithEvents cmdBurnCapacity As System.Windows.Forms.Button
    Friend WithEvents cmdBurnName As System.Windows.Forms.Button
    Friend WithEvents txtOldCapacity As System.Windows.Forms.TextBox
    Friend WithEvents txtOldId As System.Windows.Forms.TextBox
    Friend WithEvents cmdOptions As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuEditIniFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStoreLocation1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRetrieveLocation1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStoreLocation2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRetrieveLocation2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtNCalAverage As LvNumericTextBox.LvNumericTextBox
    Friend WithEvents tabBurn As System.Windows.Forms.TabControl
    Friend WithEvents tabPageBurn As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkFlipCoeff As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents optBurnBoth As System.Windows.Forms.RadioButton
    Friend WithEvents optBurnTension As System.Windows.Forms.RadioButton
    Friend WithEvents optBurnCompression As System.Windows.Forms.RadioButton
    Friend WithEvents cmdBurn As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents optBurnCubic As System.Windows.Forms.RadioButton
    Friend WithEvents optBurnQuadratic As System.Windows.Forms.RadioButton
    Friend WithEvents tabPageView As System.Windows.Forms.TabPage
    Friend WithEvents txtBurnt As System.Windows.Forms.TextBox
    Friend WithEvents cmbLoadType As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdLoadLastCal As System.Windows.Forms.Button
    Friend WithEvents coeff As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents twoPt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents linear As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents quadratic As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cubic As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fillter As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdCalibrate As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtPrevCalibDate As System.Windows.Forms.TextBox
    Friend WithEvents pnlReadings As System.Windows.Forms.Panel
    Friend WithEvents CalibrateUserControl1 As LvMfgUserControls.calibrateUserControl
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents lblFirmware As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdVerify As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdCopy2 As System.Windows.Forms.Button
End Class
