Partial Class SURFMainWindow
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SURFMainWindow))
        Me.MainTabs = New System.Windows.Forms.TabControl
        Me.CommTab = New System.Windows.Forms.TabPage
        Me.grpAddData = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnConnectToMany = New System.Windows.Forms.Button
        Me.lstConnectedSurfs = New System.Windows.Forms.ComboBox
        Me.btnAddRecord = New System.Windows.Forms.Button
        Me.btnDisconnect = New System.Windows.Forms.Button
        Me.btnConnect = New System.Windows.Forms.Button
        Me.btnDeleteRecord = New System.Windows.Forms.Button
        Me.lstRemoteIP = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtPhoneNbre = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lstCOMPorts = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpConnection = New System.Windows.Forms.GroupBox
        Me.btnRS232Check = New System.Windows.Forms.RadioButton
        Me.btnGSMCheck = New System.Windows.Forms.RadioButton
        Me.btnEthernetCheck = New System.Windows.Forms.RadioButton
        Me.btnUSBCheck = New System.Windows.Forms.RadioButton
        Me.btnLineModemCheck = New System.Windows.Forms.RadioButton
        Me.ControlTab = New System.Windows.Forms.TabPage
        Me.Label4 = New System.Windows.Forms.Label
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.btnManual = New System.Windows.Forms.RadioButton
        Me.btnAuto = New System.Windows.Forms.RadioButton
        Me.btnMainsOnly = New System.Windows.Forms.RadioButton
        Me.pnlAMF = New System.Windows.Forms.Panel
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.LineShape12 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape11 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape10 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape9 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape8 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape7 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape6 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape5 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape4 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape3 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape2 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.Cont_U = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.AMFCont_G = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.UtilityLed = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.OvalShape2 = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.AMFGLed = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.OvalShape3 = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.OvalShape1 = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.btnOff = New System.Windows.Forms.Button
        Me.pnlAST = New System.Windows.Forms.Panel
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.ASTGLed = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.OvalShape10 = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.LineShape17 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.ASTCont_G = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.LineShape16 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape14 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.btnTestModule = New System.Windows.Forms.Button
        Me.btnViewFault = New System.Windows.Forms.Button
        Me.lblGStatus = New System.Windows.Forms.Label
        Me.lblUStatus = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.O1Name = New System.Windows.Forms.Label
        Me.O2Name = New System.Windows.Forms.Label
        Me.O3Name = New System.Windows.Forms.Label
        Me.O4Name = New System.Windows.Forms.Label
        Me.O5Name = New System.Windows.Forms.Label
        Me.O6Name = New System.Windows.Forms.Label
        Me.O1 = New System.Windows.Forms.Label
        Me.O2 = New System.Windows.Forms.Label
        Me.O3 = New System.Windows.Forms.Label
        Me.O4 = New System.Windows.Forms.Label
        Me.O5 = New System.Windows.Forms.Label
        Me.O6 = New System.Windows.Forms.Label
        Me.ShapeContainer4 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.O3Led = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.O6Led = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.O5Led = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.O4Led = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.O2Led = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.O1Led = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label25 = New System.Windows.Forms.Label
        Me.LCLType = New System.Windows.Forms.Label
        Me.RCType = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.I1Name = New System.Windows.Forms.Label
        Me.I2Name = New System.Windows.Forms.Label
        Me.I3Name = New System.Windows.Forms.Label
        Me.I4Name = New System.Windows.Forms.Label
        Me.I5Name = New System.Windows.Forms.Label
        Me.I1 = New System.Windows.Forms.Label
        Me.I2 = New System.Windows.Forms.Label
        Me.I3 = New System.Windows.Forms.Label
        Me.I4 = New System.Windows.Forms.Label
        Me.I5 = New System.Windows.Forms.Label
        Me.ShapeContainer3 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.LCLLed = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.I2Led = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.I5Led = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.I4Led = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.I3Led = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.I1Led = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.RCLed = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.DataCenter = New System.Windows.Forms.GroupBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.btnSamplingOptions = New System.Windows.Forms.Button
        Me.btnStopSampling = New System.Windows.Forms.Button
        Me.btnStartSampling = New System.Windows.Forms.Button
        Me.ReadingsTab = New System.Windows.Forms.TabPage
        Me.grpEngine = New System.Windows.Forms.GroupBox
        Me.spdDegC = New Speedometer.Speedometer
        Me.spdVDC = New Speedometer.Speedometer
        Me.spdPSI = New Speedometer.Speedometer
        Me.lblKWHr = New System.Windows.Forms.Label
        Me.lblHourMeter = New System.Windows.Forms.Label
        Me.lblFuelRate = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.lblFuellvl = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.lblRPM = New System.Windows.Forms.Label
        Me.lblOilHr = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.grpUtility = New System.Windows.Forms.GroupBox
        Me.btnUScroll = New System.Windows.Forms.Button
        Me.spdU_Freq = New Speedometer.Speedometer
        Me.spdU_Voltage = New Speedometer.Speedometer
        Me.grpGLoad = New System.Windows.Forms.GroupBox
        Me.spdG_I_T = New Speedometer.Speedometer
        Me.Label52 = New System.Windows.Forms.Label
        Me.lblGKW = New System.Windows.Forms.Label
        Me.spdG_I_R = New Speedometer.Speedometer
        Me.spdG_I_S = New Speedometer.Speedometer
        Me.grpGenerator = New System.Windows.Forms.GroupBox
        Me.btnGScroll = New System.Windows.Forms.Button
        Me.spdG_Freq = New Speedometer.Speedometer
        Me.spdG_Voltage = New Speedometer.Speedometer
        Me.ParamTab = New System.Windows.Forms.TabPage
        Me.btnSaveParameters = New System.Windows.Forms.Button
        Me.btnLoadParameters = New System.Windows.Forms.Button
        Me.btnUpdateParameter = New System.Windows.Forms.Button
        Me.btnLoadFactorySettings = New System.Windows.Forms.Button
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.ParameterAlias = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ParameterDescription = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ParameterValue = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.StatusStrip = New System.Windows.Forms.StatusStrip
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.OtherSurfStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.MainToolBar = New System.Windows.Forms.MenuStrip
        Me.ConnectionMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.LoadToolStrip = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveToolStrip = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.OptionToolStrip = New System.Windows.Forms.ToolStripMenuItem
        Me.StartToolStrip = New System.Windows.Forms.ToolStripMenuItem
        Me.StopToolStrip = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.CutMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusBar = New System.Windows.Forms.ToolStripMenuItem
        Me.CalenderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.Options = New System.Windows.Forms.ToolStripMenuItem
        Me.WindowsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCommunication = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowSurfStatus = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowDataCollection = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowGenReading = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowParameters = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem53 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem54 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem55 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator
        Me.ShowAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.Label32 = New System.Windows.Forms.Label
        Me.Serial_Port = New System.IO.Ports.SerialPort(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MainTabs.SuspendLayout()
        Me.CommTab.SuspendLayout()
        Me.grpAddData.SuspendLayout()
        Me.grpConnection.SuspendLayout()
        Me.ControlTab.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.pnlAMF.SuspendLayout()
        Me.pnlAST.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.DataCenter.SuspendLayout()
        Me.ReadingsTab.SuspendLayout()
        Me.grpEngine.SuspendLayout()
        Me.grpUtility.SuspendLayout()
        Me.grpGLoad.SuspendLayout()
        Me.grpGenerator.SuspendLayout()
        Me.ParamTab.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip.SuspendLayout()
        Me.MainToolBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainTabs
        '
        Me.MainTabs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.MainTabs.Controls.Add(Me.CommTab)
        Me.MainTabs.Controls.Add(Me.ControlTab)
        Me.MainTabs.Controls.Add(Me.ReadingsTab)
        Me.MainTabs.Controls.Add(Me.ParamTab)
        Me.MainTabs.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainTabs.Location = New System.Drawing.Point(0, 27)
        Me.MainTabs.Multiline = True
        Me.MainTabs.Name = "MainTabs"
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.ShowToolTips = True
        Me.MainTabs.Size = New System.Drawing.Size(861, 555)
        Me.MainTabs.TabIndex = 10
        '
        'CommTab
        '
        Me.CommTab.BackgroundImage = CType(resources.GetObject("CommTab.BackgroundImage"), System.Drawing.Image)
        Me.CommTab.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CommTab.Controls.Add(Me.grpAddData)
        Me.CommTab.Controls.Add(Me.grpConnection)
        Me.CommTab.Location = New System.Drawing.Point(4, 25)
        Me.CommTab.Name = "CommTab"
        Me.CommTab.Padding = New System.Windows.Forms.Padding(3)
        Me.CommTab.Size = New System.Drawing.Size(853, 526)
        Me.CommTab.TabIndex = 6
        Me.CommTab.Text = "Connection"
        Me.CommTab.UseVisualStyleBackColor = True
        '
        'grpAddData
        '
        Me.grpAddData.Controls.Add(Me.Label3)
        Me.grpAddData.Controls.Add(Me.btnConnectToMany)
        Me.grpAddData.Controls.Add(Me.lstConnectedSurfs)
        Me.grpAddData.Controls.Add(Me.btnAddRecord)
        Me.grpAddData.Controls.Add(Me.btnDisconnect)
        Me.grpAddData.Controls.Add(Me.btnConnect)
        Me.grpAddData.Controls.Add(Me.btnDeleteRecord)
        Me.grpAddData.Controls.Add(Me.lstRemoteIP)
        Me.grpAddData.Controls.Add(Me.Label8)
        Me.grpAddData.Controls.Add(Me.txtPhoneNbre)
        Me.grpAddData.Controls.Add(Me.Label2)
        Me.grpAddData.Controls.Add(Me.lstCOMPorts)
        Me.grpAddData.Controls.Add(Me.Label1)
        Me.grpAddData.Location = New System.Drawing.Point(279, 80)
        Me.grpAddData.Name = "grpAddData"
        Me.grpAddData.Size = New System.Drawing.Size(533, 367)
        Me.grpAddData.TabIndex = 7
        Me.grpAddData.TabStop = False
        Me.grpAddData.Text = "Required Additional Information"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(27, 217)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(124, 22)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "Displayed SURF"
        '
        'btnConnectToMany
        '
        Me.btnConnectToMany.Location = New System.Drawing.Point(202, 298)
        Me.btnConnectToMany.Name = "btnConnectToMany"
        Me.btnConnectToMany.Size = New System.Drawing.Size(139, 25)
        Me.btnConnectToMany.TabIndex = 30
        Me.btnConnectToMany.Text = "Connect To Many"
        Me.btnConnectToMany.UseVisualStyleBackColor = True
        '
        'lstConnectedSurfs
        '
        Me.lstConnectedSurfs.FormattingEnabled = True
        Me.lstConnectedSurfs.Location = New System.Drawing.Point(191, 214)
        Me.lstConnectedSurfs.Name = "lstConnectedSurfs"
        Me.lstConnectedSurfs.Size = New System.Drawing.Size(160, 24)
        Me.lstConnectedSurfs.TabIndex = 32
        '
        'btnAddRecord
        '
        Me.btnAddRecord.Location = New System.Drawing.Point(370, 185)
        Me.btnAddRecord.Name = "btnAddRecord"
        Me.btnAddRecord.Size = New System.Drawing.Size(139, 25)
        Me.btnAddRecord.TabIndex = 29
        Me.btnAddRecord.Text = "Add Record"
        Me.btnAddRecord.UseVisualStyleBackColor = True
        '
        'btnDisconnect
        '
        Me.btnDisconnect.Enabled = False
        Me.btnDisconnect.Location = New System.Drawing.Point(370, 298)
        Me.btnDisconnect.Name = "btnDisconnect"
        Me.btnDisconnect.Size = New System.Drawing.Size(139, 25)
        Me.btnDisconnect.TabIndex = 24
        Me.btnDisconnect.Text = "Disconnect"
        Me.btnDisconnect.UseVisualStyleBackColor = True
        '
        'btnConnect
        '
        Me.btnConnect.Location = New System.Drawing.Point(27, 298)
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.Size = New System.Drawing.Size(139, 25)
        Me.btnConnect.TabIndex = 23
        Me.btnConnect.Text = "Connect"
        Me.btnConnect.UseVisualStyleBackColor = True
        '
        'btnDeleteRecord
        '
        Me.btnDeleteRecord.Location = New System.Drawing.Point(370, 133)
        Me.btnDeleteRecord.Name = "btnDeleteRecord"
        Me.btnDeleteRecord.Size = New System.Drawing.Size(139, 25)
        Me.btnDeleteRecord.TabIndex = 22
        Me.btnDeleteRecord.Text = "Delete Record"
        Me.btnDeleteRecord.UseVisualStyleBackColor = True
        '
        'lstRemoteIP
        '
        Me.lstRemoteIP.FormattingEnabled = True
        Me.lstRemoteIP.Location = New System.Drawing.Point(191, 156)
        Me.lstRemoteIP.Name = "lstRemoteIP"
        Me.lstRemoteIP.Size = New System.Drawing.Size(160, 24)
        Me.lstRemoteIP.TabIndex = 21
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(24, 156)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(161, 24)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "SURF Ethernet Records"
        '
        'txtPhoneNbre
        '
        Me.txtPhoneNbre.Location = New System.Drawing.Point(191, 101)
        Me.txtPhoneNbre.Name = "txtPhoneNbre"
        Me.txtPhoneNbre.Size = New System.Drawing.Size(160, 23)
        Me.txtPhoneNbre.TabIndex = 3
        Me.txtPhoneNbre.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(27, 101)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(158, 24)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Phone Number"
        Me.Label2.Visible = False
        '
        'lstCOMPorts
        '
        Me.lstCOMPorts.FormattingEnabled = True
        Me.lstCOMPorts.Location = New System.Drawing.Point(191, 44)
        Me.lstCOMPorts.Name = "lstCOMPorts"
        Me.lstCOMPorts.Size = New System.Drawing.Size(160, 24)
        Me.lstCOMPorts.TabIndex = 1
        Me.lstCOMPorts.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(27, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(158, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Available COM Ports"
        Me.Label1.Visible = False
        '
        'grpConnection
        '
        Me.grpConnection.Controls.Add(Me.btnRS232Check)
        Me.grpConnection.Controls.Add(Me.btnGSMCheck)
        Me.grpConnection.Controls.Add(Me.btnEthernetCheck)
        Me.grpConnection.Controls.Add(Me.btnUSBCheck)
        Me.grpConnection.Controls.Add(Me.btnLineModemCheck)
        Me.grpConnection.Location = New System.Drawing.Point(41, 80)
        Me.grpConnection.Name = "grpConnection"
        Me.grpConnection.Size = New System.Drawing.Size(213, 367)
        Me.grpConnection.TabIndex = 6
        Me.grpConnection.TabStop = False
        Me.grpConnection.Text = "Connection Type"
        '
        'btnRS232Check
        '
        Me.btnRS232Check.AutoSize = True
        Me.btnRS232Check.Location = New System.Drawing.Point(51, 324)
        Me.btnRS232Check.Name = "btnRS232Check"
        Me.btnRS232Check.Size = New System.Drawing.Size(113, 20)
        Me.btnRS232Check.TabIndex = 1
        Me.btnRS232Check.Text = "Serial RS-232"
        Me.btnRS232Check.UseVisualStyleBackColor = True
        Me.btnRS232Check.Visible = False
        '
        'btnGSMCheck
        '
        Me.btnGSMCheck.AutoSize = True
        Me.btnGSMCheck.Location = New System.Drawing.Point(51, 206)
        Me.btnGSMCheck.Name = "btnGSMCheck"
        Me.btnGSMCheck.Size = New System.Drawing.Size(103, 20)
        Me.btnGSMCheck.TabIndex = 5
        Me.btnGSMCheck.Text = "GSM Modem"
        Me.btnGSMCheck.UseVisualStyleBackColor = True
        '
        'btnEthernetCheck
        '
        Me.btnEthernetCheck.AutoSize = True
        Me.btnEthernetCheck.Checked = True
        Me.btnEthernetCheck.Location = New System.Drawing.Point(52, 267)
        Me.btnEthernetCheck.Name = "btnEthernetCheck"
        Me.btnEthernetCheck.Size = New System.Drawing.Size(83, 20)
        Me.btnEthernetCheck.TabIndex = 3
        Me.btnEthernetCheck.TabStop = True
        Me.btnEthernetCheck.Text = "Ethernet"
        Me.btnEthernetCheck.UseVisualStyleBackColor = True
        '
        'btnUSBCheck
        '
        Me.btnUSBCheck.AutoSize = True
        Me.btnUSBCheck.Location = New System.Drawing.Point(52, 84)
        Me.btnUSBCheck.Name = "btnUSBCheck"
        Me.btnUSBCheck.Size = New System.Drawing.Size(54, 20)
        Me.btnUSBCheck.TabIndex = 2
        Me.btnUSBCheck.Text = "USB "
        Me.btnUSBCheck.UseVisualStyleBackColor = True
        '
        'btnLineModemCheck
        '
        Me.btnLineModemCheck.AutoSize = True
        Me.btnLineModemCheck.Location = New System.Drawing.Point(52, 145)
        Me.btnLineModemCheck.Name = "btnLineModemCheck"
        Me.btnLineModemCheck.Size = New System.Drawing.Size(102, 20)
        Me.btnLineModemCheck.TabIndex = 4
        Me.btnLineModemCheck.Text = "Line Modem"
        Me.btnLineModemCheck.UseVisualStyleBackColor = True
        '
        'ControlTab
        '
        Me.ControlTab.BackgroundImage = CType(resources.GetObject("ControlTab.BackgroundImage"), System.Drawing.Image)
        Me.ControlTab.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ControlTab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ControlTab.Controls.Add(Me.Label4)
        Me.ControlTab.Controls.Add(Me.DateTimePicker2)
        Me.ControlTab.Controls.Add(Me.GroupBox6)
        Me.ControlTab.Controls.Add(Me.GroupBox5)
        Me.ControlTab.Controls.Add(Me.DataCenter)
        Me.ControlTab.Location = New System.Drawing.Point(4, 25)
        Me.ControlTab.Name = "ControlTab"
        Me.ControlTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ControlTab.Size = New System.Drawing.Size(853, 526)
        Me.ControlTab.TabIndex = 2
        Me.ControlTab.Text = "Control"
        Me.ControlTab.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(76, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(109, 16)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "SURF Date-Time"
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.CalendarFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateTimePicker2.Checked = False
        Me.DateTimePicker2.CustomFormat = "dddd MMM dd, yyyy - hh:mm tt"
        Me.DateTimePicker2.Enabled = False
        Me.DateTimePicker2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker2.Location = New System.Drawing.Point(188, 11)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(271, 22)
        Me.DateTimePicker2.TabIndex = 24
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.btnManual)
        Me.GroupBox6.Controls.Add(Me.btnAuto)
        Me.GroupBox6.Controls.Add(Me.btnMainsOnly)
        Me.GroupBox6.Controls.Add(Me.pnlAMF)
        Me.GroupBox6.Controls.Add(Me.btnOff)
        Me.GroupBox6.Controls.Add(Me.pnlAST)
        Me.GroupBox6.Controls.Add(Me.btnTestModule)
        Me.GroupBox6.Controls.Add(Me.btnViewFault)
        Me.GroupBox6.Controls.Add(Me.lblGStatus)
        Me.GroupBox6.Controls.Add(Me.lblUStatus)
        Me.GroupBox6.Location = New System.Drawing.Point(32, 37)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(462, 450)
        Me.GroupBox6.TabIndex = 23
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Surf Status"
        '
        'btnManual
        '
        Me.btnManual.AutoSize = True
        Me.btnManual.Location = New System.Drawing.Point(22, 262)
        Me.btnManual.Name = "btnManual"
        Me.btnManual.Size = New System.Drawing.Size(72, 20)
        Me.btnManual.TabIndex = 18
        Me.btnManual.TabStop = True
        Me.btnManual.Text = "Manual"
        Me.btnManual.UseVisualStyleBackColor = True
        '
        'btnAuto
        '
        Me.btnAuto.AutoSize = True
        Me.btnAuto.Location = New System.Drawing.Point(22, 217)
        Me.btnAuto.Name = "btnAuto"
        Me.btnAuto.Size = New System.Drawing.Size(58, 20)
        Me.btnAuto.TabIndex = 17
        Me.btnAuto.TabStop = True
        Me.btnAuto.Text = "Auto"
        Me.btnAuto.UseVisualStyleBackColor = True
        '
        'btnMainsOnly
        '
        Me.btnMainsOnly.AutoSize = True
        Me.btnMainsOnly.Location = New System.Drawing.Point(22, 172)
        Me.btnMainsOnly.Name = "btnMainsOnly"
        Me.btnMainsOnly.Size = New System.Drawing.Size(95, 20)
        Me.btnMainsOnly.TabIndex = 16
        Me.btnMainsOnly.TabStop = True
        Me.btnMainsOnly.Text = "Mains Only"
        Me.btnMainsOnly.UseVisualStyleBackColor = True
        '
        'pnlAMF
        '
        Me.pnlAMF.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAMF.Controls.Add(Me.Label10)
        Me.pnlAMF.Controls.Add(Me.Label6)
        Me.pnlAMF.Controls.Add(Me.ShapeContainer2)
        Me.pnlAMF.Location = New System.Drawing.Point(138, 150)
        Me.pnlAMF.Name = "pnlAMF"
        Me.pnlAMF.Size = New System.Drawing.Size(220, 199)
        Me.pnlAMF.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(95, 177)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 13)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Load"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(162, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(16, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "G"
        '
        'ShapeContainer2
        '
        Me.ShapeContainer2.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer2.Name = "ShapeContainer2"
        Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape12, Me.LineShape11, Me.LineShape10, Me.LineShape9, Me.LineShape8, Me.LineShape7, Me.LineShape6, Me.LineShape5, Me.LineShape4, Me.LineShape3, Me.LineShape2, Me.LineShape1, Me.Cont_U, Me.AMFCont_G, Me.UtilityLed, Me.OvalShape2, Me.AMFGLed, Me.OvalShape3, Me.OvalShape1})
        Me.ShapeContainer2.Size = New System.Drawing.Size(218, 197)
        Me.ShapeContainer2.TabIndex = 2
        Me.ShapeContainer2.TabStop = False
        '
        'LineShape12
        '
        Me.LineShape12.BorderWidth = 2
        Me.LineShape12.Name = "LineShape12"
        Me.LineShape12.X1 = 105
        Me.LineShape12.X2 = 116
        Me.LineShape12.Y1 = 103
        Me.LineShape12.Y2 = 103
        '
        'LineShape11
        '
        Me.LineShape11.BorderWidth = 2
        Me.LineShape11.Name = "LineShape11"
        Me.LineShape11.X1 = 111
        Me.LineShape11.X2 = 116
        Me.LineShape11.Y1 = 119
        Me.LineShape11.Y2 = 102
        '
        'LineShape10
        '
        Me.LineShape10.BorderWidth = 2
        Me.LineShape10.Name = "LineShape10"
        Me.LineShape10.X1 = 105
        Me.LineShape10.X2 = 110
        Me.LineShape10.Y1 = 103
        Me.LineShape10.Y2 = 119
        '
        'LineShape9
        '
        Me.LineShape9.BorderStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.LineShape9.BorderWidth = 2
        Me.LineShape9.Name = "LineShape9"
        Me.LineShape9.X1 = 66
        Me.LineShape9.X2 = 159
        Me.LineShape9.Y1 = 111
        Me.LineShape9.Y2 = 110
        '
        'LineShape8
        '
        Me.LineShape8.BorderWidth = 2
        Me.LineShape8.Name = "LineShape8"
        Me.LineShape8.X1 = 184
        Me.LineShape8.X2 = 169
        Me.LineShape8.Y1 = 107
        Me.LineShape8.Y2 = 123
        '
        'LineShape7
        '
        Me.LineShape7.BorderWidth = 2
        Me.LineShape7.Name = "LineShape7"
        Me.LineShape7.X1 = 64
        Me.LineShape7.X2 = 49
        Me.LineShape7.Y1 = 107
        Me.LineShape7.Y2 = 123
        '
        'LineShape6
        '
        Me.LineShape6.BorderWidth = 2
        Me.LineShape6.Name = "LineShape6"
        Me.LineShape6.X1 = 112
        Me.LineShape6.X2 = 112
        Me.LineShape6.Y1 = 147
        Me.LineShape6.Y2 = 173
        '
        'LineShape5
        '
        Me.LineShape5.BorderWidth = 2
        Me.LineShape5.Name = "LineShape5"
        Me.LineShape5.X1 = 50
        Me.LineShape5.X2 = 169
        Me.LineShape5.Y1 = 146
        Me.LineShape5.Y2 = 146
        '
        'LineShape4
        '
        Me.LineShape4.BorderWidth = 2
        Me.LineShape4.Name = "LineShape4"
        Me.LineShape4.X1 = 169
        Me.LineShape4.X2 = 169
        Me.LineShape4.Y1 = 123
        Me.LineShape4.Y2 = 146
        '
        'LineShape3
        '
        Me.LineShape3.BorderWidth = 2
        Me.LineShape3.Name = "LineShape3"
        Me.LineShape3.X1 = 49
        Me.LineShape3.X2 = 49
        Me.LineShape3.Y1 = 123
        Me.LineShape3.Y2 = 146
        '
        'LineShape2
        '
        Me.LineShape2.BorderWidth = 2
        Me.LineShape2.Name = "LineShape2"
        Me.LineShape2.X1 = 169
        Me.LineShape2.X2 = 169
        Me.LineShape2.Y1 = 54
        Me.LineShape2.Y2 = 101
        '
        'LineShape1
        '
        Me.LineShape1.BorderWidth = 2
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 49
        Me.LineShape1.X2 = 49
        Me.LineShape1.Y1 = 68
        Me.LineShape1.Y2 = 103
        '
        'Cont_U
        '
        Me.Cont_U.BorderStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.Cont_U.FillColor = System.Drawing.Color.DarkGreen
        Me.Cont_U.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.Cont_U.Location = New System.Drawing.Point(44, 106)
        Me.Cont_U.Name = "Cont_U"
        Me.Cont_U.Size = New System.Drawing.Size(10, 10)
        '
        'AMFCont_G
        '
        Me.AMFCont_G.BorderStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.AMFCont_G.FillColor = System.Drawing.Color.DarkGreen
        Me.AMFCont_G.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.AMFCont_G.Location = New System.Drawing.Point(164, 106)
        Me.AMFCont_G.Name = "AMFCont_G"
        Me.AMFCont_G.Size = New System.Drawing.Size(10, 10)
        '
        'UtilityLed
        '
        Me.UtilityLed.BorderStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.UtilityLed.FillColor = System.Drawing.Color.DarkRed
        Me.UtilityLed.FillGradientColor = System.Drawing.Color.DarkRed
        Me.UtilityLed.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.UtilityLed.Location = New System.Drawing.Point(44, 34)
        Me.UtilityLed.Name = "OvalShape5"
        Me.UtilityLed.Size = New System.Drawing.Size(10, 10)
        '
        'OvalShape2
        '
        Me.OvalShape2.BorderWidth = 2
        Me.OvalShape2.Location = New System.Drawing.Point(30, 13)
        Me.OvalShape2.Name = "OvalShape2"
        Me.OvalShape2.Size = New System.Drawing.Size(38, 36)
        '
        'AMFGLed
        '
        Me.AMFGLed.BorderStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.AMFGLed.FillColor = System.Drawing.Color.DarkRed
        Me.AMFGLed.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.AMFGLed.Location = New System.Drawing.Point(164, 34)
        Me.AMFGLed.Name = "AMFGLed"
        Me.AMFGLed.Size = New System.Drawing.Size(10, 10)
        '
        'OvalShape3
        '
        Me.OvalShape3.BorderWidth = 2
        Me.OvalShape3.Location = New System.Drawing.Point(30, 31)
        Me.OvalShape3.Name = "OvalShape3"
        Me.OvalShape3.Size = New System.Drawing.Size(38, 36)
        '
        'OvalShape1
        '
        Me.OvalShape1.BorderWidth = 2
        Me.OvalShape1.Location = New System.Drawing.Point(150, 16)
        Me.OvalShape1.Name = "OvalShape1"
        Me.OvalShape1.Size = New System.Drawing.Size(38, 37)
        '
        'btnOff
        '
        Me.btnOff.BackColor = System.Drawing.Color.Transparent
        Me.btnOff.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOff.Location = New System.Drawing.Point(76, 395)
        Me.btnOff.Name = "btnOff"
        Me.btnOff.Size = New System.Drawing.Size(99, 28)
        Me.btnOff.TabIndex = 14
        Me.btnOff.Text = "Reset"
        Me.btnOff.UseVisualStyleBackColor = False
        '
        'pnlAST
        '
        Me.pnlAST.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAST.Controls.Add(Me.Label12)
        Me.pnlAST.Controls.Add(Me.Label11)
        Me.pnlAST.Controls.Add(Me.ShapeContainer1)
        Me.pnlAST.Location = New System.Drawing.Point(138, 150)
        Me.pnlAST.Name = "pnlAST"
        Me.pnlAST.Size = New System.Drawing.Size(220, 199)
        Me.pnlAST.TabIndex = 3
        Me.pnlAST.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(89, 178)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 13)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Load"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(99, 26)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(16, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "G"
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.ASTGLed, Me.OvalShape10, Me.LineShape17, Me.ASTCont_G, Me.LineShape16, Me.LineShape14})
        Me.ShapeContainer1.Size = New System.Drawing.Size(218, 197)
        Me.ShapeContainer1.TabIndex = 0
        Me.ShapeContainer1.TabStop = False
        '
        'ASTGLed
        '
        Me.ASTGLed.BorderStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.ASTGLed.FillColor = System.Drawing.Color.DarkRed
        Me.ASTGLed.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.ASTGLed.Location = New System.Drawing.Point(101, 38)
        Me.ASTGLed.Name = "ASTGLed"
        Me.ASTGLed.Size = New System.Drawing.Size(10, 10)
        '
        'OvalShape10
        '
        Me.OvalShape10.BorderWidth = 2
        Me.OvalShape10.Location = New System.Drawing.Point(87, 21)
        Me.OvalShape10.Name = "OvalShape10"
        Me.OvalShape10.Size = New System.Drawing.Size(38, 37)
        '
        'LineShape17
        '
        Me.LineShape17.BorderWidth = 2
        Me.LineShape17.Name = "LineShape17"
        Me.LineShape17.X1 = 106
        Me.LineShape17.X2 = 106
        Me.LineShape17.Y1 = 58
        Me.LineShape17.Y2 = 105
        '
        'ASTCont_G
        '
        Me.ASTCont_G.BorderStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.ASTCont_G.FillColor = System.Drawing.Color.DarkGreen
        Me.ASTCont_G.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.ASTCont_G.Location = New System.Drawing.Point(101, 110)
        Me.ASTCont_G.Name = "ASTCont_G"
        Me.ASTCont_G.Size = New System.Drawing.Size(10, 10)
        '
        'LineShape16
        '
        Me.LineShape16.BorderWidth = 2
        Me.LineShape16.Name = "LineShape16"
        Me.LineShape16.X1 = 106
        Me.LineShape16.X2 = 106
        Me.LineShape16.Y1 = 127
        Me.LineShape16.Y2 = 173
        '
        'LineShape14
        '
        Me.LineShape14.BorderWidth = 2
        Me.LineShape14.Name = "LineShape14"
        Me.LineShape14.X1 = 121
        Me.LineShape14.X2 = 106
        Me.LineShape14.Y1 = 111
        Me.LineShape14.Y2 = 127
        '
        'btnTestModule
        '
        Me.btnTestModule.BackColor = System.Drawing.Color.Transparent
        Me.btnTestModule.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTestModule.Location = New System.Drawing.Point(205, 395)
        Me.btnTestModule.Name = "btnTestModule"
        Me.btnTestModule.Size = New System.Drawing.Size(99, 28)
        Me.btnTestModule.TabIndex = 9
        Me.btnTestModule.Text = "Test Module"
        Me.btnTestModule.UseVisualStyleBackColor = False
        Me.btnTestModule.Visible = False
        '
        'btnViewFault
        '
        Me.btnViewFault.BackColor = System.Drawing.Color.Transparent
        Me.btnViewFault.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnViewFault.Location = New System.Drawing.Point(328, 394)
        Me.btnViewFault.Name = "btnViewFault"
        Me.btnViewFault.Size = New System.Drawing.Size(99, 29)
        Me.btnViewFault.TabIndex = 1
        Me.btnViewFault.Text = "View Fault Log"
        Me.btnViewFault.UseVisualStyleBackColor = False
        '
        'lblGStatus
        '
        Me.lblGStatus.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGStatus.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblGStatus.Location = New System.Drawing.Point(103, 33)
        Me.lblGStatus.Name = "lblGStatus"
        Me.lblGStatus.Size = New System.Drawing.Size(279, 40)
        Me.lblGStatus.TabIndex = 12
        Me.lblGStatus.Text = "Engine Status"
        Me.lblGStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUStatus
        '
        Me.lblUStatus.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUStatus.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblUStatus.Location = New System.Drawing.Point(107, 92)
        Me.lblUStatus.Name = "lblUStatus"
        Me.lblUStatus.Size = New System.Drawing.Size(275, 41)
        Me.lblUStatus.TabIndex = 15
        Me.lblUStatus.Text = "Utility Status"
        Me.lblUStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label19)
        Me.GroupBox5.Controls.Add(Me.Label18)
        Me.GroupBox5.Controls.Add(Me.Panel3)
        Me.GroupBox5.Controls.Add(Me.Panel2)
        Me.GroupBox5.Location = New System.Drawing.Point(518, 37)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(301, 250)
        Me.GroupBox5.TabIndex = 22
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Inputs and Outputs"
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label19.Location = New System.Drawing.Point(17, 124)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(83, 22)
        Me.Label19.TabIndex = 17
        Me.Label19.Text = "Outputs"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label18.Location = New System.Drawing.Point(10, 19)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(83, 22)
        Me.Label18.TabIndex = 16
        Me.Label18.Text = "Inputs"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.O1Name)
        Me.Panel3.Controls.Add(Me.O2Name)
        Me.Panel3.Controls.Add(Me.O3Name)
        Me.Panel3.Controls.Add(Me.O4Name)
        Me.Panel3.Controls.Add(Me.O5Name)
        Me.Panel3.Controls.Add(Me.O6Name)
        Me.Panel3.Controls.Add(Me.O1)
        Me.Panel3.Controls.Add(Me.O2)
        Me.Panel3.Controls.Add(Me.O3)
        Me.Panel3.Controls.Add(Me.O4)
        Me.Panel3.Controls.Add(Me.O5)
        Me.Panel3.Controls.Add(Me.O6)
        Me.Panel3.Controls.Add(Me.ShapeContainer4)
        Me.Panel3.Location = New System.Drawing.Point(27, 150)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(245, 58)
        Me.Panel3.TabIndex = 7
        '
        'O1Name
        '
        Me.O1Name.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.O1Name.Location = New System.Drawing.Point(195, 5)
        Me.O1Name.Name = "O1Name"
        Me.O1Name.Size = New System.Drawing.Size(31, 13)
        Me.O1Name.TabIndex = 17
        Me.O1Name.Text = "O1:"
        '
        'O2Name
        '
        Me.O2Name.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.O2Name.Location = New System.Drawing.Point(160, 5)
        Me.O2Name.Name = "O2Name"
        Me.O2Name.Size = New System.Drawing.Size(31, 13)
        Me.O2Name.TabIndex = 16
        Me.O2Name.Text = "O2:"
        '
        'O3Name
        '
        Me.O3Name.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.O3Name.Location = New System.Drawing.Point(125, 5)
        Me.O3Name.Name = "O3Name"
        Me.O3Name.Size = New System.Drawing.Size(27, 13)
        Me.O3Name.TabIndex = 15
        Me.O3Name.Text = "O3:"
        '
        'O4Name
        '
        Me.O4Name.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.O4Name.Location = New System.Drawing.Point(90, 5)
        Me.O4Name.Name = "O4Name"
        Me.O4Name.Size = New System.Drawing.Size(28, 13)
        Me.O4Name.TabIndex = 14
        Me.O4Name.Text = "O4:"
        '
        'O5Name
        '
        Me.O5Name.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.O5Name.Location = New System.Drawing.Point(55, 5)
        Me.O5Name.Name = "O5Name"
        Me.O5Name.Size = New System.Drawing.Size(34, 13)
        Me.O5Name.TabIndex = 13
        Me.O5Name.Text = "O5:"
        '
        'O6Name
        '
        Me.O6Name.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.O6Name.Location = New System.Drawing.Point(20, 5)
        Me.O6Name.Name = "O6Name"
        Me.O6Name.Size = New System.Drawing.Size(34, 13)
        Me.O6Name.TabIndex = 12
        Me.O6Name.Text = "O6:"
        '
        'O1
        '
        Me.O1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.O1.Location = New System.Drawing.Point(196, 37)
        Me.O1.Name = "O1"
        Me.O1.Size = New System.Drawing.Size(41, 13)
        Me.O1.TabIndex = 6
        Me.O1.Text = "STA"
        '
        'O2
        '
        Me.O2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.O2.Location = New System.Drawing.Point(161, 37)
        Me.O2.Name = "O2"
        Me.O2.Size = New System.Drawing.Size(41, 13)
        Me.O2.TabIndex = 5
        Me.O2.Text = "EVA"
        '
        'O3
        '
        Me.O3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.O3.Location = New System.Drawing.Point(126, 37)
        Me.O3.Name = "O3"
        Me.O3.Size = New System.Drawing.Size(41, 13)
        Me.O3.TabIndex = 4
        Me.O3.Text = "C-G"
        '
        'O4
        '
        Me.O4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.O4.Location = New System.Drawing.Point(91, 37)
        Me.O4.Name = "O4"
        Me.O4.Size = New System.Drawing.Size(41, 13)
        Me.O4.TabIndex = 3
        Me.O4.Text = "C-U"
        '
        'O5
        '
        Me.O5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.O5.Location = New System.Drawing.Point(51, 37)
        Me.O5.Name = "O5"
        Me.O5.Size = New System.Drawing.Size(41, 13)
        Me.O5.TabIndex = 2
        Me.O5.Text = "ALA"
        '
        'O6
        '
        Me.O6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.O6.Location = New System.Drawing.Point(16, 37)
        Me.O6.Name = "O6"
        Me.O6.Size = New System.Drawing.Size(41, 13)
        Me.O6.TabIndex = 1
        Me.O6.Text = "CG2"
        '
        'ShapeContainer4
        '
        Me.ShapeContainer4.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer4.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer4.Name = "ShapeContainer4"
        Me.ShapeContainer4.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.O3Led, Me.O6Led, Me.O5Led, Me.O4Led, Me.O2Led, Me.O1Led})
        Me.ShapeContainer4.Size = New System.Drawing.Size(243, 56)
        Me.ShapeContainer4.TabIndex = 0
        Me.ShapeContainer4.TabStop = False
        '
        'O3Led
        '
        Me.O3Led.BorderStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.O3Led.FillColor = System.Drawing.Color.DarkGreen
        Me.O3Led.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.O3Led.Location = New System.Drawing.Point(131, 24)
        Me.O3Led.Name = "O3Led"
        Me.O3Led.Size = New System.Drawing.Size(10, 10)
        '
        'O6Led
        '
        Me.O6Led.BorderStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.O6Led.FillColor = System.Drawing.Color.DarkRed
        Me.O6Led.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.O6Led.Location = New System.Drawing.Point(26, 24)
        Me.O6Led.Name = "O6Led"
        Me.O6Led.Size = New System.Drawing.Size(10, 10)
        '
        'O5Led
        '
        Me.O5Led.AccessibleDescription = "0"
        Me.O5Led.BorderStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.O5Led.FillColor = System.Drawing.Color.DarkRed
        Me.O5Led.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.O5Led.Location = New System.Drawing.Point(61, 24)
        Me.O5Led.Name = "O5Led"
        Me.O5Led.Size = New System.Drawing.Size(10, 10)
        '
        'O4Led
        '
        Me.O4Led.BorderStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.O4Led.FillColor = System.Drawing.Color.DarkGreen
        Me.O4Led.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.O4Led.Location = New System.Drawing.Point(96, 24)
        Me.O4Led.Name = "O4Led"
        Me.O4Led.Size = New System.Drawing.Size(10, 10)
        '
        'O2Led
        '
        Me.O2Led.BorderStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.O2Led.FillColor = System.Drawing.Color.DarkRed
        Me.O2Led.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.O2Led.Location = New System.Drawing.Point(166, 24)
        Me.O2Led.Name = "O2Led"
        Me.O2Led.Size = New System.Drawing.Size(10, 10)
        '
        'O1Led
        '
        Me.O1Led.BorderStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.O1Led.FillColor = System.Drawing.Color.DarkRed
        Me.O1Led.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.O1Led.Location = New System.Drawing.Point(201, 24)
        Me.O1Led.Name = "O1Led"
        Me.O1Led.Size = New System.Drawing.Size(10, 10)
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label25)
        Me.Panel2.Controls.Add(Me.LCLType)
        Me.Panel2.Controls.Add(Me.RCType)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Controls.Add(Me.I1Name)
        Me.Panel2.Controls.Add(Me.I2Name)
        Me.Panel2.Controls.Add(Me.I3Name)
        Me.Panel2.Controls.Add(Me.I4Name)
        Me.Panel2.Controls.Add(Me.I5Name)
        Me.Panel2.Controls.Add(Me.I1)
        Me.Panel2.Controls.Add(Me.I2)
        Me.Panel2.Controls.Add(Me.I3)
        Me.Panel2.Controls.Add(Me.I4)
        Me.Panel2.Controls.Add(Me.I5)
        Me.Panel2.Controls.Add(Me.ShapeContainer3)
        Me.Panel2.Location = New System.Drawing.Point(26, 44)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(245, 58)
        Me.Panel2.TabIndex = 0
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(215, 5)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(29, 13)
        Me.Label25.TabIndex = 6
        Me.Label25.Text = "RC"
        '
        'LCLType
        '
        Me.LCLType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LCLType.Location = New System.Drawing.Point(185, 37)
        Me.LCLType.Name = "LCLType"
        Me.LCLType.Size = New System.Drawing.Size(27, 13)
        Me.LCLType.TabIndex = 13
        Me.LCLType.Text = "NO"
        '
        'RCType
        '
        Me.RCType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RCType.Location = New System.Drawing.Point(212, 37)
        Me.RCType.Name = "RCType"
        Me.RCType.Size = New System.Drawing.Size(34, 13)
        Me.RCType.TabIndex = 14
        Me.RCType.Text = "GRD"
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(182, 5)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(27, 13)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "LCL"
        '
        'I1Name
        '
        Me.I1Name.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.I1Name.Location = New System.Drawing.Point(150, 5)
        Me.I1Name.Name = "I1Name"
        Me.I1Name.Size = New System.Drawing.Size(34, 13)
        Me.I1Name.TabIndex = 11
        Me.I1Name.Text = "I1:"
        '
        'I2Name
        '
        Me.I2Name.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.I2Name.Location = New System.Drawing.Point(115, 5)
        Me.I2Name.Name = "I2Name"
        Me.I2Name.Size = New System.Drawing.Size(34, 13)
        Me.I2Name.TabIndex = 10
        Me.I2Name.Text = "I2:"
        '
        'I3Name
        '
        Me.I3Name.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.I3Name.Location = New System.Drawing.Point(80, 5)
        Me.I3Name.Name = "I3Name"
        Me.I3Name.Size = New System.Drawing.Size(34, 13)
        Me.I3Name.TabIndex = 9
        Me.I3Name.Text = "I3:"
        '
        'I4Name
        '
        Me.I4Name.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.I4Name.Location = New System.Drawing.Point(45, 5)
        Me.I4Name.Name = "I4Name"
        Me.I4Name.Size = New System.Drawing.Size(34, 13)
        Me.I4Name.TabIndex = 8
        Me.I4Name.Text = "I4: "
        '
        'I5Name
        '
        Me.I5Name.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.I5Name.Location = New System.Drawing.Point(10, 5)
        Me.I5Name.Name = "I5Name"
        Me.I5Name.Size = New System.Drawing.Size(34, 13)
        Me.I5Name.TabIndex = 7
        Me.I5Name.Text = "I5: "
        '
        'I1
        '
        Me.I1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.I1.Location = New System.Drawing.Point(150, 37)
        Me.I1.Name = "I1"
        Me.I1.Size = New System.Drawing.Size(41, 13)
        Me.I1.TabIndex = 5
        Me.I1.Text = "OPS"
        '
        'I2
        '
        Me.I2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.I2.Location = New System.Drawing.Point(115, 37)
        Me.I2.Name = "I2"
        Me.I2.Size = New System.Drawing.Size(41, 13)
        Me.I2.TabIndex = 4
        Me.I2.Text = "ETS"
        '
        'I3
        '
        Me.I3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.I3.Location = New System.Drawing.Point(80, 37)
        Me.I3.Name = "I3"
        Me.I3.Size = New System.Drawing.Size(41, 13)
        Me.I3.TabIndex = 3
        Me.I3.Text = "OTS"
        '
        'I4
        '
        Me.I4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.I4.Location = New System.Drawing.Point(40, 37)
        Me.I4.Name = "I4"
        Me.I4.Size = New System.Drawing.Size(41, 13)
        Me.I4.TabIndex = 2
        Me.I4.Text = "SPR1"
        '
        'I5
        '
        Me.I5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.I5.Location = New System.Drawing.Point(5, 37)
        Me.I5.Name = "I5"
        Me.I5.Size = New System.Drawing.Size(41, 13)
        Me.I5.TabIndex = 1
        Me.I5.Text = "SPR2"
        '
        'ShapeContainer3
        '
        Me.ShapeContainer3.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer3.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer3.Name = "ShapeContainer3"
        Me.ShapeContainer3.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LCLLed, Me.I2Led, Me.I5Led, Me.I4Led, Me.I3Led, Me.I1Led, Me.RCLed})
        Me.ShapeContainer3.Size = New System.Drawing.Size(243, 56)
        Me.ShapeContainer3.TabIndex = 0
        Me.ShapeContainer3.TabStop = False
        '
        'LCLLed
        '
        Me.LCLLed.BorderStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.LCLLed.FillColor = System.Drawing.Color.DarkRed
        Me.LCLLed.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.LCLLed.Location = New System.Drawing.Point(188, 24)
        Me.LCLLed.Name = "LCLLed"
        Me.LCLLed.Size = New System.Drawing.Size(10, 10)
        '
        'I2Led
        '
        Me.I2Led.BorderStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.I2Led.FillColor = System.Drawing.Color.DarkRed
        Me.I2Led.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.I2Led.Location = New System.Drawing.Point(120, 24)
        Me.I2Led.Name = "I2Led"
        Me.I2Led.Size = New System.Drawing.Size(10, 10)
        '
        'I5Led
        '
        Me.I5Led.BorderStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.I5Led.FillColor = System.Drawing.Color.DarkRed
        Me.I5Led.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.I5Led.Location = New System.Drawing.Point(15, 24)
        Me.I5Led.Name = "I5Led"
        Me.I5Led.Size = New System.Drawing.Size(10, 10)
        '
        'I4Led
        '
        Me.I4Led.AccessibleDescription = "0"
        Me.I4Led.BorderStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.I4Led.FillColor = System.Drawing.Color.DarkRed
        Me.I4Led.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.I4Led.Location = New System.Drawing.Point(50, 24)
        Me.I4Led.Name = "I4Led"
        Me.I4Led.Size = New System.Drawing.Size(10, 10)
        '
        'I3Led
        '
        Me.I3Led.BorderStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.I3Led.FillColor = System.Drawing.Color.DarkRed
        Me.I3Led.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.I3Led.Location = New System.Drawing.Point(85, 24)
        Me.I3Led.Name = "I3Led"
        Me.I3Led.Size = New System.Drawing.Size(10, 10)
        '
        'I1Led
        '
        Me.I1Led.BorderStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.I1Led.FillColor = System.Drawing.Color.DarkRed
        Me.I1Led.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.I1Led.Location = New System.Drawing.Point(155, 24)
        Me.I1Led.Name = "I1Led"
        Me.I1Led.Size = New System.Drawing.Size(10, 10)
        '
        'RCLed
        '
        Me.RCLed.BorderStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.RCLed.FillColor = System.Drawing.Color.DarkGreen
        Me.RCLed.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.RCLed.Location = New System.Drawing.Point(220, 24)
        Me.RCLed.Name = "OvalShape11"
        Me.RCLed.Size = New System.Drawing.Size(10, 10)
        '
        'DataCenter
        '
        Me.DataCenter.BackColor = System.Drawing.Color.Transparent
        Me.DataCenter.Controls.Add(Me.Label17)
        Me.DataCenter.Controls.Add(Me.btnSamplingOptions)
        Me.DataCenter.Controls.Add(Me.btnStopSampling)
        Me.DataCenter.Controls.Add(Me.btnStartSampling)
        Me.DataCenter.Location = New System.Drawing.Point(519, 297)
        Me.DataCenter.Name = "DataCenter"
        Me.DataCenter.Size = New System.Drawing.Size(300, 190)
        Me.DataCenter.TabIndex = 21
        Me.DataCenter.TabStop = False
        Me.DataCenter.Text = "Data Collection"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(16, 65)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(148, 16)
        Me.Label17.TabIndex = 8
        Me.Label17.Text = "View/Modify Options:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnSamplingOptions
        '
        Me.btnSamplingOptions.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSamplingOptions.Location = New System.Drawing.Point(170, 58)
        Me.btnSamplingOptions.Name = "btnSamplingOptions"
        Me.btnSamplingOptions.Size = New System.Drawing.Size(114, 30)
        Me.btnSamplingOptions.TabIndex = 7
        Me.btnSamplingOptions.Text = "Sampling Options"
        Me.btnSamplingOptions.UseVisualStyleBackColor = True
        '
        'btnStopSampling
        '
        Me.btnStopSampling.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStopSampling.Location = New System.Drawing.Point(170, 132)
        Me.btnStopSampling.Name = "btnStopSampling"
        Me.btnStopSampling.Size = New System.Drawing.Size(114, 30)
        Me.btnStopSampling.TabIndex = 6
        Me.btnStopSampling.Text = "Stop Sampling"
        Me.btnStopSampling.UseVisualStyleBackColor = True
        '
        'btnStartSampling
        '
        Me.btnStartSampling.Enabled = False
        Me.btnStartSampling.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartSampling.Location = New System.Drawing.Point(12, 132)
        Me.btnStartSampling.Name = "btnStartSampling"
        Me.btnStartSampling.Size = New System.Drawing.Size(113, 30)
        Me.btnStartSampling.TabIndex = 5
        Me.btnStartSampling.Text = "Start Sampling"
        Me.btnStartSampling.UseVisualStyleBackColor = True
        '
        'ReadingsTab
        '
        Me.ReadingsTab.BackColor = System.Drawing.Color.Transparent
        Me.ReadingsTab.BackgroundImage = CType(resources.GetObject("ReadingsTab.BackgroundImage"), System.Drawing.Image)
        Me.ReadingsTab.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ReadingsTab.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ReadingsTab.Controls.Add(Me.grpEngine)
        Me.ReadingsTab.Controls.Add(Me.grpUtility)
        Me.ReadingsTab.Controls.Add(Me.grpGLoad)
        Me.ReadingsTab.Controls.Add(Me.grpGenerator)
        Me.ReadingsTab.Location = New System.Drawing.Point(4, 25)
        Me.ReadingsTab.Name = "ReadingsTab"
        Me.ReadingsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ReadingsTab.Size = New System.Drawing.Size(853, 526)
        Me.ReadingsTab.TabIndex = 1
        Me.ReadingsTab.Text = "Readings"
        '
        'grpEngine
        '
        Me.grpEngine.Controls.Add(Me.spdDegC)
        Me.grpEngine.Controls.Add(Me.spdVDC)
        Me.grpEngine.Controls.Add(Me.spdPSI)
        Me.grpEngine.Controls.Add(Me.lblKWHr)
        Me.grpEngine.Controls.Add(Me.lblHourMeter)
        Me.grpEngine.Controls.Add(Me.lblFuelRate)
        Me.grpEngine.Controls.Add(Me.Label29)
        Me.grpEngine.Controls.Add(Me.lblFuellvl)
        Me.grpEngine.Controls.Add(Me.Label27)
        Me.grpEngine.Controls.Add(Me.lblRPM)
        Me.grpEngine.Controls.Add(Me.lblOilHr)
        Me.grpEngine.Controls.Add(Me.Label36)
        Me.grpEngine.Controls.Add(Me.Label37)
        Me.grpEngine.Controls.Add(Me.Label38)
        Me.grpEngine.Controls.Add(Me.Label41)
        Me.grpEngine.Location = New System.Drawing.Point(181, 218)
        Me.grpEngine.Name = "grpEngine"
        Me.grpEngine.Size = New System.Drawing.Size(486, 302)
        Me.grpEngine.TabIndex = 50
        Me.grpEngine.TabStop = False
        Me.grpEngine.Text = "Engine Readings"
        '
        'spdDegC
        '
        Me.spdDegC.BackColor = System.Drawing.Color.Transparent
        Me.spdDegC.FiveSubDiv = False
        Me.spdDegC.Location = New System.Drawing.Point(0, 25)
        Me.spdDegC.Margin = New System.Windows.Forms.Padding(4)
        Me.spdDegC.MaxValue = 210
        Me.spdDegC.MinValue = -40.0!
        Me.spdDegC.Name = "spdDegC"
        Me.spdDegC.OverValue = 0
        Me.spdDegC.ParameterName = ""
        Me.spdDegC.Size = New System.Drawing.Size(161, 158)
        Me.spdDegC.Speed = 0.0!
        Me.spdDegC.TabIndex = 64
        Me.spdDegC.UnderValue = 0
        Me.spdDegC.UnitValue = "DegC"
        '
        'spdVDC
        '
        Me.spdVDC.BackColor = System.Drawing.Color.Transparent
        Me.spdVDC.FiveSubDiv = True
        Me.spdVDC.Location = New System.Drawing.Point(323, 25)
        Me.spdVDC.Margin = New System.Windows.Forms.Padding(5)
        Me.spdVDC.MaxValue = 50
        Me.spdVDC.MinValue = 0.0!
        Me.spdVDC.Name = "spdVDC"
        Me.spdVDC.OverValue = 0
        Me.spdVDC.ParameterName = ""
        Me.spdVDC.Size = New System.Drawing.Size(161, 158)
        Me.spdVDC.Speed = 0.0!
        Me.spdVDC.TabIndex = 63
        Me.spdVDC.UnderValue = 0
        Me.spdVDC.UnitValue = "VDC"
        '
        'spdPSI
        '
        Me.spdPSI.BackColor = System.Drawing.Color.Transparent
        Me.spdPSI.FiveSubDiv = True
        Me.spdPSI.Location = New System.Drawing.Point(161, 25)
        Me.spdPSI.Margin = New System.Windows.Forms.Padding(5)
        Me.spdPSI.MaxValue = 100
        Me.spdPSI.MinValue = 0.0!
        Me.spdPSI.Name = "spdPSI"
        Me.spdPSI.OverValue = 300
        Me.spdPSI.ParameterName = ""
        Me.spdPSI.Size = New System.Drawing.Size(161, 158)
        Me.spdPSI.Speed = 0.0!
        Me.spdPSI.TabIndex = 62
        Me.spdPSI.UnderValue = 0
        Me.spdPSI.UnitValue = "PSI"
        '
        'lblKWHr
        '
        Me.lblKWHr.BackColor = System.Drawing.Color.FloralWhite
        Me.lblKWHr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKWHr.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKWHr.Location = New System.Drawing.Point(38, 273)
        Me.lblKWHr.Name = "lblKWHr"
        Me.lblKWHr.Size = New System.Drawing.Size(92, 21)
        Me.lblKWHr.TabIndex = 60
        Me.lblKWHr.Text = "0"
        Me.lblKWHr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHourMeter
        '
        Me.lblHourMeter.BackColor = System.Drawing.Color.FloralWhite
        Me.lblHourMeter.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHourMeter.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHourMeter.Location = New System.Drawing.Point(201, 273)
        Me.lblHourMeter.Name = "lblHourMeter"
        Me.lblHourMeter.Size = New System.Drawing.Size(92, 21)
        Me.lblHourMeter.TabIndex = 59
        Me.lblHourMeter.Text = "0"
        Me.lblHourMeter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFuelRate
        '
        Me.lblFuelRate.BackColor = System.Drawing.Color.FloralWhite
        Me.lblFuelRate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFuelRate.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFuelRate.Location = New System.Drawing.Point(360, 219)
        Me.lblFuelRate.Name = "lblFuelRate"
        Me.lblFuelRate.Size = New System.Drawing.Size(92, 21)
        Me.lblFuelRate.TabIndex = 57
        Me.lblFuelRate.Text = "0"
        Me.lblFuelRate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(66, 257)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(37, 16)
        Me.Label29.TabIndex = 39
        Me.Label29.Text = "KWh"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFuellvl
        '
        Me.lblFuellvl.BackColor = System.Drawing.Color.FloralWhite
        Me.lblFuellvl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFuellvl.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFuellvl.Location = New System.Drawing.Point(38, 219)
        Me.lblFuellvl.Name = "lblFuellvl"
        Me.lblFuellvl.Size = New System.Drawing.Size(92, 21)
        Me.lblFuellvl.TabIndex = 54
        Me.lblFuellvl.Text = "0"
        Me.lblFuellvl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(361, 186)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(91, 32)
        Me.Label27.TabIndex = 56
        Me.Label27.Text = "Rate of Fuel " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Consumption"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRPM
        '
        Me.lblRPM.BackColor = System.Drawing.Color.FloralWhite
        Me.lblRPM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRPM.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRPM.Location = New System.Drawing.Point(201, 219)
        Me.lblRPM.Name = "lblRPM"
        Me.lblRPM.Size = New System.Drawing.Size(92, 21)
        Me.lblRPM.TabIndex = 55
        Me.lblRPM.Text = "0"
        Me.lblRPM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOilHr
        '
        Me.lblOilHr.BackColor = System.Drawing.Color.FloralWhite
        Me.lblOilHr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOilHr.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOilHr.Location = New System.Drawing.Point(360, 273)
        Me.lblOilHr.Name = "lblOilHr"
        Me.lblOilHr.Size = New System.Drawing.Size(92, 21)
        Me.lblOilHr.TabIndex = 49
        Me.lblOilHr.Text = "0"
        Me.lblOilHr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(39, 187)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(91, 32)
        Me.Label36.TabIndex = 51
        Me.Label36.Text = "Total Fuel " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Consumption"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(374, 256)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(65, 16)
        Me.Label37.TabIndex = 48
        Me.Label37.Text = "Oil Hours"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(229, 203)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(36, 16)
        Me.Label38.TabIndex = 50
        Me.Label38.Text = "RPM"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(212, 257)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(70, 16)
        Me.Label41.TabIndex = 40
        Me.Label41.Text = "Hr. Meter"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpUtility
        '
        Me.grpUtility.Controls.Add(Me.btnUScroll)
        Me.grpUtility.Controls.Add(Me.spdU_Freq)
        Me.grpUtility.Controls.Add(Me.spdU_Voltage)
        Me.grpUtility.Location = New System.Drawing.Point(5, 3)
        Me.grpUtility.Name = "grpUtility"
        Me.grpUtility.Size = New System.Drawing.Size(171, 517)
        Me.grpUtility.TabIndex = 49
        Me.grpUtility.TabStop = False
        Me.grpUtility.Text = "Utility Readings"
        '
        'btnUScroll
        '
        Me.btnUScroll.Location = New System.Drawing.Point(58, 190)
        Me.btnUScroll.Name = "btnUScroll"
        Me.btnUScroll.Size = New System.Drawing.Size(53, 23)
        Me.btnUScroll.TabIndex = 45
        Me.btnUScroll.Text = "Scroll"
        Me.btnUScroll.UseVisualStyleBackColor = True
        '
        'spdU_Freq
        '
        Me.spdU_Freq.BackColor = System.Drawing.Color.Transparent
        Me.spdU_Freq.FiveSubDiv = True
        Me.spdU_Freq.Location = New System.Drawing.Point(3, 239)
        Me.spdU_Freq.Margin = New System.Windows.Forms.Padding(4)
        Me.spdU_Freq.MaxValue = 100
        Me.spdU_Freq.MinValue = 0.0!
        Me.spdU_Freq.Name = "spdU_Freq"
        Me.spdU_Freq.OverValue = 0
        Me.spdU_Freq.ParameterName = "U Freq"
        Me.spdU_Freq.Size = New System.Drawing.Size(161, 157)
        Me.spdU_Freq.Speed = 0.0!
        Me.spdU_Freq.TabIndex = 1
        Me.spdU_Freq.UnderValue = 0
        Me.spdU_Freq.UnitValue = "Hz"
        '
        'spdU_Voltage
        '
        Me.spdU_Voltage.BackColor = System.Drawing.Color.Transparent
        Me.spdU_Voltage.FiveSubDiv = True
        Me.spdU_Voltage.Location = New System.Drawing.Point(3, 25)
        Me.spdU_Voltage.Margin = New System.Windows.Forms.Padding(4)
        Me.spdU_Voltage.MaxValue = 500
        Me.spdU_Voltage.MinValue = 0.0!
        Me.spdU_Voltage.Name = "spdU_Voltage"
        Me.spdU_Voltage.OverValue = 0
        Me.spdU_Voltage.ParameterName = " "
        Me.spdU_Voltage.Size = New System.Drawing.Size(161, 157)
        Me.spdU_Voltage.Speed = 0.0!
        Me.spdU_Voltage.TabIndex = 0
        Me.spdU_Voltage.UnderValue = 0
        Me.spdU_Voltage.UnitValue = "V"
        '
        'grpGLoad
        '
        Me.grpGLoad.Controls.Add(Me.spdG_I_T)
        Me.grpGLoad.Controls.Add(Me.Label52)
        Me.grpGLoad.Controls.Add(Me.lblGKW)
        Me.grpGLoad.Controls.Add(Me.spdG_I_R)
        Me.grpGLoad.Controls.Add(Me.spdG_I_S)
        Me.grpGLoad.Location = New System.Drawing.Point(181, 3)
        Me.grpGLoad.Name = "grpGLoad"
        Me.grpGLoad.Size = New System.Drawing.Size(486, 212)
        Me.grpGLoad.TabIndex = 48
        Me.grpGLoad.TabStop = False
        Me.grpGLoad.Text = "Load Readings"
        '
        'spdG_I_T
        '
        Me.spdG_I_T.BackColor = System.Drawing.Color.Transparent
        Me.spdG_I_T.FiveSubDiv = True
        Me.spdG_I_T.Location = New System.Drawing.Point(322, 25)
        Me.spdG_I_T.Margin = New System.Windows.Forms.Padding(4)
        Me.spdG_I_T.MaxValue = 400
        Me.spdG_I_T.MinValue = 0.0!
        Me.spdG_I_T.Name = "spdG_I_T"
        Me.spdG_I_T.OverValue = 0
        Me.spdG_I_T.ParameterName = "I  -  T"
        Me.spdG_I_T.Size = New System.Drawing.Size(161, 157)
        Me.spdG_I_T.Speed = 0.0!
        Me.spdG_I_T.TabIndex = 46
        Me.spdG_I_T.UnderValue = 0
        Me.spdG_I_T.UnitValue = "A"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(167, 186)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(29, 16)
        Me.Label52.TabIndex = 38
        Me.Label52.Text = "KW"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGKW
        '
        Me.lblGKW.BackColor = System.Drawing.Color.FloralWhite
        Me.lblGKW.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGKW.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGKW.Location = New System.Drawing.Point(202, 186)
        Me.lblGKW.Name = "lblGKW"
        Me.lblGKW.Size = New System.Drawing.Size(75, 20)
        Me.lblGKW.TabIndex = 43
        Me.lblGKW.Text = "0"
        Me.lblGKW.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'spdG_I_R
        '
        Me.spdG_I_R.BackColor = System.Drawing.Color.Transparent
        Me.spdG_I_R.FiveSubDiv = True
        Me.spdG_I_R.Location = New System.Drawing.Point(1, 25)
        Me.spdG_I_R.Margin = New System.Windows.Forms.Padding(4)
        Me.spdG_I_R.MaxValue = 400
        Me.spdG_I_R.MinValue = 0.0!
        Me.spdG_I_R.Name = "spdG_I_R"
        Me.spdG_I_R.OverValue = 0
        Me.spdG_I_R.ParameterName = "I  -  R"
        Me.spdG_I_R.Size = New System.Drawing.Size(161, 157)
        Me.spdG_I_R.Speed = 0.0!
        Me.spdG_I_R.TabIndex = 44
        Me.spdG_I_R.UnderValue = 0
        Me.spdG_I_R.UnitValue = "A"
        '
        'spdG_I_S
        '
        Me.spdG_I_S.BackColor = System.Drawing.Color.Transparent
        Me.spdG_I_S.FiveSubDiv = True
        Me.spdG_I_S.Location = New System.Drawing.Point(161, 25)
        Me.spdG_I_S.Margin = New System.Windows.Forms.Padding(4)
        Me.spdG_I_S.MaxValue = 400
        Me.spdG_I_S.MinValue = 0.0!
        Me.spdG_I_S.Name = "spdG_I_S"
        Me.spdG_I_S.OverValue = 0
        Me.spdG_I_S.ParameterName = "I  -  S"
        Me.spdG_I_S.Size = New System.Drawing.Size(161, 157)
        Me.spdG_I_S.Speed = 0.0!
        Me.spdG_I_S.TabIndex = 45
        Me.spdG_I_S.UnderValue = 0
        Me.spdG_I_S.UnitValue = "A"
        '
        'grpGenerator
        '
        Me.grpGenerator.Controls.Add(Me.btnGScroll)
        Me.grpGenerator.Controls.Add(Me.spdG_Freq)
        Me.grpGenerator.Controls.Add(Me.spdG_Voltage)
        Me.grpGenerator.Location = New System.Drawing.Point(672, 3)
        Me.grpGenerator.Name = "grpGenerator"
        Me.grpGenerator.Size = New System.Drawing.Size(171, 517)
        Me.grpGenerator.TabIndex = 39
        Me.grpGenerator.TabStop = False
        Me.grpGenerator.Text = "Generator Readings"
        '
        'btnGScroll
        '
        Me.btnGScroll.Location = New System.Drawing.Point(63, 190)
        Me.btnGScroll.Name = "btnGScroll"
        Me.btnGScroll.Size = New System.Drawing.Size(53, 23)
        Me.btnGScroll.TabIndex = 44
        Me.btnGScroll.Text = "Scroll"
        Me.btnGScroll.UseVisualStyleBackColor = True
        '
        'spdG_Freq
        '
        Me.spdG_Freq.BackColor = System.Drawing.Color.Transparent
        Me.spdG_Freq.FiveSubDiv = True
        Me.spdG_Freq.Location = New System.Drawing.Point(7, 239)
        Me.spdG_Freq.Margin = New System.Windows.Forms.Padding(5)
        Me.spdG_Freq.MaxValue = 100
        Me.spdG_Freq.MinValue = 0.0!
        Me.spdG_Freq.Name = "spdG_Freq"
        Me.spdG_Freq.OverValue = 0
        Me.spdG_Freq.ParameterName = "G Freq"
        Me.spdG_Freq.Size = New System.Drawing.Size(161, 157)
        Me.spdG_Freq.Speed = 0.0!
        Me.spdG_Freq.TabIndex = 43
        Me.spdG_Freq.UnderValue = 0
        Me.spdG_Freq.UnitValue = "Hz"
        '
        'spdG_Voltage
        '
        Me.spdG_Voltage.BackColor = System.Drawing.Color.Transparent
        Me.spdG_Voltage.FiveSubDiv = True
        Me.spdG_Voltage.Location = New System.Drawing.Point(7, 25)
        Me.spdG_Voltage.Margin = New System.Windows.Forms.Padding(5)
        Me.spdG_Voltage.MaxValue = 500
        Me.spdG_Voltage.MinValue = 0.0!
        Me.spdG_Voltage.Name = "spdG_Voltage"
        Me.spdG_Voltage.OverValue = 0
        Me.spdG_Voltage.ParameterName = " "
        Me.spdG_Voltage.Size = New System.Drawing.Size(161, 157)
        Me.spdG_Voltage.Speed = 0.0!
        Me.spdG_Voltage.TabIndex = 42
        Me.spdG_Voltage.UnderValue = 0
        Me.spdG_Voltage.UnitValue = "V"
        '
        'ParamTab
        '
        Me.ParamTab.BackgroundImage = My.Resources.Resources.background
        Me.ParamTab.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ParamTab.Controls.Add(Me.btnSaveParameters)
        Me.ParamTab.Controls.Add(Me.btnLoadParameters)
        Me.ParamTab.Controls.Add(Me.btnUpdateParameter)
        Me.ParamTab.Controls.Add(Me.btnLoadFactorySettings)
        Me.ParamTab.Controls.Add(Me.DataGridView1)
        Me.ParamTab.Location = New System.Drawing.Point(4, 25)
        Me.ParamTab.Name = "ParamTab"
        Me.ParamTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ParamTab.Size = New System.Drawing.Size(853, 526)
        Me.ParamTab.TabIndex = 7
        Me.ParamTab.Text = "Parameters"
        Me.ParamTab.UseVisualStyleBackColor = True
        '
        'btnSaveParameters
        '
        Me.btnSaveParameters.Location = New System.Drawing.Point(10, 329)
        Me.btnSaveParameters.Name = "btnSaveParameters"
        Me.btnSaveParameters.Size = New System.Drawing.Size(142, 29)
        Me.btnSaveParameters.TabIndex = 112
        Me.btnSaveParameters.Text = "Save Parameters"
        Me.btnSaveParameters.UseVisualStyleBackColor = True
        '
        'btnLoadParameters
        '
        Me.btnLoadParameters.Location = New System.Drawing.Point(10, 141)
        Me.btnLoadParameters.Name = "btnLoadParameters"
        Me.btnLoadParameters.Size = New System.Drawing.Size(142, 29)
        Me.btnLoadParameters.TabIndex = 111
        Me.btnLoadParameters.Text = "Load Parameters"
        Me.btnLoadParameters.UseVisualStyleBackColor = True
        '
        'btnUpdateParameter
        '
        Me.btnUpdateParameter.Location = New System.Drawing.Point(703, 329)
        Me.btnUpdateParameter.Name = "btnUpdateParameter"
        Me.btnUpdateParameter.Size = New System.Drawing.Size(142, 29)
        Me.btnUpdateParameter.TabIndex = 113
        Me.btnUpdateParameter.Text = "Update Parameters"
        Me.btnUpdateParameter.UseVisualStyleBackColor = True
        '
        'btnLoadFactorySettings
        '
        Me.btnLoadFactorySettings.Location = New System.Drawing.Point(703, 141)
        Me.btnLoadFactorySettings.Name = "btnLoadFactorySettings"
        Me.btnLoadFactorySettings.Size = New System.Drawing.Size(142, 29)
        Me.btnLoadFactorySettings.TabIndex = 110
        Me.btnLoadFactorySettings.Text = "Factory Settings"
        Me.btnLoadFactorySettings.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ParameterAlias, Me.ParameterDescription, Me.ParameterValue})
        Me.DataGridView1.Location = New System.Drawing.Point(159, 6)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(537, 514)
        Me.DataGridView1.TabIndex = 0
        '
        'ParameterAlias
        '
        Me.ParameterAlias.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ParameterAlias.HeaderText = "Display"
        Me.ParameterAlias.Name = "ParameterAlias"
        Me.ParameterAlias.ReadOnly = True
        Me.ParameterAlias.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ParameterAlias.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ParameterAlias.Width = 60
        '
        'ParameterDescription
        '
        Me.ParameterDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ParameterDescription.HeaderText = "Parameter Description"
        Me.ParameterDescription.Name = "ParameterDescription"
        Me.ParameterDescription.ReadOnly = True
        Me.ParameterDescription.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ParameterDescription.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ParameterDescription.Width = 160
        '
        'ParameterValue
        '
        Me.ParameterValue.CellTemplate = New SURFControl.ParameterValueCell
        Me.ParameterValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ParameterValue.HeaderText = "Parameter Value"
        Me.ParameterValue.MaxInputLength = 18
        Me.ParameterValue.MinimumWidth = 195
        Me.ParameterValue.Name = "ParameterValue"
        Me.ParameterValue.ReadOnly = False
        Me.ParameterValue.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ParameterValue.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ParameterValue.Width = 195
        '
        'StatusStrip
        '
        Me.StatusStrip.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel, Me.OtherSurfStatus})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 585)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(861, 22)
        Me.StatusStrip.TabIndex = 13
        Me.StatusStrip.Text = "StatusStrip"
        '
        'StatusLabel
        '
        Me.StatusLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(96, 17)
        Me.StatusLabel.Text = "No Connection..."
        '
        'OtherSurfStatus
        '
        Me.OtherSurfStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OtherSurfStatus.Name = "OtherSurfStatus"
        Me.OtherSurfStatus.Size = New System.Drawing.Size(750, 17)
        Me.OtherSurfStatus.Spring = True
        '
        'MainToolBar
        '
        Me.MainToolBar.AutoSize = False
        Me.MainToolBar.BackColor = System.Drawing.Color.Transparent
        Me.MainToolBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConnectionMenu, Me.EditMenu, Me.ViewMenu, Me.ToolsMenu, Me.WindowsMenu, Me.HelpMenu})
        Me.MainToolBar.Location = New System.Drawing.Point(0, 0)
        Me.MainToolBar.MdiWindowListItem = Me.WindowsMenu
        Me.MainToolBar.Name = "MainToolBar"
        Me.MainToolBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MainToolBar.Size = New System.Drawing.Size(861, 24)
        Me.MainToolBar.TabIndex = 16
        Me.MainToolBar.Text = "MenuStrip"
        '
        'ConnectionMenu
        '
        Me.ConnectionMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadToolStrip, Me.SaveToolStrip, Me.ToolStripSeparator16, Me.OptionToolStrip, Me.StartToolStrip, Me.StopToolStrip, Me.ToolStripSeparator19, Me.ExitToolStripMenuItem1})
        Me.ConnectionMenu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConnectionMenu.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.ConnectionMenu.Name = "ConnectionMenu"
        Me.ConnectionMenu.Size = New System.Drawing.Size(38, 20)
        Me.ConnectionMenu.Text = "&File"
        '
        'LoadToolStrip
        '
        Me.LoadToolStrip.Image = CType(resources.GetObject("LoadToolStrip.Image"), System.Drawing.Image)
        Me.LoadToolStrip.ImageTransparentColor = System.Drawing.Color.Black
        Me.LoadToolStrip.Name = "LoadToolStrip"
        Me.LoadToolStrip.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.LoadToolStrip.Size = New System.Drawing.Size(215, 22)
        Me.LoadToolStrip.Text = "&Load Parameters"
        '
        'SaveToolStrip
        '
        Me.SaveToolStrip.Image = CType(resources.GetObject("SaveToolStrip.Image"), System.Drawing.Image)
        Me.SaveToolStrip.ImageTransparentColor = System.Drawing.Color.Black
        Me.SaveToolStrip.Name = "SaveToolStrip"
        Me.SaveToolStrip.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveToolStrip.Size = New System.Drawing.Size(215, 22)
        Me.SaveToolStrip.Text = "&Save Parameters"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(212, 6)
        '
        'OptionToolStrip
        '
        Me.OptionToolStrip.ImageTransparentColor = System.Drawing.Color.Black
        Me.OptionToolStrip.Name = "OptionToolStrip"
        Me.OptionToolStrip.Size = New System.Drawing.Size(215, 22)
        Me.OptionToolStrip.Text = "Sampling Options"
        '
        'StartToolStrip
        '
        Me.StartToolStrip.ImageTransparentColor = System.Drawing.Color.Black
        Me.StartToolStrip.Name = "StartToolStrip"
        Me.StartToolStrip.Size = New System.Drawing.Size(215, 22)
        Me.StartToolStrip.Text = "Start Sampling"
        '
        'StopToolStrip
        '
        Me.StopToolStrip.Name = "StopToolStrip"
        Me.StopToolStrip.Size = New System.Drawing.Size(215, 22)
        Me.StopToolStrip.Text = "Stop Sampling"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(212, 6)
        '
        'ExitToolStripMenuItem1
        '
        Me.ExitToolStripMenuItem1.Name = "ExitToolStripMenuItem1"
        Me.ExitToolStripMenuItem1.Size = New System.Drawing.Size(215, 22)
        Me.ExitToolStripMenuItem1.Text = "E&xit"
        '
        'EditMenu
        '
        Me.EditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutMenuItem, Me.CopyMenuItem, Me.PasteMenuItem})
        Me.EditMenu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EditMenu.Name = "EditMenu"
        Me.EditMenu.Size = New System.Drawing.Size(40, 20)
        Me.EditMenu.Text = "&Edit"
        '
        'CutMenuItem
        '
        Me.CutMenuItem.Image = CType(resources.GetObject("CutMenuItem.Image"), System.Drawing.Image)
        Me.CutMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.CutMenuItem.Name = "CutMenuItem"
        Me.CutMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.CutMenuItem.Text = "Cu&t"
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Image = CType(resources.GetObject("CopyMenuItem.Image"), System.Drawing.Image)
        Me.CopyMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.CopyMenuItem.Name = "CopyMenuItem"
        Me.CopyMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.CopyMenuItem.Text = "&Copy"
        '
        'PasteMenuItem
        '
        Me.PasteMenuItem.Image = CType(resources.GetObject("PasteMenuItem.Image"), System.Drawing.Image)
        Me.PasteMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PasteMenuItem.Name = "PasteMenuItem"
        Me.PasteMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.PasteMenuItem.Text = "&Paste"
        '
        'ViewMenu
        '
        Me.ViewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusBar, Me.CalenderToolStripMenuItem})
        Me.ViewMenu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ViewMenu.Name = "ViewMenu"
        Me.ViewMenu.Size = New System.Drawing.Size(45, 20)
        Me.ViewMenu.Text = "&View"
        '
        'StatusBar
        '
        Me.StatusBar.Checked = True
        Me.StatusBar.CheckOnClick = True
        Me.StatusBar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Size = New System.Drawing.Size(146, 22)
        Me.StatusBar.Text = "&Status Bar"
        '
        'CalenderToolStripMenuItem
        '
        Me.CalenderToolStripMenuItem.Checked = True
        Me.CalenderToolStripMenuItem.CheckOnClick = True
        Me.CalenderToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CalenderToolStripMenuItem.Name = "CalenderToolStripMenuItem"
        Me.CalenderToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.CalenderToolStripMenuItem.Text = "Calender Bar"
        '
        'ToolsMenu
        '
        Me.ToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Options})
        Me.ToolsMenu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolsMenu.Name = "ToolsMenu"
        Me.ToolsMenu.Size = New System.Drawing.Size(49, 20)
        Me.ToolsMenu.Text = "&Tools"
        '
        'Options
        '
        Me.Options.Name = "Options"
        Me.Options.Size = New System.Drawing.Size(117, 22)
        Me.Options.Text = "&Options"
        '
        'WindowsMenu
        '
        Me.WindowsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowCommunication, Me.ShowSurfStatus, Me.ShowDataCollection, Me.ShowGenReading, Me.ShowParameters})
        Me.WindowsMenu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WindowsMenu.Name = "WindowsMenu"
        Me.WindowsMenu.Size = New System.Drawing.Size(69, 20)
        Me.WindowsMenu.Text = "&Windows"
        '
        'ShowCommunication
        '
        Me.ShowCommunication.Name = "ShowCommunication"
        Me.ShowCommunication.Size = New System.Drawing.Size(200, 22)
        Me.ShowCommunication.Text = "Connection"
        '
        'ShowSurfStatus
        '
        Me.ShowSurfStatus.Name = "ShowSurfStatus"
        Me.ShowSurfStatus.Size = New System.Drawing.Size(200, 22)
        Me.ShowSurfStatus.Text = "SURF Status"
        '
        'ShowDataCollection
        '
        Me.ShowDataCollection.Name = "ShowDataCollection"
        Me.ShowDataCollection.Size = New System.Drawing.Size(200, 22)
        Me.ShowDataCollection.Text = "Data Collection Center"
        '
        'ShowGenReading
        '
        Me.ShowGenReading.Name = "ShowGenReading"
        Me.ShowGenReading.Size = New System.Drawing.Size(200, 22)
        Me.ShowGenReading.Text = "Readings"
        '
        'ShowParameters
        '
        Me.ShowParameters.Name = "ShowParameters"
        Me.ShowParameters.Size = New System.Drawing.Size(200, 22)
        Me.ShowParameters.Text = "Parameters"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem53, Me.ToolStripMenuItem54, Me.ToolStripMenuItem55, Me.ToolStripSeparator23, Me.ShowAbout})
        Me.HelpMenu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(44, 20)
        Me.HelpMenu.Text = "&Help"
        '
        'ToolStripMenuItem53
        '
        Me.ToolStripMenuItem53.Name = "ToolStripMenuItem53"
        Me.ToolStripMenuItem53.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem53.Size = New System.Drawing.Size(174, 22)
        Me.ToolStripMenuItem53.Text = "&Contents"
        '
        'ToolStripMenuItem54
        '
        Me.ToolStripMenuItem54.Image = CType(resources.GetObject("ToolStripMenuItem54.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem54.ImageTransparentColor = System.Drawing.Color.Black
        Me.ToolStripMenuItem54.Name = "ToolStripMenuItem54"
        Me.ToolStripMenuItem54.Size = New System.Drawing.Size(174, 22)
        Me.ToolStripMenuItem54.Text = "&Index"
        '
        'ToolStripMenuItem55
        '
        Me.ToolStripMenuItem55.Image = CType(resources.GetObject("ToolStripMenuItem55.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem55.ImageTransparentColor = System.Drawing.Color.Black
        Me.ToolStripMenuItem55.Name = "ToolStripMenuItem55"
        Me.ToolStripMenuItem55.Size = New System.Drawing.Size(174, 22)
        Me.ToolStripMenuItem55.Text = "&Search"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(171, 6)
        '
        'ShowAbout
        '
        Me.ShowAbout.Name = "ShowAbout"
        Me.ShowAbout.Size = New System.Drawing.Size(174, 22)
        Me.ShowAbout.Text = "&About ..."
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.DateTimePicker1.CustomFormat = "dddd MMM dd, yyyy - hh:mm tt"
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(612, 1)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(249, 20)
        Me.DateTimePicker1.TabIndex = 14
        Me.DateTimePicker1.Value = New Date(2009, 6, 23, 12, 0, 0, 0)
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "txt"
        Me.OpenFileDialog1.FileName = "Parameters"
        Me.OpenFileDialog1.Filter = "Text Files |*.txt|All Files|*.*"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "txt"
        Me.SaveFileDialog1.FileName = "Parameters"
        Me.SaveFileDialog1.Filter = "Text Files |*.txt|All Files|*.*"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(238, 160)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(49, 16)
        Me.Label32.TabIndex = 46
        Me.Label32.Text = "Deg. C"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Serial_Port
        '
        Me.Serial_Port.DtrEnable = True
        Me.Serial_Port.ReceivedBytesThreshold = 1000
        Me.Serial_Port.WriteTimeout = 500
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 500
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Display"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn2.HeaderText = "Parameter Description"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn3.HeaderText = "Parameter Value"
        Me.DataGridViewTextBoxColumn3.MaxInputLength = 18
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 195
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'SURFMainWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(861, 607)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.MainTabs)
        Me.Controls.Add(Me.MainToolBar)
        Me.DoubleBuffered = True
        Me.MaximizeBox = False
        Me.Name = "SURFMainWindow"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SURF Control"
        Me.MainTabs.ResumeLayout(False)
        Me.CommTab.ResumeLayout(False)
        Me.grpAddData.ResumeLayout(False)
        Me.grpAddData.PerformLayout()
        Me.grpConnection.ResumeLayout(False)
        Me.grpConnection.PerformLayout()
        Me.ControlTab.ResumeLayout(False)
        Me.ControlTab.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.pnlAMF.ResumeLayout(False)
        Me.pnlAMF.PerformLayout()
        Me.pnlAST.ResumeLayout(False)
        Me.pnlAST.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.DataCenter.ResumeLayout(False)
        Me.DataCenter.PerformLayout()
        Me.ReadingsTab.ResumeLayout(False)
        Me.grpEngine.ResumeLayout(False)
        Me.grpEngine.PerformLayout()
        Me.grpUtility.ResumeLayout(False)
        Me.grpGLoad.ResumeLayout(False)
        Me.grpGLoad.PerformLayout()
        Me.grpGenerator.ResumeLayout(False)
        Me.ParamTab.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.MainToolBar.ResumeLayout(False)
        Me.MainToolBar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
