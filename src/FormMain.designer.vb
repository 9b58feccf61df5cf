<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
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
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.Tabs = New System.Windows.Forms.TabControl()
        Me.tabStatus = New System.Windows.Forms.TabPage()
        Me.SplitterStatus = New System.Windows.Forms.SplitContainer()
        Me.GridConnections = New System.Windows.Forms.DataGridView()
        Me.colLocID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colConnected = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIncoming = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOutgoing = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GridStats = New System.Windows.Forms.DataGridView()
        Me.ColStatDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColJobsIn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColBytesIn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColJobsOut = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColBytesOut = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabConfig = New System.Windows.Forms.TabPage()
        Me.chkClientSecure = New System.Windows.Forms.CheckBox()
        Me.txtClientPort = New System.Windows.Forms.TextBox()
        Me.lblClientPort = New System.Windows.Forms.Label()
        Me.linkServerINI = New System.Windows.Forms.LinkLabel()
        Me.chkHttpdSecure = New System.Windows.Forms.CheckBox()
        Me.txtHttpdPort = New System.Windows.Forms.TextBox()
        Me.lblHttpdPort = New System.Windows.Forms.Label()
        Me.btnSaveConfig = New System.Windows.Forms.Button()
        Me.tabLicense = New System.Windows.Forms.TabPage()
        Me.SplitterLicense = New System.Windows.Forms.SplitContainer()
        Me.grpLicenseDemo = New System.Windows.Forms.GroupBox()
        Me.grpLicDemoManual = New System.Windows.Forms.GroupBox()
        Me.btnLicManualDemo = New System.Windows.Forms.Button()
        Me.txtLicDemoK2 = New System.Windows.Forms.TextBox()
        Me.txtLicDemoK1 = New System.Windows.Forms.TextBox()
        Me.lblLicDemoK2 = New System.Windows.Forms.Label()
        Me.lblLicDemoK1 = New System.Windows.Forms.Label()
        Me.btnLicAutoDemo = New System.Windows.Forms.Button()
        Me.grpLicenseLive = New System.Windows.Forms.GroupBox()
        Me.grpLicLiveManual = New System.Windows.Forms.GroupBox()
        Me.btnLicLiveManual = New System.Windows.Forms.Button()
        Me.txtLicLiveK3 = New System.Windows.Forms.TextBox()
        Me.txtLicLiveK2 = New System.Windows.Forms.TextBox()
        Me.txtLicLiveK1 = New System.Windows.Forms.TextBox()
        Me.lblLicLiveK3 = New System.Windows.Forms.Label()
        Me.lblLicLiveK2 = New System.Windows.Forms.Label()
        Me.lblLicLiveK1 = New System.Windows.Forms.Label()
        Me.btnLicTemp = New System.Windows.Forms.Button()
        Me.btnLicPerm = New System.Windows.Forms.Button()
        Me.txtPIN = New System.Windows.Forms.TextBox()
        Me.txtSN = New System.Windows.Forms.TextBox()
        Me.lblPIN = New System.Windows.Forms.Label()
        Me.lblSN = New System.Windows.Forms.Label()
        Me.txtMachineClass = New System.Windows.Forms.TextBox()
        Me.lblMachineClass = New System.Windows.Forms.Label()
        Me.txtSystemID = New System.Windows.Forms.TextBox()
        Me.lblSystemID = New System.Windows.Forms.Label()
        Me.Toolbar = New System.Windows.Forms.ToolStrip()
        Me.btnStart = New System.Windows.Forms.ToolStripButton()
        Me.btnStop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnServiceInstall = New System.Windows.Forms.ToolStripButton()
        Me.btnServiceUninstall = New System.Windows.Forms.ToolStripButton()
        Me.btnHelp = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnBrowseServer = New System.Windows.Forms.ToolStripButton()
        Me.btnManual = New System.Windows.Forms.ToolStripButton()
        Me.TimerStatus = New System.Windows.Forms.Timer(Me.components)
        Me.Tabs.SuspendLayout()
        Me.tabStatus.SuspendLayout()
        Me.SplitterStatus.Panel1.SuspendLayout()
        Me.SplitterStatus.Panel2.SuspendLayout()
        Me.SplitterStatus.SuspendLayout()
        CType(Me.GridConnections, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridStats, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabConfig.SuspendLayout()
        Me.tabLicense.SuspendLayout()
        Me.SplitterLicense.Panel1.SuspendLayout()
        Me.SplitterLicense.Panel2.SuspendLayout()
        Me.SplitterLicense.SuspendLayout()
        Me.grpLicenseDemo.SuspendLayout()
        Me.grpLicDemoManual.SuspendLayout()
        Me.grpLicenseLive.SuspendLayout()
        Me.grpLicLiveManual.SuspendLayout()
        Me.Toolbar.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tabs
        '
        Me.Tabs.Controls.Add(Me.tabStatus)
        Me.Tabs.Controls.Add(Me.tabConfig)
        Me.Tabs.Controls.Add(Me.tabLicense)
        Me.Tabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tabs.Location = New System.Drawing.Point(0, 25)
        Me.Tabs.Name = "Tabs"
        Me.Tabs.SelectedIndex = 0
        Me.Tabs.Size = New System.Drawing.Size(667, 343)
        Me.Tabs.TabIndex = 0
        '
        'tabStatus
        '
        Me.tabStatus.Controls.Add(Me.SplitterStatus)
        Me.tabStatus.Location = New System.Drawing.Point(4, 22)
        Me.tabStatus.Name = "tabStatus"
        Me.tabStatus.Padding = New System.Windows.Forms.Padding(3)
        Me.tabStatus.Size = New System.Drawing.Size(659, 317)
        Me.tabStatus.TabIndex = 0
        Me.tabStatus.Text = "tabStatus"
        Me.tabStatus.UseVisualStyleBackColor = True
        '
        'SplitterStatus
        '
        Me.SplitterStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterStatus.Location = New System.Drawing.Point(3, 3)
        Me.SplitterStatus.Name = "SplitterStatus"
        Me.SplitterStatus.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitterStatus.Panel1
        '
        Me.SplitterStatus.Panel1.Controls.Add(Me.GridConnections)
        '
        'SplitterStatus.Panel2
        '
        Me.SplitterStatus.Panel2.Controls.Add(Me.GridStats)
        Me.SplitterStatus.Size = New System.Drawing.Size(653, 311)
        Me.SplitterStatus.SplitterDistance = 200
        Me.SplitterStatus.TabIndex = 1
        '
        'GridConnections
        '
        Me.GridConnections.AllowUserToAddRows = False
        Me.GridConnections.AllowUserToDeleteRows = False
        Me.GridConnections.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridConnections.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.GridConnections.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridConnections.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colLocID, Me.colAddress, Me.colConnected, Me.colIncoming, Me.colOutgoing})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GridConnections.DefaultCellStyle = DataGridViewCellStyle1
        Me.GridConnections.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridConnections.Location = New System.Drawing.Point(0, 0)
        Me.GridConnections.Name = "GridConnections"
        Me.GridConnections.ReadOnly = True
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridConnections.RowHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.GridConnections.RowHeadersVisible = False
        Me.GridConnections.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridConnections.Size = New System.Drawing.Size(653, 200)
        Me.GridConnections.TabIndex = 1
        '
        'colLocID
        '
        Me.colLocID.HeaderText = "colLocID"
        Me.colLocID.Name = "colLocID"
        Me.colLocID.ReadOnly = True
        Me.colLocID.Width = 73
        '
        'colAddress
        '
        Me.colAddress.HeaderText = "colAddress"
        Me.colAddress.Name = "colAddress"
        Me.colAddress.ReadOnly = True
        Me.colAddress.Width = 82
        '
        'colConnected
        '
        Me.colConnected.HeaderText = "colConnected"
        Me.colConnected.Name = "colConnected"
        Me.colConnected.ReadOnly = True
        Me.colConnected.Width = 96
        '
        'colIncoming
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N0"
        DataGridViewCellStyle11.NullValue = Nothing
        Me.colIncoming.DefaultCellStyle = DataGridViewCellStyle11
        Me.colIncoming.HeaderText = "colIncoming"
        Me.colIncoming.Name = "colIncoming"
        Me.colIncoming.ReadOnly = True
        Me.colIncoming.Width = 87
        '
        'colOutgoing
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N0"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.colOutgoing.DefaultCellStyle = DataGridViewCellStyle5
        Me.colOutgoing.HeaderText = "colOutgoing"
        Me.colOutgoing.Name = "colOutgoing"
        Me.colOutgoing.ReadOnly = True
        Me.colOutgoing.Width = 87
        '
        'GridStats
        '
        Me.GridStats.AllowUserToAddRows = False
        Me.GridStats.AllowUserToDeleteRows = False
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridStats.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.GridStats.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridStats.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColStatDate, Me.ColJobsIn, Me.ColBytesIn, Me.ColJobsOut, Me.ColBytesOut})
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GridStats.DefaultCellStyle = DataGridViewCellStyle12
        Me.GridStats.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridStats.Location = New System.Drawing.Point(0, 0)
        Me.GridStats.Name = "GridStats"
        Me.GridStats.ReadOnly = True
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridStats.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.GridStats.RowHeadersVisible = False
        Me.GridStats.Size = New System.Drawing.Size(653, 107)
        Me.GridStats.TabIndex = 0
        '
        'ColStatDate
        '
        DataGridViewCellStyle3.Format = "d"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.ColStatDate.DefaultCellStyle = DataGridViewCellStyle3
        Me.ColStatDate.HeaderText = "ColStatDate"
        Me.ColStatDate.Name = "ColStatDate"
        Me.ColStatDate.ReadOnly = True
        '
        'ColJobsIn
        '
        DataGridViewCellStyle13.Format = "N0"
        DataGridViewCellStyle13.NullValue = Nothing
        Me.ColJobsIn.DefaultCellStyle = DataGridViewCellStyle13
        Me.ColJobsIn.HeaderText = "ColJobsIn"
        Me.ColJobsIn.Name = "ColJobsIn"
        Me.ColJobsIn.ReadOnly = True
        '
        'ColBytesIn
        '
        DataGridViewCellStyle7.Format = "N0"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.ColBytesIn.DefaultCellStyle = DataGridViewCellStyle7
        Me.ColBytesIn.HeaderText = "ColBytesIn"
        Me.ColBytesIn.Name = "ColBytesIn"
        Me.ColBytesIn.ReadOnly = True
        '
        'ColJobsOut
        '
        DataGridViewCellStyle4.Format = "N0"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.ColJobsOut.DefaultCellStyle = DataGridViewCellStyle4
        Me.ColJobsOut.HeaderText = "ColJobsOut"
        Me.ColJobsOut.Name = "ColJobsOut"
        Me.ColJobsOut.ReadOnly = True
        '
        'ColBytesOut
        '
        DataGridViewCellStyle8.Format = "N0"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.ColBytesOut.DefaultCellStyle = DataGridViewCellStyle8
        Me.ColBytesOut.HeaderText = "ColBytesOut"
        Me.ColBytesOut.Name = "ColBytesOut"
        Me.ColBytesOut.ReadOnly = True
        '
        'tabConfig
        '
        Me.tabConfig.Controls.Add(Me.chkClientSecure)
        Me.tabConfig.Controls.Add(Me.txtClientPort)
        Me.tabConfig.Controls.Add(Me.lblClientPort)
        Me.tabConfig.Controls.Add(Me.linkServerINI)
        Me.tabConfig.Controls.Add(Me.chkHttpdSecure)
        Me.tabConfig.Controls.Add(Me.txtHttpdPort)
        Me.tabConfig.Controls.Add(Me.lblHttpdPort)
        Me.tabConfig.Controls.Add(Me.btnSaveConfig)
        Me.tabConfig.Location = New System.Drawing.Point(4, 22)
        Me.tabConfig.Name = "tabConfig"
        Me.tabConfig.Size = New System.Drawing.Size(659, 317)
        Me.tabConfig.TabIndex = 2
        Me.tabConfig.Text = "tabConfig"
        Me.tabConfig.UseVisualStyleBackColor = True
        '
        'chkClientSecure
        '
        Me.chkClientSecure.AutoSize = True
        Me.chkClientSecure.Location = New System.Drawing.Point(84, 44)
        Me.chkClientSecure.Name = "chkClientSecure"
        Me.chkClientSecure.Size = New System.Drawing.Size(104, 17)
        Me.chkClientSecure.TabIndex = 5
        Me.chkClientSecure.Text = "chkClientSecure"
        Me.chkClientSecure.UseVisualStyleBackColor = True
        '
        'txtClientPort
        '
        Me.txtClientPort.Location = New System.Drawing.Point(83, 18)
        Me.txtClientPort.Name = "txtClientPort"
        Me.txtClientPort.Size = New System.Drawing.Size(71, 20)
        Me.txtClientPort.TabIndex = 4
        '
        'lblClientPort
        '
        Me.lblClientPort.AutoSize = True
        Me.lblClientPort.Location = New System.Drawing.Point(11, 20)
        Me.lblClientPort.Name = "lblClientPort"
        Me.lblClientPort.Size = New System.Drawing.Size(62, 13)
        Me.lblClientPort.TabIndex = 7
        Me.lblClientPort.Text = "lblClientPort"
        '
        'linkServerINI
        '
        Me.linkServerINI.AutoSize = True
        Me.linkServerINI.Location = New System.Drawing.Point(81, 135)
        Me.linkServerINI.Name = "linkServerINI"
        Me.linkServerINI.Size = New System.Drawing.Size(68, 13)
        Me.linkServerINI.TabIndex = 8
        Me.linkServerINI.TabStop = True
        Me.linkServerINI.Text = "linkServerINI"
        '
        'chkHttpdSecure
        '
        Me.chkHttpdSecure.AutoSize = True
        Me.chkHttpdSecure.Location = New System.Drawing.Point(83, 102)
        Me.chkHttpdSecure.Name = "chkHttpdSecure"
        Me.chkHttpdSecure.Size = New System.Drawing.Size(104, 17)
        Me.chkHttpdSecure.TabIndex = 7
        Me.chkHttpdSecure.Text = "chkHttpdSecure"
        Me.chkHttpdSecure.UseVisualStyleBackColor = True
        '
        'txtHttpdPort
        '
        Me.txtHttpdPort.Location = New System.Drawing.Point(83, 76)
        Me.txtHttpdPort.Name = "txtHttpdPort"
        Me.txtHttpdPort.Size = New System.Drawing.Size(71, 20)
        Me.txtHttpdPort.TabIndex = 6
        '
        'lblHttpdPort
        '
        Me.lblHttpdPort.AutoSize = True
        Me.lblHttpdPort.Location = New System.Drawing.Point(8, 76)
        Me.lblHttpdPort.Name = "lblHttpdPort"
        Me.lblHttpdPort.Size = New System.Drawing.Size(62, 13)
        Me.lblHttpdPort.TabIndex = 3
        Me.lblHttpdPort.Text = "lblHttpdPort"
        '
        'btnSaveConfig
        '
        Me.btnSaveConfig.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveConfig.Location = New System.Drawing.Point(554, 14)
        Me.btnSaveConfig.Name = "btnSaveConfig"
        Me.btnSaveConfig.Size = New System.Drawing.Size(97, 26)
        Me.btnSaveConfig.TabIndex = 9
        Me.btnSaveConfig.Text = "btnSaveConfig"
        Me.btnSaveConfig.UseVisualStyleBackColor = True
        '
        'tabLicense
        '
        Me.tabLicense.Controls.Add(Me.SplitterLicense)
        Me.tabLicense.Location = New System.Drawing.Point(4, 22)
        Me.tabLicense.Name = "tabLicense"
        Me.tabLicense.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLicense.Size = New System.Drawing.Size(659, 317)
        Me.tabLicense.TabIndex = 1
        Me.tabLicense.Text = "tabLicense"
        Me.tabLicense.UseVisualStyleBackColor = True
        '
        'SplitterLicense
        '
        Me.SplitterLicense.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterLicense.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitterLicense.Location = New System.Drawing.Point(3, 3)
        Me.SplitterLicense.Name = "SplitterLicense"
        '
        'SplitterLicense.Panel1
        '
        Me.SplitterLicense.Panel1.Controls.Add(Me.grpLicenseDemo)
        Me.SplitterLicense.Panel1MinSize = 240
        '
        'SplitterLicense.Panel2
        '
        Me.SplitterLicense.Panel2.Controls.Add(Me.grpLicenseLive)
        Me.SplitterLicense.Size = New System.Drawing.Size(653, 311)
        Me.SplitterLicense.SplitterDistance = 240
        Me.SplitterLicense.TabIndex = 0
        '
        'grpLicenseDemo
        '
        Me.grpLicenseDemo.Controls.Add(Me.grpLicDemoManual)
        Me.grpLicenseDemo.Controls.Add(Me.btnLicAutoDemo)
        Me.grpLicenseDemo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpLicenseDemo.Location = New System.Drawing.Point(0, 0)
        Me.grpLicenseDemo.Name = "grpLicenseDemo"
        Me.grpLicenseDemo.Size = New System.Drawing.Size(240, 311)
        Me.grpLicenseDemo.TabIndex = 0
        Me.grpLicenseDemo.TabStop = False
        Me.grpLicenseDemo.Text = "grpLicenseDemo"
        '
        'grpLicDemoManual
        '
        Me.grpLicDemoManual.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpLicDemoManual.Controls.Add(Me.btnLicManualDemo)
        Me.grpLicDemoManual.Controls.Add(Me.txtLicDemoK2)
        Me.grpLicDemoManual.Controls.Add(Me.txtLicDemoK1)
        Me.grpLicDemoManual.Controls.Add(Me.lblLicDemoK2)
        Me.grpLicDemoManual.Controls.Add(Me.lblLicDemoK1)
        Me.grpLicDemoManual.Location = New System.Drawing.Point(6, 69)
        Me.grpLicDemoManual.Name = "grpLicDemoManual"
        Me.grpLicDemoManual.Size = New System.Drawing.Size(228, 236)
        Me.grpLicDemoManual.TabIndex = 6
        Me.grpLicDemoManual.TabStop = False
        Me.grpLicDemoManual.Text = "grpLicDemoManual"
        '
        'btnLicManualDemo
        '
        Me.btnLicManualDemo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLicManualDemo.Location = New System.Drawing.Point(6, 133)
        Me.btnLicManualDemo.Name = "btnLicManualDemo"
        Me.btnLicManualDemo.Size = New System.Drawing.Size(211, 25)
        Me.btnLicManualDemo.TabIndex = 3
        Me.btnLicManualDemo.Text = "btnLicManualDemo"
        Me.btnLicManualDemo.UseVisualStyleBackColor = True
        '
        'txtLicDemoK2
        '
        Me.txtLicDemoK2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLicDemoK2.Location = New System.Drawing.Point(6, 89)
        Me.txtLicDemoK2.Name = "txtLicDemoK2"
        Me.txtLicDemoK2.Size = New System.Drawing.Size(211, 20)
        Me.txtLicDemoK2.TabIndex = 2
        '
        'txtLicDemoK1
        '
        Me.txtLicDemoK1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLicDemoK1.Location = New System.Drawing.Point(6, 41)
        Me.txtLicDemoK1.Name = "txtLicDemoK1"
        Me.txtLicDemoK1.Size = New System.Drawing.Size(211, 20)
        Me.txtLicDemoK1.TabIndex = 1
        '
        'lblLicDemoK2
        '
        Me.lblLicDemoK2.AutoSize = True
        Me.lblLicDemoK2.Location = New System.Drawing.Point(6, 73)
        Me.lblLicDemoK2.Name = "lblLicDemoK2"
        Me.lblLicDemoK2.Size = New System.Drawing.Size(72, 13)
        Me.lblLicDemoK2.TabIndex = 7
        Me.lblLicDemoK2.Text = "lblLicDemoK2"
        '
        'lblLicDemoK1
        '
        Me.lblLicDemoK1.AutoSize = True
        Me.lblLicDemoK1.Location = New System.Drawing.Point(6, 25)
        Me.lblLicDemoK1.Name = "lblLicDemoK1"
        Me.lblLicDemoK1.Size = New System.Drawing.Size(72, 13)
        Me.lblLicDemoK1.TabIndex = 6
        Me.lblLicDemoK1.Text = "lblLicDemoK1"
        '
        'btnLicAutoDemo
        '
        Me.btnLicAutoDemo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLicAutoDemo.Location = New System.Drawing.Point(12, 27)
        Me.btnLicAutoDemo.Name = "btnLicAutoDemo"
        Me.btnLicAutoDemo.Size = New System.Drawing.Size(212, 25)
        Me.btnLicAutoDemo.TabIndex = 0
        Me.btnLicAutoDemo.Text = "btnLicAutoDemo"
        Me.btnLicAutoDemo.UseVisualStyleBackColor = True
        '
        'grpLicenseLive
        '
        Me.grpLicenseLive.Controls.Add(Me.grpLicLiveManual)
        Me.grpLicenseLive.Controls.Add(Me.btnLicTemp)
        Me.grpLicenseLive.Controls.Add(Me.btnLicPerm)
        Me.grpLicenseLive.Controls.Add(Me.txtPIN)
        Me.grpLicenseLive.Controls.Add(Me.txtSN)
        Me.grpLicenseLive.Controls.Add(Me.lblPIN)
        Me.grpLicenseLive.Controls.Add(Me.lblSN)
        Me.grpLicenseLive.Controls.Add(Me.txtMachineClass)
        Me.grpLicenseLive.Controls.Add(Me.lblMachineClass)
        Me.grpLicenseLive.Controls.Add(Me.txtSystemID)
        Me.grpLicenseLive.Controls.Add(Me.lblSystemID)
        Me.grpLicenseLive.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpLicenseLive.Location = New System.Drawing.Point(0, 0)
        Me.grpLicenseLive.Name = "grpLicenseLive"
        Me.grpLicenseLive.Size = New System.Drawing.Size(409, 311)
        Me.grpLicenseLive.TabIndex = 0
        Me.grpLicenseLive.TabStop = False
        Me.grpLicenseLive.Text = "grpLicenseLive"
        '
        'grpLicLiveManual
        '
        Me.grpLicLiveManual.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpLicLiveManual.Controls.Add(Me.btnLicLiveManual)
        Me.grpLicLiveManual.Controls.Add(Me.txtLicLiveK3)
        Me.grpLicLiveManual.Controls.Add(Me.txtLicLiveK2)
        Me.grpLicLiveManual.Controls.Add(Me.txtLicLiveK1)
        Me.grpLicLiveManual.Controls.Add(Me.lblLicLiveK3)
        Me.grpLicLiveManual.Controls.Add(Me.lblLicLiveK2)
        Me.grpLicLiveManual.Controls.Add(Me.lblLicLiveK1)
        Me.grpLicLiveManual.Location = New System.Drawing.Point(9, 125)
        Me.grpLicLiveManual.Name = "grpLicLiveManual"
        Me.grpLicLiveManual.Size = New System.Drawing.Size(389, 179)
        Me.grpLicLiveManual.TabIndex = 10
        Me.grpLicLiveManual.TabStop = False
        Me.grpLicLiveManual.Text = "grpLicLiveManual"
        '
        'btnLicLiveManual
        '
        Me.btnLicLiveManual.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLicLiveManual.Location = New System.Drawing.Point(272, 44)
        Me.btnLicLiveManual.Name = "btnLicLiveManual"
        Me.btnLicLiveManual.Size = New System.Drawing.Size(111, 25)
        Me.btnLicLiveManual.TabIndex = 11
        Me.btnLicLiveManual.Text = "btnLicLiveManual"
        Me.btnLicLiveManual.UseVisualStyleBackColor = True
        '
        'txtLicLiveK3
        '
        Me.txtLicLiveK3.Location = New System.Drawing.Point(6, 142)
        Me.txtLicLiveK3.Name = "txtLicLiveK3"
        Me.txtLicLiveK3.Size = New System.Drawing.Size(222, 20)
        Me.txtLicLiveK3.TabIndex = 10
        '
        'txtLicLiveK2
        '
        Me.txtLicLiveK2.Location = New System.Drawing.Point(6, 93)
        Me.txtLicLiveK2.Name = "txtLicLiveK2"
        Me.txtLicLiveK2.Size = New System.Drawing.Size(222, 20)
        Me.txtLicLiveK2.TabIndex = 9
        '
        'txtLicLiveK1
        '
        Me.txtLicLiveK1.Location = New System.Drawing.Point(6, 44)
        Me.txtLicLiveK1.Name = "txtLicLiveK1"
        Me.txtLicLiveK1.Size = New System.Drawing.Size(222, 20)
        Me.txtLicLiveK1.TabIndex = 8
        '
        'lblLicLiveK3
        '
        Me.lblLicLiveK3.AutoSize = True
        Me.lblLicLiveK3.Location = New System.Drawing.Point(6, 126)
        Me.lblLicLiveK3.Name = "lblLicLiveK3"
        Me.lblLicLiveK3.Size = New System.Drawing.Size(64, 13)
        Me.lblLicLiveK3.TabIndex = 9
        Me.lblLicLiveK3.Text = "lblLicLiveK3"
        Me.lblLicLiveK3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblLicLiveK2
        '
        Me.lblLicLiveK2.AutoSize = True
        Me.lblLicLiveK2.Location = New System.Drawing.Point(6, 77)
        Me.lblLicLiveK2.Name = "lblLicLiveK2"
        Me.lblLicLiveK2.Size = New System.Drawing.Size(64, 13)
        Me.lblLicLiveK2.TabIndex = 8
        Me.lblLicLiveK2.Text = "lblLicLiveK2"
        '
        'lblLicLiveK1
        '
        Me.lblLicLiveK1.AutoSize = True
        Me.lblLicLiveK1.Location = New System.Drawing.Point(6, 28)
        Me.lblLicLiveK1.Name = "lblLicLiveK1"
        Me.lblLicLiveK1.Size = New System.Drawing.Size(64, 13)
        Me.lblLicLiveK1.TabIndex = 7
        Me.lblLicLiveK1.Text = "lblLicLiveK1"
        '
        'btnLicTemp
        '
        Me.btnLicTemp.Location = New System.Drawing.Point(106, 85)
        Me.btnLicTemp.Name = "btnLicTemp"
        Me.btnLicTemp.Size = New System.Drawing.Size(131, 25)
        Me.btnLicTemp.TabIndex = 7
        Me.btnLicTemp.Text = "btnLicTemp"
        Me.btnLicTemp.UseVisualStyleBackColor = True
        '
        'btnLicPerm
        '
        Me.btnLicPerm.Location = New System.Drawing.Point(106, 38)
        Me.btnLicPerm.Name = "btnLicPerm"
        Me.btnLicPerm.Size = New System.Drawing.Size(131, 25)
        Me.btnLicPerm.TabIndex = 6
        Me.btnLicPerm.Text = "btnLicPerm"
        Me.btnLicPerm.UseVisualStyleBackColor = True
        '
        'txtPIN
        '
        Me.txtPIN.Location = New System.Drawing.Point(9, 85)
        Me.txtPIN.Name = "txtPIN"
        Me.txtPIN.Size = New System.Drawing.Size(43, 20)
        Me.txtPIN.TabIndex = 5
        '
        'txtSN
        '
        Me.txtSN.Location = New System.Drawing.Point(9, 38)
        Me.txtSN.Name = "txtSN"
        Me.txtSN.Size = New System.Drawing.Size(91, 20)
        Me.txtSN.TabIndex = 4
        '
        'lblPIN
        '
        Me.lblPIN.AutoSize = True
        Me.lblPIN.Location = New System.Drawing.Point(6, 69)
        Me.lblPIN.Name = "lblPIN"
        Me.lblPIN.Size = New System.Drawing.Size(35, 13)
        Me.lblPIN.TabIndex = 5
        Me.lblPIN.Text = "lblPIN"
        '
        'lblSN
        '
        Me.lblSN.AutoSize = True
        Me.lblSN.Location = New System.Drawing.Point(9, 19)
        Me.lblSN.Name = "lblSN"
        Me.lblSN.Size = New System.Drawing.Size(32, 13)
        Me.lblSN.TabIndex = 4
        Me.lblSN.Text = "lblSN"
        '
        'txtMachineClass
        '
        Me.txtMachineClass.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMachineClass.Location = New System.Drawing.Point(306, 85)
        Me.txtMachineClass.Name = "txtMachineClass"
        Me.txtMachineClass.ReadOnly = True
        Me.txtMachineClass.Size = New System.Drawing.Size(93, 20)
        Me.txtMachineClass.TabIndex = 3
        '
        'lblMachineClass
        '
        Me.lblMachineClass.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMachineClass.AutoSize = True
        Me.lblMachineClass.Location = New System.Drawing.Point(303, 69)
        Me.lblMachineClass.Name = "lblMachineClass"
        Me.lblMachineClass.Size = New System.Drawing.Size(83, 13)
        Me.lblMachineClass.TabIndex = 2
        Me.lblMachineClass.Text = "lblMachineClass"
        '
        'txtSystemID
        '
        Me.txtSystemID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSystemID.Location = New System.Drawing.Point(306, 38)
        Me.txtSystemID.Name = "txtSystemID"
        Me.txtSystemID.ReadOnly = True
        Me.txtSystemID.Size = New System.Drawing.Size(93, 20)
        Me.txtSystemID.TabIndex = 1
        '
        'lblSystemID
        '
        Me.lblSystemID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSystemID.AutoSize = True
        Me.lblSystemID.Location = New System.Drawing.Point(303, 22)
        Me.lblSystemID.Name = "lblSystemID"
        Me.lblSystemID.Size = New System.Drawing.Size(62, 13)
        Me.lblSystemID.TabIndex = 0
        Me.lblSystemID.Text = "lblSystemID"
        '
        'Toolbar
        '
        Me.Toolbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnStart, Me.btnStop, Me.ToolStripSeparator1, Me.btnServiceInstall, Me.btnServiceUninstall, Me.btnHelp, Me.ToolStripSeparator2, Me.btnBrowseServer, Me.btnManual})
        Me.Toolbar.Location = New System.Drawing.Point(0, 0)
        Me.Toolbar.Name = "Toolbar"
        Me.Toolbar.Size = New System.Drawing.Size(667, 25)
        Me.Toolbar.TabIndex = 1
        Me.Toolbar.Text = "ToolStrip1"
        '
        'btnStart
        '
        Me.btnStart.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnStart.Image = My.Resources.Resources.Play_16
        Me.btnStart.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(23, 22)
        Me.btnStart.Text = "ToolStripButton1"
        '
        'btnStop
        '
        Me.btnStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnStop.Image = My.Resources.Resources.Stop_16
        Me.btnStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(23, 22)
        Me.btnStop.Text = "ToolStripButton2"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnServiceInstall
        '
        Me.btnServiceInstall.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnServiceInstall.Image = My.Resources.Resources.Service_16
        Me.btnServiceInstall.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnServiceInstall.Name = "btnServiceInstall"
        Me.btnServiceInstall.Size = New System.Drawing.Size(23, 22)
        Me.btnServiceInstall.Text = "ToolStripButton1"
        '
        'btnServiceUninstall
        '
        Me.btnServiceUninstall.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnServiceUninstall.Image = My.Resources.Resources.Delete_16
        Me.btnServiceUninstall.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnServiceUninstall.Name = "btnServiceUninstall"
        Me.btnServiceUninstall.Size = New System.Drawing.Size(23, 22)
        Me.btnServiceUninstall.Text = "ToolStripButton1"
        '
        'btnHelp
        '
        Me.btnHelp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnHelp.Image = My.Resources.Resources.Help_16
        Me.btnHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(23, 22)
        Me.btnHelp.Text = "ToolStripButton1"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btnBrowseServer
        '
        Me.btnBrowseServer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnBrowseServer.Image = My.Resources.Resources.Browse_16
        Me.btnBrowseServer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBrowseServer.Name = "btnBrowseServer"
        Me.btnBrowseServer.Size = New System.Drawing.Size(23, 22)
        Me.btnBrowseServer.Text = "ToolStripButton1"
        '
        'btnManual
        '
        Me.btnManual.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnManual.Image = My.Resources.Resources.Information_16
        Me.btnManual.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnManual.Name = "btnManual"
        Me.btnManual.Size = New System.Drawing.Size(23, 22)
        Me.btnManual.Text = "btnManual"
        '
        'TimerStatus
        '
        Me.TimerStatus.Interval = 500
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(667, 368)
        Me.Controls.Add(Me.Tabs)
        Me.Controls.Add(Me.Toolbar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormMain"
        Me.Text = "FormMain"
        Me.Tabs.ResumeLayout(False)
        Me.tabStatus.ResumeLayout(False)
        Me.SplitterStatus.Panel1.ResumeLayout(False)
        Me.SplitterStatus.Panel2.ResumeLayout(False)
        Me.SplitterStatus.ResumeLayout(False)
        CType(Me.GridConnections, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridStats, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabConfig.ResumeLayout(False)
        Me.tabConfig.PerformLayout()
        Me.tabLicense.ResumeLayout(False)
        Me.SplitterLicense.Panel1.ResumeLayout(False)
        Me.SplitterLicense.Panel2.ResumeLayout(False)
        Me.SplitterLicense.ResumeLayout(False)
        Me.grpLicenseDemo.ResumeLayout(False)
        Me.grpLicDemoManual.ResumeLayout(False)
        Me.grpLicDemoManual.PerformLayout()
        Me.grpLicenseLive.ResumeLayout(False)
        Me.grpLicenseLive.PerformLayout()
        Me.grpLicLiveManual.ResumeLayout(False)
        Me.grpLicLiveManual.PerformLayout()
        Me.Toolbar.ResumeLayout(False)
        Me.Toolbar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Tabs As System.Windows.Forms.TabControl
    Friend WithEvents tabStatus As System.Windows.Forms.TabPage
    Friend WithEvents tabLicense As System.Windows.Forms.TabPage
    Friend WithEvents Toolbar As System.Windows.Forms.ToolStrip
    Friend WithEvents btnStart As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnServiceInstall As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnServiceUninstall As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tabConfig As System.Windows.Forms.TabPage
    Friend WithEvents SplitterLicense As System.Windows.Forms.SplitContainer
    Friend WithEvents grpLicenseDemo As System.Windows.Forms.GroupBox
    Friend WithEvents grpLicenseLive As System.Windows.Forms.GroupBox
    Friend WithEvents btnLicAutoDemo As System.Windows.Forms.Button
    Friend WithEvents grpLicDemoManual As System.Windows.Forms.GroupBox
    Friend WithEvents btnLicManualDemo As System.Windows.Forms.Button
    Friend WithEvents txtLicDemoK2 As System.Windows.Forms.TextBox
    Friend WithEvents txtLicDemoK1 As System.Windows.Forms.TextBox
    Friend WithEvents lblLicDemoK2 As System.Windows.Forms.Label
    Friend WithEvents lblLicDemoK1 As System.Windows.Forms.Label
    Friend WithEvents txtMachineClass As System.Windows.Forms.TextBox
    Friend WithEvents lblMachineClass As System.Windows.Forms.Label
    Friend WithEvents txtSystemID As System.Windows.Forms.TextBox
    Friend WithEvents lblSystemID As System.Windows.Forms.Label
    Friend WithEvents txtPIN As System.Windows.Forms.TextBox
    Friend WithEvents txtSN As System.Windows.Forms.TextBox
    Friend WithEvents lblPIN As System.Windows.Forms.Label
    Friend WithEvents lblSN As System.Windows.Forms.Label
    Friend WithEvents grpLicLiveManual As System.Windows.Forms.GroupBox
    Friend WithEvents btnLicTemp As System.Windows.Forms.Button
    Friend WithEvents btnLicPerm As System.Windows.Forms.Button
    Friend WithEvents btnLicLiveManual As System.Windows.Forms.Button
    Friend WithEvents txtLicLiveK3 As System.Windows.Forms.TextBox
    Friend WithEvents txtLicLiveK2 As System.Windows.Forms.TextBox
    Friend WithEvents txtLicLiveK1 As System.Windows.Forms.TextBox
    Friend WithEvents lblLicLiveK3 As System.Windows.Forms.Label
    Friend WithEvents lblLicLiveK2 As System.Windows.Forms.Label
    Friend WithEvents lblLicLiveK1 As System.Windows.Forms.Label
    Friend WithEvents TimerStatus As System.Windows.Forms.Timer
    Friend WithEvents btnSaveConfig As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnBrowseServer As System.Windows.Forms.ToolStripButton
    Friend WithEvents chkHttpdSecure As System.Windows.Forms.CheckBox
    Friend WithEvents txtHttpdPort As System.Windows.Forms.TextBox
    Friend WithEvents lblHttpdPort As System.Windows.Forms.Label
    Friend WithEvents linkServerINI As System.Windows.Forms.LinkLabel
    Friend WithEvents SplitterStatus As System.Windows.Forms.SplitContainer
    Friend WithEvents GridConnections As System.Windows.Forms.DataGridView
    Friend WithEvents colLocID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAddress As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colConnected As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colIncoming As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOutgoing As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GridStats As System.Windows.Forms.DataGridView
    Friend WithEvents ColStatDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColJobsIn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColBytesIn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColJobsOut As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColBytesOut As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnManual As System.Windows.Forms.ToolStripButton
    Friend WithEvents chkClientSecure As System.Windows.Forms.CheckBox
    Friend WithEvents txtClientPort As System.Windows.Forms.TextBox
    Friend WithEvents lblClientPort As System.Windows.Forms.Label

End Class
