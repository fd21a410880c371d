<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVerifyDigitalSensor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVerifyDigitalSensor))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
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
        Me.cmdViewCalibration = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdVerify = New System.Windows.Forms.ToolStripButton
        Me.cmdOptions = New System.Windows.Forms.ToolStripDropDownButton
        Me.mnuEditIniFile = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdRunCal = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.pnlSDI = New System.Windows.Forms.Panel
        Me.pnlVerify = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblNoCal = New System.Windows.Forms.Label
        Me.pnlReadings = New System.Windows.Forms.Panel
        Me.VerifyUserControl1 = New LvMfgUserControls.calibrateUserControl
        Me.cmdClear = New System.Windows.Forms.Button
        Me.chkReadO0W1 = New System.Windows.Forms.CheckBox
        Me.cmbCurveFitMethod = New System.Windows.Forms.ComboBox
        Me.cmbVerifyLoadType = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtNCalAverage = New LvNumericTextBox.LvNumericTextBox
        Me.cmdCopy = New System.Windows.Forms.Button
        Me.tabBurn = New System.Windows.Forms.TabControl
        Me.tabPageView = New System.Windows.Forms.TabPage
        Me.txtBurnt2 = New System.Windows.Forms.TextBox
        Me.pnlSetup = New System.Windows.Forms.Panel
        Me.cmdReconnect = New System.Windows.Forms.Button
        Me.lblFirmware = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtPrevCalibDate = New System.Windows.Forms.TextBox
        Me.cmdLoadLastCal = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtCapacity = New System.Windows.Forms.TextBox
        Me.cmbPort = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtSensorId = New System.Windows.Forms.TextBox
        Me.pnlCalibrate = New System.Windows.Forms.Panel
        Me.cmbLoadType = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.CalibrateUserControl1 = New LvMfgUserControls.calibrateUserControl
        Me.dgvCalibrate = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.txtBurnt1 = New System.Windows.Forms.TextBox
        Me.chkAutoDetect = New System.Windows.Forms.CheckBox
        Me.cmdStartAutoRead = New System.Windows.Forms.Button
        Me.cmdAutoTimings = New System.Windows.Forms.Button
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtLoad0 = New System.Windows.Forms.TextBox
        Me.cmdReadVolt0 = New System.Windows.Forms.Button
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtVoltFS = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtVolt0 = New System.Windows.Forms.TextBox
        Me.txtLoadFS = New System.Windows.Forms.TextBox
        Me.cmdReadVoltageFS = New System.Windows.Forms.Button
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.pnlSDI.SuspendLayout()
        Me.pnlVerify.SuspendLayout()
        Me.pnlReadings.SuspendLayout()
        Me.tabBurn.SuspendLayout()
        Me.tabPageView.SuspendLayout()
        Me.pnlSetup.SuspendLayout()
        Me.pnlCalibrate.SuspendLayout()
        CType(Me.dgvCalibrate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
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
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdSetup, Me.ToolStripSeparator1, Me.cmdViewCalibration, Me.ToolStripSeparator2, Me.cmdVerify, Me.cmdOptions, Me.ToolStripSeparator4, Me.cmdRunCal, Me.ToolStripSeparator3})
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
        'cmdViewCalibration
        '
        Me.cmdViewCalibration.Enabled = False
        Me.cmdViewCalibration.Image = My.Resources.Resources.calibrate
        Me.cmdViewCalibration.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdViewCalibration.Name = "cmdViewCalibration"
        Me.cmdViewCalibration.Size = New System.Drawing.Size(87, 51)
        Me.cmdViewCalibration.Text = "View Calibration"
        Me.cmdViewCalibration.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdViewCalibration.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 54)
        '
        'cmdVerify
        '
        Me.cmdVerify.Enabled = False
        Me.cmdVerify.Image = My.Resources.Resources.verify2
        Me.cmdVerify.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdVerify.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.cmdVerify.Name = "cmdVerify"
        Me.cmdVerify.Size = New System.Drawing.Size(39, 51)
        Me.cmdVerify.Text = "Verify"
        Me.cmdVerify.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdVerify.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'cmdOptions
        '
        Me.cmdOptions.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmdOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditIniFile})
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
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 54)
        '
        'cmdRunCal
        '
        Me.cmdRunCal.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmdRunCal.Image = My.Resources.Resources.calibrate
        Me.cmdRunCal.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdRunCal.Name = "cmdRunCal"
        Me.cmdRunCal.Size = New System.Drawing.Size(62, 51)
        Me.cmdRunCal.Text = "Calibration"
        Me.cmdRunCal.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdRunCal.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 54)
        '
        'pnlSDI
        '
        Me.pnlSDI.BackColor = System.Drawing.Color.Blue
        Me.pnlSDI.Controls.Add(Me.pnlVerify)
        Me.pnlSDI.Controls.Add(Me.pnlSetup)
        Me.pnlSDI.Controls.Add(Me.pnlCalibrate)
        Me.pnlSDI.Location = New System.Drawing.Point(0, 52)
        Me.pnlSDI.Name = "pnlSDI"
        Me.pnlSDI.Size = New System.Drawing.Size(1137, 631)
        Me.pnlSDI.TabIndex = 28
        '
        'pnlVerify
        '
        Me.pnlVerify.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlVerify.Controls.Add(Me.Label5)
        Me.pnlVerify.Controls.Add(Me.lblNoCal)
        Me.pnlVerify.Controls.Add(Me.pnlReadings)
        Me.pnlVerify.Controls.Add(Me.chkReadO0W1)
        Me.pnlVerify.Controls.Add(Me.cmbCurveFitMethod)
        Me.pnlVerify.Controls.Add(Me.cmbVerifyLoadType)
        Me.pnlVerify.Controls.Add(Me.Label4)
        Me.pnlVerify.Controls.Add(Me.Label24)
        Me.pnlVerify.Controls.Add(Me.txtNCalAverage)
        Me.pnlVerify.Controls.Add(Me.cmdCopy)
        Me.pnlVerify.Controls.Add(Me.tabBurn)
        Me.pnlVerify.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlVerify.Location = New System.Drawing.Point(0, 0)
        Me.pnlVerify.Name = "pnlVerify"
        Me.pnlVerify.Size = New System.Drawing.Size(1137, 631)
        Me.pnlVerify.TabIndex = 30
        Me.pnlVerify.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(189, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 13)
        Me.Label5.TabIndex = 104
        Me.Label5.Text = "Software Verify:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNoCal
        '
        Me.lblNoCal.AutoSize = True
        Me.lblNoCal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoCal.ForeColor = System.Drawing.Color.Red
        Me.lblNoCal.Location = New System.Drawing.Point(286, 20)
        Me.lblNoCal.Name = "lblNoCal"
        Me.lblNoCal.Size = New System.Drawing.Size(141, 13)
        Me.lblNoCal.TabIndex = 103
        Me.lblNoCal.Text = "Calibration Not Loaded."
        Me.lblNoCal.Visible = False
        '
        'pnlReadings
        '
        Me.pnlReadings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlReadings.Controls.Add(Me.VerifyUserControl1)
        Me.pnlReadings.Controls.Add(Me.cmdClear)
        Me.pnlReadings.Location = New System.Drawing.Point(0, 50)
        Me.pnlReadings.Name = "pnlReadings"
        Me.pnlReadings.Size = New System.Drawing.Size(725, 581)
        Me.pnlReadings.TabIndex = 84
        '
        'VerifyUserControl1
        '
        Me.VerifyUserControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.VerifyUserControl1.Location = New System.Drawing.Point(0, 0)
        Me.VerifyUserControl1.mode = LvMfgUserControls.calibrateUserControl.Enum_MODE.verifyDigital
        Me.VerifyUserControl1.Name = "VerifyUserControl1"
        Me.VerifyUserControl1.Size = New System.Drawing.Size(720, 504)
        Me.VerifyUserControl1.TabIndex = 79
        '
        'cmdClear
        '
        Me.cmdClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdClear.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdClear.Image = CType(resources.GetObject("cmdClear.Image"), System.Drawing.Image)
        Me.cmdClear.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClear.Location = New System.Drawing.Point(12, 515)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(113, 32)
        Me.cmdClear.TabIndex = 76
        Me.cmdClear.Text = "Clear Readings..."
        Me.cmdClear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdClear.UseVisualStyleBackColor = True
        '
        'chkReadO0W1
        '
        Me.chkReadO0W1.AutoSize = True
        Me.chkReadO0W1.Checked = True
        Me.chkReadO0W1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkReadO0W1.Location = New System.Drawing.Point(24, 18)
        Me.chkReadO0W1.Name = "chkReadO0W1"
        Me.chkReadO0W1.Size = New System.Drawing.Size(141, 17)
        Me.chkReadO0W1.TabIndex = 82
        Me.chkReadO0W1.Text = "Read O0W1 (Hardware)"
        Me.chkReadO0W1.UseVisualStyleBackColor = True
        '
        'cmbCurveFitMethod
        '
        Me.cmbCurveFitMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCurveFitMethod.Enabled = False
        Me.cmbCurveFitMethod.FormattingEnabled = True
        Me.cmbCurveFitMethod.Location = New System.Drawing.Point(275, 17)
        Me.cmbCurveFitMethod.Name = "cmbCurveFitMethod"
        Me.cmbCurveFitMethod.Size = New System.Drawing.Size(188, 21)
        Me.cmbCurveFitMethod.TabIndex = 80
        Me.cmbCurveFitMethod.Visible = False
        '
        'cmbVerifyLoadType
        '
        Me.cmbVerifyLoadType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVerifyLoadType.FormattingEnabled = True
        Me.cmbVerifyLoadType.Items.AddRange(New Object() {"Compression", "Tension", "Universal (Compression -ve, Tension +ve)"})
        Me.cmbVerifyLoadType.Location = New System.Drawing.Point(786, 15)
        Me.cmbVerifyLoadType.Name = "cmbVerifyLoadType"
        Me.cmbVerifyLoadType.Size = New System.Drawing.Size(250, 21)
        Me.cmbVerifyLoadType.TabIndex = 77
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(727, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 13)
        Me.Label4.TabIndex = 76
        Me.Label4.Text = "Loading:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(746, 50)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(109, 37)
        Me.Label24.TabIndex = 73
        Me.Label24.Text = "Readings to average during verification:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNCalAverage
        '
        Me.txtNCalAverage.Location = New System.Drawing.Point(861, 57)
        Me.txtNCalAverage.Name = "txtNCalAverage"
        Me.txtNCalAverage.Size = New System.Drawing.Size(39, 20)
        Me.txtNCalAverage.TabIndex = 72
        Me.txtNCalAverage.Text = "100"
        '
        'cmdCopy
        '
        Me.cmdCopy.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdCopy.Image = CType(resources.GetObject("cmdCopy.Image"), System.Drawing.Image)
        Me.cmdCopy.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCopy.Location = New System.Drawing.Point(733, 105)
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Size = New System.Drawing.Size(186, 32)
        Me.cmdCopy.TabIndex = 34
        Me.cmdCopy.Text = "Copy Verification to Clipboard"
        Me.cmdCopy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCopy.UseVisualStyleBackColor = True
        '
        'tabBurn
        '
        Me.tabBurn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tabBurn.Controls.Add(Me.tabPageView)
        Me.tabBurn.Location = New System.Drawing.Point(726, 270)
        Me.tabBurn.Name = "tabBurn"
        Me.tabBurn.SelectedIndex = 0
        Me.tabBurn.Size = New System.Drawing.Size(399, 358)
        Me.tabBurn.TabIndex = 74
        '
        'tabPageView
        '
        Me.tabPageView.Controls.Add(Me.txtBurnt2)
        Me.tabPageView.Location = New System.Drawing.Point(4, 22)
        Me.tabPageView.Name = "tabPageView"
        Me.tabPageView.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPageView.Size = New System.Drawing.Size(391, 332)
        Me.tabPageView.TabIndex = 1
        Me.tabPageView.Text = "View Coefficients"
        Me.tabPageView.UseVisualStyleBackColor = True
        '
        'txtBurnt2
        '
        Me.txtBurnt2.BackColor = System.Drawing.SystemColors.Window
        Me.txtBurnt2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBurnt2.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBurnt2.Location = New System.Drawing.Point(3, 3)
        Me.txtBurnt2.Multiline = True
        Me.txtBurnt2.Name = "txtBurnt2"
        Me.txtBurnt2.ReadOnly = True
        Me.txtBurnt2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBurnt2.Size = New System.Drawing.Size(385, 326)
        Me.txtBurnt2.TabIndex = 37
        '
        'pnlSetup
        '
        Me.pnlSetup.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlSetup.Controls.Add(Me.cmdReconnect)
        Me.pnlSetup.Controls.Add(Me.lblFirmware)
        Me.pnlSetup.Controls.Add(Me.Label9)
        Me.pnlSetup.Controls.Add(Me.txtPrevCalibDate)
        Me.pnlSetup.Controls.Add(Me.cmdLoadLastCal)
        Me.pnlSetup.Controls.Add(Me.Label3)
        Me.pnlSetup.Controls.Add(Me.txtCapacity)
        Me.pnlSetup.Controls.Add(Me.cmbPort)
        Me.pnlSetup.Controls.Add(Me.Label6)
        Me.pnlSetup.Controls.Add(Me.Label8)
        Me.pnlSetup.Controls.Add(Me.Label7)
        Me.pnlSetup.Controls.Add(Me.txtSensorId)
        Me.pnlSetup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSetup.Location = New System.Drawing.Point(0, 0)
        Me.pnlSetup.Name = "pnlSetup"
        Me.pnlSetup.Size = New System.Drawing.Size(1137, 631)
        Me.pnlSetup.TabIndex = 32
        Me.pnlSetup.Visible = False
        '
        'cmdReconnect
        '
        Me.cmdReconnect.Image = My.Resources.Resources.refresh
        Me.cmdReconnect.Location = New System.Drawing.Point(276, 17)
        Me.cmdReconnect.Name = "cmdReconnect"
        Me.cmdReconnect.Size = New System.Drawing.Size(35, 32)
        Me.cmdReconnect.TabIndex = 133
        Me.cmdReconnect.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdReconnect.UseVisualStyleBackColor = True
        '
        'lblFirmware
        '
        Me.lblFirmware.AutoSize = True
        Me.lblFirmware.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFirmware.Location = New System.Drawing.Point(453, 27)
        Me.lblFirmware.Name = "lblFirmware"
        Me.lblFirmware.Size = New System.Drawing.Size(74, 13)
        Me.lblFirmware.TabIndex = 130
        Me.lblFirmware.Text = "<Unknown>"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(332, 27)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(113, 13)
        Me.Label9.TabIndex = 129
        Me.Label9.Text = "Firmware Compatibility:"
        '
        'txtPrevCalibDate
        '
        Me.txtPrevCalibDate.Location = New System.Drawing.Point(358, 175)
        Me.txtPrevCalibDate.Name = "txtPrevCalibDate"
        Me.txtPrevCalibDate.ReadOnly = True
        Me.txtPrevCalibDate.Size = New System.Drawing.Size(148, 20)
        Me.txtPrevCalibDate.TabIndex = 76
        '
        'cmdLoadLastCal
        '
        Me.cmdLoadLastCal.Enabled = False
        Me.cmdLoadLastCal.Image = CType(resources.GetObject("cmdLoadLastCal.Image"), System.Drawing.Image)
        Me.cmdLoadLastCal.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdLoadLastCal.Location = New System.Drawing.Point(121, 168)
        Me.cmdLoadLastCal.Name = "cmdLoadLastCal"
        Me.cmdLoadLastCal.Size = New System.Drawing.Size(231, 32)
        Me.cmdLoadLastCal.TabIndex = 74
        Me.cmdLoadLastCal.Text = "Load Last Calibration (Local File)..."
        Me.cmdLoadLastCal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdLoadLastCal.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(17, 128)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "Load Capacity:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtCapacity
        '
        Me.txtCapacity.BackColor = System.Drawing.SystemColors.Window
        Me.txtCapacity.Enabled = False
        Me.txtCapacity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCapacity.Location = New System.Drawing.Point(121, 124)
        Me.txtCapacity.MaxLength = 6
        Me.txtCapacity.Name = "txtCapacity"
        Me.txtCapacity.Size = New System.Drawing.Size(148, 20)
        Me.txtCapacity.TabIndex = 27
        '
        'cmbPort
        '
        Me.cmbPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPort.FormattingEnabled = True
        Me.cmbPort.Location = New System.Drawing.Point(121, 23)
        Me.cmbPort.Name = "cmbPort"
        Me.cmbPort.Size = New System.Drawing.Size(148, 21)
        Me.cmbPort.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(17, 27)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "COM Port:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(18, 167)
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
        Me.Label7.Location = New System.Drawing.Point(17, 78)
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
        Me.txtSensorId.Location = New System.Drawing.Point(121, 74)
        Me.txtSensorId.MaxLength = 15
        Me.txtSensorId.Name = "txtSensorId"
        Me.txtSensorId.Size = New System.Drawing.Size(148, 20)
        Me.txtSensorId.TabIndex = 12
        '
        'pnlCalibrate
        '
        Me.pnlCalibrate.BackColor = System.Drawing.Color.Chartreuse
        Me.pnlCalibrate.Controls.Add(Me.cmbLoadType)
        Me.pnlCalibrate.Controls.Add(Me.Label2)
        Me.pnlCalibrate.Controls.Add(Me.CalibrateUserControl1)
        Me.pnlCalibrate.Controls.Add(Me.dgvCalibrate)
        Me.pnlCalibrate.Controls.Add(Me.TabControl1)
        Me.pnlCalibrate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCalibrate.Location = New System.Drawing.Point(0, 0)
        Me.pnlCalibrate.Name = "pnlCalibrate"
        Me.pnlCalibrate.Size = New System.Drawing.Size(1137, 631)
        Me.pnlCalibrate.TabIndex = 32
        Me.pnlCalibrate.Visible = False
        '
        'cmbLoadType
        '
        Me.cmbLoadType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLoadType.Enabled = False
        Me.cmbLoadType.FormattingEnabled = True
        Me.cmbLoadType.Items.AddRange(New Object() {"Compression", "Tension", "Universal (Compression -ve, Tension +ve)"})
        Me.cmbLoadType.Location = New System.Drawing.Point(445, 12)
        Me.cmbLoadType.Name = "cmbLoadType"
        Me.cmbLoadType.Size = New System.Drawing.Size(250, 21)
        Me.cmbLoadType.TabIndex = 77
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(391, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 76
        Me.Label2.Text = "Loading:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CalibrateUserControl1
        '
        Me.CalibrateUserControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CalibrateUserControl1.Location = New System.Drawing.Point(0, 0)
        Me.CalibrateUserControl1.mode = LvMfgUserControls.calibrateUserControl.Enum_MODE.calibrateDigital
        Me.CalibrateUserControl1.Name = "CalibrateUserControl1"
        Me.CalibrateUserControl1.Size = New System.Drawing.Size(385, 595)
        Me.CalibrateUserControl1.TabIndex = 75
        '
        'dgvCalibrate
        '
        Me.dgvCalibrate.AllowUserToAddRows = False
        Me.dgvCalibrate.AllowUserToDeleteRows = False
        Me.dgvCalibrate.AllowUserToResizeColumns = False
        Me.dgvCalibrate.AllowUserToResizeRows = False
        Me.dgvCalibrate.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvCalibrate.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCalibrate.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvCalibrate.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCalibrate.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvCalibrate.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvCalibrate.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvCalibrate.Enabled = False
        Me.dgvCalibrate.Location = New System.Drawing.Point(398, 48)
        Me.dgvCalibrate.MaximumSize = New System.Drawing.Size(465, 159)
        Me.dgvCalibrate.MultiSelect = False
        Me.dgvCalibrate.Name = "dgvCalibrate"
        Me.dgvCalibrate.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCalibrate.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvCalibrate.RowHeadersVisible = False
        Me.dgvCalibrate.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgvCalibrate.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvCalibrate.ShowEditingIcon = False
        Me.dgvCalibrate.Size = New System.Drawing.Size(465, 159)
        Me.dgvCalibrate.TabIndex = 22
        Me.dgvCalibrate.TabStop = False
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn1.HeaderText = "Coefficient"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 102
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn2.HeaderText = "Two-Point Fit"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Visible = False
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn3.HeaderText = "Linear Fit"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 90
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn4.HeaderText = "Quadratic Fit"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 105
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn5.HeaderText = "Cubic Fit"
        Me.DataGridViewTextBoxColumn5.MinimumWidth = 120
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 120
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn6.HeaderText = "."
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(394, 228)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(686, 393)
        Me.TabControl1.TabIndex = 74
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txtBurnt1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(678, 367)
        Me.TabPage1.TabIndex = 1
        Me.TabPage1.Text = "View Burnt Parameters"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'txtBurnt1
        '
        Me.txtBurnt1.BackColor = System.Drawing.SystemColors.Window
        Me.txtBurnt1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBurnt1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBurnt1.Location = New System.Drawing.Point(3, 3)
        Me.txtBurnt1.Multiline = True
        Me.txtBurnt1.Name = "txtBurnt1"
        Me.txtBurnt1.ReadOnly = True
        Me.txtBurnt1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBurnt1.Size = New System.Drawing.Size(672, 361)
        Me.txtBurnt1.TabIndex = 37
        '
        'chkAutoDetect
        '
        Me.chkAutoDetect.Location = New System.Drawing.Point(0, 0)
        Me.chkAutoDetect.Name = "chkAutoDetect"
        Me.chkAutoDetect.Size = New System.Drawing.Size(104, 24)
        Me.chkAutoDetect.TabIndex = 0
        '
        'cmdStartAutoRead
        '
        Me.cmdStartAutoRead.Location = New System.Drawing.Point(0, 0)
        Me.cmdStartAutoRead.Name = "cmdStartAutoRead"
        Me.cmdStartAutoRead.Size = New System.Drawing.Size(75, 23)
        Me.cmdStartAutoRead.TabIndex = 0
        '
        'cmdAutoTimings
        '
        Me.cmdAutoTimings.Location = New System.Drawing.Point(0, 0)
        Me.cmdAutoTimings.Name = "cmdAutoTimings"
        Me.cmdAutoTimings.Size = New System.Drawing.Size(75, 23)
        Me.cmdAutoTimings.TabIndex = 0
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Red
        Me.Label22.Location = New System.Drawing.Point(352, 22)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(148, 52)
        Me.Label22.TabIndex = 10
        Me.Label22.Text = "Read Instron Voltages again if you have restarted or recalibrated the Instron."
        '
        'txtLoad0
        '
        Me.txtLoad0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLoad0.Location = New System.Drawing.Point(97, 19)
        Me.txtLoad0.Name = "txtLoad0"
        Me.txtLoad0.Size = New System.Drawing.Size(54, 20)
        Me.txtLoad0.TabIndex = 5
        Me.txtLoad0.Text = "0"
        Me.txtLoad0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdReadVolt0
        '
        Me.cmdReadVolt0.Location = New System.Drawing.Point(256, 11)
        Me.cmdReadVolt0.Name = "cmdReadVolt0"
        Me.cmdReadVolt0.Size = New System.Drawing.Size(84, 34)
        Me.cmdReadVolt0.TabIndex = 2
        Me.cmdReadVolt0.Text = "Read Voltage"
        Me.cmdReadVolt0.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(10, 22)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(59, 13)
        Me.Label19.TabIndex = 3
        Me.Label19.Text = "Zero Load:"
        '
        'txtVoltFS
        '
        Me.txtVoltFS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVoltFS.Location = New System.Drawing.Point(158, 54)
        Me.txtVoltFS.Name = "txtVoltFS"
        Me.txtVoltFS.ReadOnly = True
        Me.txtVoltFS.Size = New System.Drawing.Size(93, 20)
        Me.txtVoltFS.TabIndex = 9
        Me.txtVoltFS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(10, 57)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(83, 13)
        Me.Label20.TabIndex = 4
        Me.Label20.Text = "Full Scale Load:"
        '
        'txtVolt0
        '
        Me.txtVolt0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVolt0.Location = New System.Drawing.Point(157, 19)
        Me.txtVolt0.Name = "txtVolt0"
        Me.txtVolt0.ReadOnly = True
        Me.txtVolt0.Size = New System.Drawing.Size(93, 20)
        Me.txtVolt0.TabIndex = 8
        Me.txtVolt0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLoadFS
        '
        Me.txtLoadFS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLoadFS.Location = New System.Drawing.Point(98, 54)
        Me.txtLoadFS.Name = "txtLoadFS"
        Me.txtLoadFS.Size = New System.Drawing.Size(54, 20)
        Me.txtLoadFS.TabIndex = 6
        Me.txtLoadFS.Text = "100"
        Me.txtLoadFS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdReadVoltageFS
        '
        Me.cmdReadVoltageFS.Location = New System.Drawing.Point(256, 49)
        Me.cmdReadVoltageFS.Name = "cmdReadVoltageFS"
        Me.cmdReadVoltageFS.Size = New System.Drawing.Size(84, 34)
        Me.cmdReadVoltageFS.TabIndex = 7
        Me.cmdReadVoltageFS.Text = "Read Voltage"
        Me.cmdReadVoltageFS.UseVisualStyleBackColor = True
        '
        'frmVerifyDigitalSensor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1160, 739)
        Me.Controls.Add(Me.pnlSDI)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmVerifyDigitalSensor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Verify Sensor"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.pnlSDI.ResumeLayout(False)
        Me.pnlVerify.ResumeLayout(False)
        Me.pnlVerify.PerformLayout()
        Me.pnlReadings.ResumeLayout(False)
        Me.tabBurn.ResumeLayout(False)
        Me.tabPageView.ResumeLayout(False)
        Me.tabPageView.PerformLayout()
        Me.pnlSetup.ResumeLayout(False)
        Me.pnlSetup.PerformLayout()
        Me.pnlCalibrate.ResumeLayout(False)
        Me.pnlCalibrate.PerformLayout()
        CType(Me.dgvCalibrate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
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
    Friend WithEvents pnlVerify As System.Windows.Forms.Panel
    Friend WithEvents pnlSetup As System.Windows.Forms.Panel
    Friend WithEvents cmbPort As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtSensorId As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCapacity As System.Windows.Forms.TextBox
    Friend WithEvents cmdCopy As System.Windows.Forms.Button
    Friend WithEvents txtLoad0 As System.Windows.Forms.TextBox
    Friend WithEvents cmdReadVolt0 As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtVoltFS As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtVolt0 As System.Windows.Forms.TextBox
    Friend WithEvents txtLoadFS As System.Windows.Forms.TextBox
    Friend WithEvents cmdReadVoltageFS As System.Windows.Forms.Button
    Friend WithEvents cmdOptions As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuEditIniFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtNCalAverage As LvNumericTextBox.LvNumericTextBox
    Friend WithEvents tabBurn As System.Windows.Forms.TabControl
    Friend WithEvents tabPageView As System.Windows.Forms.TabPage
    Friend WithEvents txtBurnt2 As System.Windows.Forms.TextBox
    Friend WithEvents cmbVerifyLoadType As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdLoadLastCal As System.Windows.Forms.Button
    Friend WithEvents cmbCurveFitMethod As System.Windows.Forms.ComboBox
    Friend WithEvents cmdViewCalibration As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pnlCalibrate As System.Windows.Forms.Panel
    Friend WithEvents cmbLoadType As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CalibrateUserControl1 As LvMfgUserControls.calibrateUserControl
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents txtBurnt1 As System.Windows.Forms.TextBox
    Friend WithEvents dgvCalibrate As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtPrevCalibDate As System.Windows.Forms.TextBox
    Friend WithEvents chkReadO0W1 As System.Windows.Forms.CheckBox
    Friend WithEvents pnlReadings As System.Windows.Forms.Panel
    Friend WithEvents VerifyUserControl1 As LvMfgUserControls.calibrateUserControl
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents lblFirmware As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblNoCal As System.Windows.Forms.Label
    Friend WithEvents chkAutoDetect As System.Windows.Forms.CheckBox
    Friend WithEvents cmdStartAutoRead As System.Windows.Forms.Button
    Friend WithEvents cmdAutoTimings As System.Windows.Forms.Button
    Friend WithEvents cmdVerify As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdRunCal As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdReconnect As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
