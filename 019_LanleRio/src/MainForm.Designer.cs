namespace LanleRio
{
	/// <summary>
	/// The MainForm partial class InitializeComponent() method
	/// contains the generated User Interface code.
	/// </summary>
	public partial class MainForm
	{
		/// <summary>
		/// Initialize all the elements on the form.</summary>
		private void InitializeComponent ()
		{
			this.components = new System.ComponentModel.Container ();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager (typeof (LanleRio.MainForm));
			System.Windows.Forms.DataVisualization.Charting.ChartArea chartArea1 = new System.Windows.Forms.DataVisualization.Charting.ChartArea ();
			System.Windows.Forms.DataVisualization.Charting.Series series1 = new System.Windows.Forms.DataVisualization.Charting.Series ();
			System.Windows.Forms.DataVisualization.Charting.ChartArea chartArea2 = new System.Windows.Forms.DataVisualization.Charting.ChartArea ();
			System.Windows.Forms.DataVisualization.Charting.ChartArea chartArea3 = new System.Windows.Forms.DataVisualization.Charting.ChartArea ();
			this.serialPort = new System.IO.Ports.SerialPort (this.components);
			this.rawDataInTextbox = new System.Windows.Forms.TextBox ();
			this.realtimeGripForceTextBox = new System.Windows.Forms.TextBox ();
			this.realtimeRPMtextBox = new System.Windows.Forms.TextBox ();
			this.sendTextBox = new System.Windows.Forms.TextBox ();
			this.sendButton = new System.Windows.Forms.Button ();
			this.mainTabControl = new System.Windows.Forms.TabControl ();
			this.homeTabPage = new System.Windows.Forms.TabPage ();
			this.homeTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel ();
			this.pointsProgressBar = new System.Windows.Forms.ProgressBar ();
			this.mainHomeTabPanel = new System.Windows.Forms.Panel ();
			this.chartPanel = new System.Windows.Forms.Panel ();
			this.tableLayoutPanel13 = new System.Windows.Forms.TableLayoutPanel ();
			this.forceRpmChartControl = new System.Windows.Forms.DataVisualization.Charting.Chart ();
			this.tableLayoutPanel14 = new System.Windows.Forms.TableLayoutPanel ();
			this.panel1 = new System.Windows.Forms.Panel ();
			this.chartZoomInButton = new System.Windows.Forms.Button ();
			this.chartLeftButton = new System.Windows.Forms.Button ();
			this.chartZoomOutButton = new System.Windows.Forms.Button ();
			this.chartRightButton = new System.Windows.Forms.Button ();
			this.chartZoomAllButton = new System.Windows.Forms.Button ();
			this.chartUpButton = new System.Windows.Forms.Button ();
			this.chartDownButton = new System.Windows.Forms.Button ();
			this.automaticTestPanel = new System.Windows.Forms.Panel ();
			this.automaticTestLayoutTable = new System.Windows.Forms.TableLayoutPanel ();
			this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel ();
			this.pictureBox1 = new System.Windows.Forms.PictureBox ();
			this.automaticTestSetupInstructionsLabel = new System.Windows.Forms.Label ();
			this.tableLayoutPanel2 = new System.Windows.Forms.TableLayoutPanel ();
			this.panel3 = new System.Windows.Forms.Panel ();
			this.automaticTestDwellLabel = new System.Windows.Forms.Label ();
			this.automaticTestDwellTextBox = new System.Windows.Forms.TextBox ();
			this.automaticTestStepNumLabel = new System.Windows.Forms.Label ();
			this.automaticTestMinRPMlabel = new System.Windows.Forms.Label ();
			this.automaticTestMinRpmTextBox = new System.Windows.Forms.TextBox ();
			this.automaticTestMaxRPMlabel = new System.Windows.Forms.Label ();
			this.prepareProgramButton = new System.Windows.Forms.Button ();
			this.automaticTestMaxRpmTextBox = new System.Windows.Forms.TextBox ();
			this.automaticTestStepsTextBox = new System.Windows.Forms.TextBox ();
			this.rigthSpindleRadioButton = new System.Windows.Forms.RadioButton ();
			this.leftSpindleRadioButton = new System.Windows.Forms.RadioButton ();
			this.generatedProgramLabel = new System.Windows.Forms.Label ();
			this.tableLayoutPanel4 = new System.Windows.Forms.TableLayoutPanel ();
			this.startAutomaticTestButton = new System.Windows.Forms.Button ();
			this.automaticTestTitleLabel = new System.Windows.Forms.Label ();
			this.manualTestPanel = new System.Windows.Forms.Panel ();
			this.tableLayoutPanel5 = new System.Windows.Forms.TableLayoutPanel ();
			this.tableLayoutPanel7 = new System.Windows.Forms.TableLayoutPanel ();
			this.pictureBox2 = new System.Windows.Forms.PictureBox ();
			this.manualTestSetupInstructionsLabel = new System.Windows.Forms.Label ();
			this.tableLayoutPanel9 = new System.Windows.Forms.TableLayoutPanel ();
			this.manualTestMessagesLabel = new System.Windows.Forms.Label ();
			this.panel4 = new System.Windows.Forms.Panel ();
			this.autoStopSamplingCheckBox = new System.Windows.Forms.CheckBox ();
			this.autoStartSamplingCheckBox = new System.Windows.Forms.CheckBox ();
			this.samplingIntervalLabel = new System.Windows.Forms.Label ();
			this.samplingIntervaltextBox = new System.Windows.Forms.TextBox ();
			this.manualTestTitleLabel = new System.Windows.Forms.Label ();
			this.dualChartPanel = new System.Windows.Forms.Panel ();
			this.splitContainer1 = new System.Windows.Forms.SplitContainer ();
			this.tableLayoutPanel12 = new System.Windows.Forms.TableLayoutPanel ();
			this.forceTimeChartControl = new System.Windows.Forms.DataVisualization.Charting.Chart ();
			this.tableLayoutPanel11 = new System.Windows.Forms.TableLayoutPanel ();
			this.rpmTimeChartControl = new System.Windows.Forms.DataVisualization.Charting.Chart ();
			this.SlideoutPanel = new System.Windows.Forms.Panel ();
			this.setMaxRpmPanel = new System.Windows.Forms.Panel ();
			this.setMaxRpmTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel ();
			this.settingsPanel = new System.Windows.Forms.Panel ();
			this.useValuesRightSubRadioButton = new System.Windows.Forms.RadioButton ();
			this.useValuesLeftMainRadioButton = new System.Windows.Forms.RadioButton ();
			this.selectedMaxRPMlabel = new System.Windows.Forms.Label ();
			this.useValuesMaxRPMtextBox = new System.Windows.Forms.TextBox ();
			this.infoPanel = new System.Windows.Forms.Panel ();
			this.useValuesInfoLabel = new System.Windows.Forms.Label ();
			this.buttonsPanel = new System.Windows.Forms.Panel ();
			this.tableLayoutPanel3 = new System.Windows.Forms.TableLayoutPanel ();
			this.useValueCancelButton = new System.Windows.Forms.Button ();
			this.startUseValuesButton = new System.Windows.Forms.Button ();
			this.manualTestControlsPanel = new System.Windows.Forms.Panel ();
			this.tableLayoutPanel8 = new System.Windows.Forms.TableLayoutPanel ();
			this.manualTestStartReadyButton = new System.Windows.Forms.Button ();
			this.manualTestStopButton = new System.Windows.Forms.Button ();
			this.tableLayoutPanel10 = new System.Windows.Forms.TableLayoutPanel ();
			this.manualTestRecordingLabel = new System.Windows.Forms.Label ();
			this.manualTestPointsCollectedLabel = new System.Windows.Forms.Label ();
			this.manualTestBackCancelButton = new System.Windows.Forms.Button ();
			this.machineTabPage = new System.Windows.Forms.TabPage ();
			this.machineTableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel ();
			this.machineMessageLabel = new System.Windows.Forms.Label ();
			this.leftMainSpindlePanel = new System.Windows.Forms.Panel ();
			this.flowLayoutPanel1 = new System.Windows.Forms.FlowLayoutPanel ();
			this.leftRPMPanel = new System.Windows.Forms.Panel ();
			this.leftMainSpindeMaxRPMtextBox = new System.Windows.Forms.TextBox ();
			this.label25 = new System.Windows.Forms.Label ();
			this.gear1leftPanel = new System.Windows.Forms.Panel ();
			this.label20 = new System.Windows.Forms.Label ();
			this.gear1minRPMleftTextBox = new System.Windows.Forms.TextBox ();
			this.gear1RPMleftLabel = new System.Windows.Forms.Label ();
			this.gear1maxRPMleftTextBox = new System.Windows.Forms.TextBox ();
			this.gear2leftPanel = new System.Windows.Forms.Panel ();
			this.label21 = new System.Windows.Forms.Label ();
			this.gear2minRPMleftTextBox = new System.Windows.Forms.TextBox ();
			this.gear2RPMleftLabel = new System.Windows.Forms.Label ();
			this.gear2maxRPMleftTextBox = new System.Windows.Forms.TextBox ();
			this.gear3leftPanel = new System.Windows.Forms.Panel ();
			this.label22 = new System.Windows.Forms.Label ();
			this.gear3minRPMleftTextBox = new System.Windows.Forms.TextBox ();
			this.gear3RPMleftLabel = new System.Windows.Forms.Label ();
			this.gear3maxRPMleftTextBox = new System.Windows.Forms.TextBox ();
			this.gear4leftPanel = new System.Windows.Forms.Panel ();
			this.label23 = new System.Windows.Forms.Label ();
			this.gear4minRPMleftTextBox = new System.Windows.Forms.TextBox ();
			this.gear4RPMleftLabel = new System.Windows.Forms.Label ();
			this.gear4maxRPMleftTextBox = new System.Windows.Forms.TextBox ();
			this.spindle1label = new System.Windows.Forms.Label ();
			this.leftMainGearGroupBox = new System.Windows.Forms.GroupBox ();
			this.leftMainGear1radioButton = new System.Windows.Forms.RadioButton ();
			this.leftMainGear2radioButton = new System.Windows.Forms.RadioButton ();
			this.leftMainGear3radioButton = new System.Windows.Forms.RadioButton ();
			this.leftMainGear4radioButton = new System.Windows.Forms.RadioButton ();
			this.rightSubSpindlePanel = new System.Windows.Forms.Panel ();
			this.flowLayoutPanel2 = new System.Windows.Forms.FlowLayoutPanel ();
			this.rightRPMPanel = new System.Windows.Forms.Panel ();
			this.label18 = new System.Windows.Forms.Label ();
			this.rightSubSpindeMaxRPMtextBox = new System.Windows.Forms.TextBox ();
			this.gear1rightPanel = new System.Windows.Forms.Panel ();
			this.label24 = new System.Windows.Forms.Label ();
			this.gear1minRPMrightTextBox = new System.Windows.Forms.TextBox ();
			this.gear1RPMrightLabel = new System.Windows.Forms.Label ();
			this.gear1maxRPMrightTextBox = new System.Windows.Forms.TextBox ();
			this.gear2rightPanel = new System.Windows.Forms.Panel ();
			this.label26 = new System.Windows.Forms.Label ();
			this.gear2minRPMrightTextBox = new System.Windows.Forms.TextBox ();
			this.gear2RPMrightLabel = new System.Windows.Forms.Label ();
			this.gear2maxRPMrightTextBox = new System.Windows.Forms.TextBox ();
			this.gear3rightPanel = new System.Windows.Forms.Panel ();
			this.label27 = new System.Windows.Forms.Label ();
			this.gear3minRPMrightTextBox = new System.Windows.Forms.TextBox ();
			this.gear3RPMrightLabel = new System.Windows.Forms.Label ();
			this.gear3maxRPMrightTextBox = new System.Windows.Forms.TextBox ();
			this.gear4rightPanel = new System.Windows.Forms.Panel ();
			this.label28 = new System.Windows.Forms.Label ();
			this.gear4minRPMrightTextBox = new System.Windows.Forms.TextBox ();
			this.gear4RPMrightLabel = new System.Windows.Forms.Label ();
			this.gear4maxRPMrightTextBox = new System.Windows.Forms.TextBox ();
			this.spindle2label = new System.Windows.Forms.Label ();
			this.rightSubGearGroupbox = new System.Windows.Forms.GroupBox ();
			this.rightSubGear1radioButton = new System.Windows.Forms.RadioButton ();
			this.rightSubGear2radioButton = new System.Windows.Forms.RadioButton ();
			this.rightSubGear3radioButton = new System.Windows.Forms.RadioButton ();
			this.rightSubGear4radioButton = new System.Windows.Forms.RadioButton ();
			this.bottomPanel = new System.Windows.Forms.Panel ();
			this.tableLayoutPanel6 = new System.Windows.Forms.TableLayoutPanel ();
			this.saveMachineParButton = new System.Windows.Forms.Button ();
			this.panel2 = new System.Windows.Forms.Panel ();
			this.settingsTabPage = new System.Windows.Forms.TabPage ();
			this.panel15 = new System.Windows.Forms.Panel ();
			this.saveSettingsButton = new System.Windows.Forms.Button ();
			this.dataCollectionGroupBox = new System.Windows.Forms.GroupBox ();
			this.enableDataCollectionCheckBox = new System.Windows.Forms.CheckBox ();
			this.excelFilePathTextBox = new System.Windows.Forms.TextBox ();
			this.label16 = new System.Windows.Forms.Label ();
			this.label15 = new System.Windows.Forms.Label ();
			this.browseExcelPathButton = new System.Windows.Forms.Button ();
			this.excelFileNameTextBox = new System.Windows.Forms.TextBox ();
			this.groupBox1 = new System.Windows.Forms.GroupBox ();
			this.logFilePathTextBox = new System.Windows.Forms.TextBox ();
			this.writeLogFileCheckBox = new System.Windows.Forms.CheckBox ();
			this.label17 = new System.Windows.Forms.Label ();
			this.label19 = new System.Windows.Forms.Label ();
			this.logFileNameTextBox = new System.Windows.Forms.TextBox ();
			this.browseLogFilePathButton = new System.Windows.Forms.Button ();
			this.unitsGroupBox = new System.Windows.Forms.GroupBox ();
			this.poundRadioButton = new System.Windows.Forms.RadioButton ();
			this.kiloRadioButton = new System.Windows.Forms.RadioButton ();
			this.newtonRadioButton = new System.Windows.Forms.RadioButton ();
			this.alwaysOnTopCheckBox = new System.Windows.Forms.CheckBox ();
			this.diagnosticTabPage = new System.Windows.Forms.TabPage ();
			this.label12 = new System.Windows.Forms.Label ();
			this.label14 = new System.Windows.Forms.Label ();
			this.label13 = new System.Windows.Forms.Label ();
			this.replyTextBox = new System.Windows.Forms.TextBox ();
			this.infoTextBox8 = new System.Windows.Forms.TextBox ();
			this.infoTextBox7 = new System.Windows.Forms.TextBox ();
			this.infoTextBox6 = new System.Windows.Forms.TextBox ();
			this.infoTextBox5 = new System.Windows.Forms.TextBox ();
			this.infoTextBox4 = new System.Windows.Forms.TextBox ();
			this.infoTextBox3 = new System.Windows.Forms.TextBox ();
			this.infoTextBox2 = new System.Windows.Forms.TextBox ();
			this.infoTextBox1 = new System.Windows.Forms.TextBox ();
			this.readSensorButton = new System.Windows.Forms.Button ();
			this.label11 = new System.Windows.Forms.Label ();
			this.label10 = new System.Windows.Forms.Label ();
			this.label9 = new System.Windows.Forms.Label ();
			this.label8 = new System.Windows.Forms.Label ();
			this.label7 = new System.Windows.Forms.Label ();
			this.label6 = new System.Windows.Forms.Label ();
			this.label5 = new System.Windows.Forms.Label ();
			this.label4 = new System.Windows.Forms.Label ();
			this.aboutTabPage = new System.Windows.Forms.TabPage ();
			this.tableLayoutPanel15 = new System.Windows.Forms.TableLayoutPanel ();
			this.tableLayoutPanel17 = new System.Windows.Forms.TableLayoutPanel ();
			this.panel8 = new System.Windows.Forms.Panel ();
			this.label31 = new System.Windows.Forms.Label ();
			this.label33 = new System.Windows.Forms.Label ();
			this.label37 = new System.Windows.Forms.Label ();
			this.linkLabel1 = new System.Windows.Forms.LinkLabel ();
			this.linkLabel2 = new System.Windows.Forms.LinkLabel ();
			this.tableLayoutPanel16 = new System.Windows.Forms.TableLayoutPanel ();
			this.panel6 = new System.Windows.Forms.Panel ();
			this.aboutVersionLabel = new System.Windows.Forms.Label ();
			this.label29 = new System.Windows.Forms.Label ();
			this.panel7 = new System.Windows.Forms.Panel ();
			this.label34 = new System.Windows.Forms.Label ();
			this.label30 = new System.Windows.Forms.Label ();
			this.label32 = new System.Windows.Forms.Label ();
			this.linkLabel7 = new System.Windows.Forms.LinkLabel ();
			this.label36 = new System.Windows.Forms.Label ();
			this.linkLabel8 = new System.Windows.Forms.LinkLabel ();
			this.label35 = new System.Windows.Forms.Label ();
			this.label3 = new System.Windows.Forms.Label ();
			this.linkLabel3 = new System.Windows.Forms.LinkLabel ();
			this.label38 = new System.Windows.Forms.Label ();
			this.linkLabel4 = new System.Windows.Forms.LinkLabel ();
			this.linkLabel6 = new System.Windows.Forms.LinkLabel ();
			this.linkLabel5 = new System.Windows.Forms.LinkLabel ();
			this.tasksImageList = new System.Windows.Forms.ImageList (this.components);
			this.label1 = new System.Windows.Forms.Label ();
			this.label2 = new System.Windows.Forms.Label ();
			this.unitLabel = new System.Windows.Forms.Label ();
			this.linkOnOffCheckBox = new System.Windows.Forms.CheckBox ();
			this.zeroSetButton = new System.Windows.Forms.Button ();
			this.setMaxRpmButton = new System.Windows.Forms.Button ();
			this.automaticTestButton = new System.Windows.Forms.Button ();
			this.messageListBox = new System.Windows.Forms.ListBox ();
			this.mainTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel ();
			this.topTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel ();
			this.realTimeDataTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel ();
			this.realTimeDataPanel = new System.Windows.Forms.Panel ();
			this.panel5 = new System.Windows.Forms.Panel ();
			this.pictureBox3 = new System.Windows.Forms.PictureBox ();
			this.messagesTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel ();
			this.manualTestButton = new System.Windows.Forms.Button ();
			this.bottomTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel ();
			this.lorvelioPictureBox = new System.Windows.Forms.PictureBox ();
			this.galnedorPictureBox = new System.Windows.Forms.PictureBox ();
			this.bluetoothPictureBox = new System.Windows.Forms.PictureBox ();
			this.folderBrowserDialog = new System.Windows.Forms.FolderBrowserDialog ();
			this.infoToolTip = new System.Windows.Forms.ToolTip (this.components);
			this.updateRealtimeValuesTimer = new System.Windows.Forms.Timer (this.components);
			this.SensorSimulationTimer = new System.Windows.Forms.Timer (this.components);
			this.mainTabControl.SuspendLayout ();
			this.homeTabPage.SuspendLayout ();
			this.homeTableLayoutPanel.SuspendLayout ();
			this.mainHomeTabPanel.SuspendLayout ();
			this.chartPanel.SuspendLayout ();
			this.tableLayoutPanel13.SuspendLayout ();
			((System.ComponentModel.ISupportInitialize)(this.forceRpmChartControl)).BeginInit ();
			this.tableLayoutPanel14.SuspendLayout ();
			this.panel1.SuspendLayout ();
			this.automaticTestPanel.SuspendLayout ();
			this.automaticTestLayoutTable.SuspendLayout ();
			this.tableLayoutPanel1.SuspendLayout ();
			((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit ();
			this.tableLayoutPanel2.SuspendLayout ();
			this.panel3.SuspendLayout ();
			this.tableLayoutPanel4.SuspendLayout ();
			this.manualTestPanel.SuspendLayout ();
			this.tableLayoutPanel5.SuspendLayout ();
			this.tableLayoutPanel7.SuspendLayout ();
			((System.ComponentModel.ISupportInitialize)(this.pictureBox2)).BeginInit ();
			this.tableLayoutPanel9.SuspendLayout ();
			this.panel4.SuspendLayout ();
			this.dualChartPanel.SuspendLayout ();
			((System.ComponentModel.ISupportInitialize)(this.splitContainer1)).BeginInit ();
			this.splitContainer1.Panel1.SuspendLayout ();
			this.splitContainer1.Panel2.SuspendLayout ();
			this.splitContainer1.SuspendLayout ();
			this.tableLayoutPanel12.SuspendLayout ();
			((System.ComponentModel.ISupportInitialize)(this.forceTimeChartControl)).BeginInit ();
			this.tableLayoutPanel11.SuspendLayout ();
			((System.ComponentModel.ISupportInitialize)(this.rpmTimeChartControl)).BeginInit ();
			this.SlideoutPanel.SuspendLayout ();
			this.setMaxRpmPanel.SuspendLayout ();
			this.setMaxRpmTableLayoutPanel.SuspendLayout ();
			this.settingsPanel.SuspendLayout ();
			this.infoPanel.SuspendLayout ();
			this.buttonsPanel.SuspendLayout ();
			this.tableLayoutPanel3.SuspendLayout ();
			this.manualTestControlsPanel.SuspendLayout ();
			this.tableLayoutPanel8.SuspendLayout ();
			this.tableLayoutPanel10.SuspendLayout ();
			this.machineTabPage.SuspendLayout ();
			this.machineTableLayoutPanel1.SuspendLayout ();
			this.leftMainSpindlePanel.SuspendLayout ();
			this.flowLayoutPanel1.SuspendLayout ();
			this.leftRPMPanel.SuspendLayout ();
			this.gear1leftPanel.SuspendLayout ();
			this.gear2leftPanel.SuspendLayout ();
			this.gear3leftPanel.SuspendLayout ();
			this.gear4leftPanel.SuspendLayout ();
			this.leftMainGearGroupBox.SuspendLayout ();
			this.rightSubSpindlePanel.SuspendLayout ();
			this.flowLayoutPanel2.SuspendLayout ();
			this.rightRPMPanel.SuspendLayout ();
			this.gear1rightPanel.SuspendLayout ();
			this.gear2rightPanel.SuspendLayout ();
			this.gear3rightPanel.SuspendLayout ();
			this.gear4rightPanel.SuspendLayout ();
			this.rightSubGearGroupbox.SuspendLayout ();
			this.bottomPanel.SuspendLayout ();
			this.tableLayoutPanel6.SuspendLayout ();
			this.settingsTabPage.SuspendLayout ();
			this.panel15.SuspendLayout ();
			this.dataCollectionGroupBox.SuspendLayout ();
			this.groupBox1.SuspendLayout ();
			this.unitsGroupBox.SuspendLayout ();
			this.diagnosticTabPage.SuspendLayout ();
			this.aboutTabPage.SuspendLayout ();
			this.tableLayoutPanel15.SuspendLayout ();
			this.tableLayoutPanel17.SuspendLayout ();
			this.panel8.SuspendLayout ();
			this.tableLayoutPanel16.SuspendLayout ();
			this.panel6.SuspendLayout ();
			this.panel7.SuspendLayout ();
			this.mainTableLayoutPanel.SuspendLayout ();
			this.topTableLayoutPanel.SuspendLayout ();
			this.realTimeDataTableLayoutPanel.SuspendLayout ();
			this.realTimeDataPanel.SuspendLayout ();
			this.panel5.SuspendLayout ();
			((System.ComponentModel.ISupportInitialize)(this.pictureBox3)).BeginInit ();
			this.messagesTableLayoutPanel.SuspendLayout ();
			this.bottomTableLayoutPanel.SuspendLayout ();
			((System.ComponentModel.ISupportInitialize)(this.lorvelioPictureBox)).BeginInit ();
			((System.ComponentModel.ISupportInitialize)(this.galnedorPictureBox)).BeginInit ();
			((System.ComponentModel.ISupportInitialize)(this.bluetoothPictureBox)).BeginInit ();
			this.SuspendLayout ();
			// 
			// serialPort
			// 
			// Mono's SerialPort implements neither DiscardNull nor ReceivedBytesThreshold (their setters throw).
			if (System.Type.GetType ("Mono.Runtime") == null)
				this.serialPort.DiscardNull = true;

			this.serialPort.PortName = "COM4";
			this.serialPort.ReadTimeout = 1000;
			if (System.Type.GetType ("Mono.Runtime") == null)
				this.serialPort.ReceivedBytesThreshold = 12;

			this.serialPort.WriteTimeout = 1000;
			this.serialPort.DataReceived += new System.IO.Ports.SerialDataReceivedEventHandler (this.SerialPort_DataReceived);

			// 
			// rawDataInTextbox
			// 
			resources.ApplyResources (this.rawDataInTextbox, "rawDataInTextbox");
			this.rawDataInTextbox.Name = "rawDataInTextbox";
			// 
			// realtimeGripForceTextBox
			// 
			this.realtimeGripForceTextBox.BackColor = System.Drawing.Color.LightSteelBlue;
			this.realtimeGripForceTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None;
			resources.ApplyResources (this.realtimeGripForceTextBox, "realtimeGripForceTextBox");
			this.realtimeGripForceTextBox.ForeColor = System.Drawing.Color.Blue;
			this.realtimeGripForceTextBox.Name = "realtimeGripForceTextBox";
			this.realtimeGripForceTextBox.ReadOnly = true;
			// 
			// realtimeRPMtextBox
			// 
			this.realtimeRPMtextBox.BackColor = System.Drawing.Color.LightSteelBlue;
			this.realtimeRPMtextBox.BorderStyle = System.Windows.Forms.BorderStyle.None;
			resources.ApplyResources (this.realtimeRPMtextBox, "realtimeRPMtextBox");
			this.realtimeRPMtextBox.ForeColor = System.Drawing.Color.Blue;
			this.realtimeRPMtextBox.Name = "realtimeRPMtextBox";
			this.realtimeRPMtextBox.ReadOnly = true;
			// 
			// sendTextBox
			// 
			resources.ApplyResources (this.sendTextBox, "sendTextBox");
			this.sendTextBox.Name = "sendTextBox";
			// 
			// sendButton
			// 
			resources.ApplyResources (this.sendButton, "sendButton");
			this.sendButton.Name = "sendButton";
			this.sendButton.UseVisualStyleBackColor = true;
			this.sendButton.Click += new System.EventHandler (this.SendButton_Click);
			// 
			// mainTabControl
			// 
			this.mainTabControl.Controls.Add (this.homeTabPage);
			this.mainTabControl.Controls.Add (this.machineTabPage);
			this.mainTabControl.Controls.Add (this.settingsTabPage);
			this.mainTabControl.Controls.Add (this.diagnosticTabPage);
			this.mainTabControl.Controls.Add (this.aboutTabPage);
			resources.ApplyResources (this.mainTabControl, "mainTabControl");
			this.mainTabControl.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed;
			this.mainTabControl.HotTrack = true;
			this.mainTabControl.Name = "mainTabControl";
			this.mainTabControl.SelectedIndex = 0;
			this.mainTabControl.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight;
			this.mainTabControl.TabStop = false;
			this.mainTabControl.DrawItem += new System.Windows.Forms.DrawItemEventHandler (this.MainTabControl_DrawItem);
			this.mainTabControl.SelectedIndexChanged += new System.EventHandler (this.MainTabControl_SelectedIndexChanged);
			this.mainTabControl.Selecting += new System.Windows.Forms.TabControlCancelEventHandler (this.MainTabControl_Selecting);
			this.mainTabControl.Deselecting += new System.Windows.Forms.TabControlCancelEventHandler (this.MainTabControl_Deselecting);
			// 
			// homeTabPage
			// 
			this.homeTabPage.BackColor = System.Drawing.Color.LightSteelBlue;
			this.homeTabPage.Controls.Add (this.homeTableLayoutPanel);
			resources.ApplyResources (this.homeTabPage, "homeTabPage");
			this.homeTabPage.Name = "homeTabPage";
			// 
			// homeTableLayoutPanel
			// 
			resources.ApplyResources (this.homeTableLayoutPanel, "homeTableLayoutPanel");

			this.homeTableLayoutPanel.Controls.Add (this.pointsProgressBar, 0, 1);
			this.homeTableLayoutPanel.Controls.Add (this.mainHomeTabPanel, 0, 0);
			this.homeTableLayoutPanel.Controls.Add (this.SlideoutPanel, 0, 2);
			this.homeTableLayoutPanel.Name = "homeTableLayoutPanel";
			// 
			// pointsProgressBar
			// 
			this.pointsProgressBar.BackColor = System.Drawing.SystemColors.Control;
			resources.ApplyResources (this.pointsProgressBar, "pointsProgressBar");
			this.pointsProgressBar.ForeColor = System.Drawing.Color.Orange;
			this.pointsProgressBar.Name = "pointsProgressBar";
			this.pointsProgressBar.Step = 1;
			this.pointsProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous;
			// 
			// mainHomeTabPanel
			// 
			this.mainHomeTabPanel.BackColor = System.Drawing.Color.SlateGray;
			this.mainHomeTabPanel.Controls.Add (this.automaticTestPanel);
			this.mainHomeTabPanel.Controls.Add (this.chartPanel);
			this.mainHomeTabPanel.Controls.Add (this.manualTestPanel);
			this.mainHomeTabPanel.Controls.Add (this.dualChartPanel);
			resources.ApplyResources (this.mainHomeTabPanel, "mainHomeTabPanel");
			this.mainHomeTabPanel.Name = "mainHomeTabPanel";
			// 
			// chartPanel
			// 
			this.chartPanel.BackColor = System.Drawing.Color.Transparent;
			this.chartPanel.Controls.Add (this.tableLayoutPanel13);
			resources.ApplyResources (this.chartPanel, "chartPanel");
			this.chartPanel.Name = "chartPanel";
			this.chartPanel.VisibleChanged += new System.EventHandler (this.ChartPanel_VisibleChanged);

			// 
			// tableLayoutPanel13
			// 
			this.tableLayoutPanel13.BackColor = System.Drawing.Color.CornflowerBlue;
			resources.ApplyResources (this.tableLayoutPanel13, "tableLayoutPanel13");
			this.tableLayoutPanel13.Controls.Add (this.forceRpmChartControl, 0, 0);
			this.tableLayoutPanel13.Controls.Add (this.tableLayoutPanel14, 1, 0);
			this.tableLayoutPanel13.Name = "tableLayoutPanel13";

			// 
			// forceRpmChartControl
			// 
			this.forceRpmChartControl.BackGradientStyle = System.Windows.Forms.DataVisualization.Charting.GradientStyle.LeftRight;
			this.forceRpmChartControl.BackSecondaryColor = System.Drawing.Color.CornflowerBlue;
			this.forceRpmChartControl.BorderlineColor = System.Drawing.Color.Transparent;
			this.forceRpmChartControl.BorderSkin.BackColor = System.Drawing.Color.Transparent;
			this.forceRpmChartControl.BorderSkin.BackSecondaryColor = System.Drawing.Color.Transparent;
			this.forceRpmChartControl.BorderSkin.BorderColor = System.Drawing.Color.Transparent;

			this.forceRpmChartControl.BorderSkin.BorderWidth = 0;
			this.forceRpmChartControl.BorderSkin.PageColor = System.Drawing.Color.Transparent;
			chartArea1.AlignmentOrientation = System.Windows.Forms.DataVisualization.Charting.AreaAlignmentOrientations.None;
			chartArea1.AlignmentStyle = System.Windows.Forms.DataVisualization.Charting.AreaAlignmentStyles.None;

			chartArea1.Area3DStyle.Inclination = 45;
			chartArea1.Area3DStyle.LightStyle = System.Windows.Forms.DataVisualization.Charting.LightStyle.Realistic;
			chartArea1.AxisX.Enabled = System.Windows.Forms.DataVisualization.Charting.AxisEnabled.True;

			chartArea1.AxisX.IsMarginVisible = false;
			chartArea1.AxisX.IsMarksNextToAxis = false;
			chartArea1.AxisX.LabelAutoFitMaxFontSize = 8;
			chartArea1.AxisX.LabelAutoFitMinFontSize = 7;
			chartArea1.AxisX.LabelStyle.Font = new System.Drawing.Font ("Segoe UI", 8.25F);

			chartArea1.AxisX.LineWidth = 2;
			chartArea1.AxisX.MajorGrid.LineColor = System.Drawing.Color.Gold;
			chartArea1.AxisX.MinorTickMark.Enabled = true;

			chartArea1.AxisX.ScrollBar.Enabled = false;
			chartArea1.AxisX.Title = "Rpm";

			chartArea1.AxisX.TitleFont = new System.Drawing.Font ("Segoe UI", 9F, System.Drawing.FontStyle.Bold);
			chartArea1.AxisY.Enabled = System.Windows.Forms.DataVisualization.Charting.AxisEnabled.True;

			chartArea1.AxisY.IsLabelAutoFit = false;
			chartArea1.AxisY.IsMarginVisible = false;
			chartArea1.AxisY.LabelAutoFitMaxFontSize = 8;
			chartArea1.AxisY.LabelAutoFitMinFontSize = 7;

			chartArea1.AxisY.LabelAutoFitStyle = ((System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles)((((((System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.IncreaseFont | System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.DecreaseFont) 
            | System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.StaggeredLabels) 
            | System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.LabelsAngleStep30) 
            | System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.LabelsAngleStep45) 
            | System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.WordWrap)));
			chartArea1.AxisY.LabelStyle.Font = new System.Drawing.Font ("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			chartArea1.AxisY.LabelStyle.Interval = 0D;
			chartArea1.AxisY.LabelStyle.TruncatedLabels = true;

			chartArea1.AxisY.LineWidth = 2;
			chartArea1.AxisY.MajorGrid.LineColor = System.Drawing.Color.Gold;
			chartArea1.AxisY.MinorTickMark.Enabled = true;
			chartArea1.AxisY.Title = "Grip Force";
			chartArea1.AxisY.TitleFont = new System.Drawing.Font ("Segoe UI", 10F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));

			chartArea1.BackColor = System.Drawing.Color.White;
			chartArea1.BackSecondaryColor = System.Drawing.Color.White;
			chartArea1.BorderColor = System.Drawing.Color.Maroon;
			chartArea1.CursorX.LineColor = System.Drawing.Color.DodgerBlue;
			chartArea1.CursorX.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dash;
			chartArea1.CursorY.LineColor = System.Drawing.Color.DodgerBlue;
			chartArea1.CursorY.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dash;
			chartArea1.InnerPlotPosition.Auto = false;

			chartArea1.InnerPlotPosition.Height = 80F;
			chartArea1.InnerPlotPosition.Width = 87F;
			chartArea1.InnerPlotPosition.X = 12F;
			chartArea1.InnerPlotPosition.Y = 5F;
			chartArea1.Name = "ChartArea1";
			chartArea1.Position.Auto = false;
			chartArea1.Position.Height = 100F;
			chartArea1.Position.Width = 100F;
			this.forceRpmChartControl.ChartAreas.Add (chartArea1);
			resources.ApplyResources (this.forceRpmChartControl, "forceRpmChartControl");
			this.forceRpmChartControl.Name = "forceRpmChartControl";
			this.forceRpmChartControl.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.None;
			series1.BorderWidth = 2;
			series1.ChartArea = "ChartArea1";
			series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line;
			series1.Name = "Series1";
			this.forceRpmChartControl.Series.Add (series1);
			this.forceRpmChartControl.TextAntiAliasingQuality = System.Windows.Forms.DataVisualization.Charting.TextAntiAliasingQuality.SystemDefault;
			
			this.forceRpmChartControl.KeyUp += new System.Windows.Forms.KeyEventHandler (this.ForceRpmChartControl_KeyUp);
			this.forceRpmChartControl.MouseClick += new System.Windows.Forms.MouseEventHandler (this.ForceRpmChartControl_MouseClick);
			// 
			// tableLayoutPanel14
			// 
			resources.ApplyResources (this.tableLayoutPanel14, "tableLayoutPanel14");
			this.tableLayoutPanel14.Controls.Add (this.panel1, 0, 1);
			this.tableLayoutPanel14.Name = "tableLayoutPanel14";
			// 
			// panel1
			// 
			this.panel1.Controls.Add (this.chartZoomInButton);
			this.panel1.Controls.Add (this.chartLeftButton);
			this.panel1.Controls.Add (this.chartZoomOutButton);
			this.panel1.Controls.Add (this.chartRightButton);
			this.panel1.Controls.Add (this.chartZoomAllButton);
			this.panel1.Controls.Add (this.chartUpButton);
			this.panel1.Controls.Add (this.chartDownButton);
			resources.ApplyResources (this.panel1, "panel1");
			this.panel1.Name = "panel1";

			// 
			// chartZoomInButton
			// 
			this.chartZoomInButton.BackColor = System.Drawing.SystemColors.Control;
			resources.ApplyResources (this.chartZoomInButton, "chartZoomInButton");
			this.chartZoomInButton.Image = global::LanleRio.Properties.Resources.Zoom_In;
			this.chartZoomInButton.Name = "chartZoomInButton";
			this.chartZoomInButton.Tag = "zoomIn";
			this.chartZoomInButton.UseVisualStyleBackColor = false;
			this.chartZoomInButton.Click += new System.EventHandler (this.ChartViewControls_Click);
			// 
			// chartLeftButton
			// 
			this.chartLeftButton.BackColor = System.Drawing.SystemColors.Control;
			this.chartLeftButton.Image = global::LanleRio.Properties.Resources.Direction_West_WF;
			resources.ApplyResources (this.chartLeftButton, "chartLeftButton");
			this.chartLeftButton.Name = "chartLeftButton";
			this.chartLeftButton.Tag = "panLeft";
			this.chartLeftButton.UseVisualStyleBackColor = false;
			this.chartLeftButton.Click += new System.EventHandler (this.ChartViewControls_Click);
			// 
			// chartZoomOutButton
			// 
			this.chartZoomOutButton.BackColor = System.Drawing.SystemColors.Control;
			this.chartZoomOutButton.Image = global::LanleRio.Properties.Resources.Zoom_Out;
			resources.ApplyResources (this.chartZoomOutButton, "chartZoomOutButton");
			this.chartZoomOutButton.Name = "chartZoomOutButton";
			this.chartZoomOutButton.Tag = "zoomOut";
			this.chartZoomOutButton.UseVisualStyleBackColor = false;
			this.chartZoomOutButton.Click += new System.EventHandler (this.ChartViewControls_Click);
			// 
			// chartRightButton
			// 
			this.chartRightButton.BackColor = System.Drawing.SystemColors.Control;
			this.chartRightButton.Image = global::LanleRio.Properties.Resources.Direction_East_WF;
			resources.ApplyResources (this.chartRightButton, "chartRightButton");
			this.chartRightButton.Name = "chartRightButton";
			this.chartRightButton.Tag = "panRight";
			this.chartRightButton.UseVisualStyleBackColor = false;
			this.chartRightButton.Click += new System.EventHandler (this.ChartViewControls_Click);
			// 
			// chartZoomAllButton
			// 
			this.chartZoomAllButton.BackColor = System.Drawing.SystemColors.Control;
			this.chartZoomAllButton.Image = global::LanleRio.Properties.Resources.Full_Screen_WF;
			resources.ApplyResources (this.chartZoomAllButton, "chartZoomAllButton");
			this.chartZoomAllButton.Name = "chartZoomAllButton";
			this.chartZoomAllButton.Tag = "zoomAll";
			this.chartZoomAllButton.UseVisualStyleBackColor = false;
			this.chartZoomAllButton.Click += new System.EventHandler (this.ChartViewControls_Click);
			// 
			// chartUpButton
			// 
			this.chartUpButton.BackColor = System.Drawing.SystemColors.Control;
			this.chartUpButton.Image = global::LanleRio.Properties.Resources.Direction_North_WF;
			resources.ApplyResources (this.chartUpButton, "chartUpButton");
			this.chartUpButton.Name = "chartUpButton";
			this.chartUpButton.Tag = "panUp";
			this.chartUpButton.UseVisualStyleBackColor = false;
			this.chartUpButton.Click += new System.EventHandler (this.ChartViewControls_Click);
			// 
			// chartDownButton
			// 
			this.chartDownButton.BackColor = System.Drawing.SystemColors.Control;
			this.chartDownButton.Image = global::LanleRio.Properties.Resources.Direction_South_WF;
			resources.ApplyResources (this.chartDownButton, "chartDownButton");
			this.chartDownButton.Name = "chartDownButton";
			this.chartDownButton.Tag = "panDown";
			this.chartDownButton.UseVisualStyleBackColor = false;
			this.chartDownButton.Click += new System.EventHandler (this.ChartViewControls_Click);
			// 
			// automaticTestPanel
			// 
			this.automaticTestPanel.BackColor = System.Drawing.Color.LightSlateGray;
			this.automaticTestPanel.Controls.Add (this.automaticTestLayoutTable);
			resources.ApplyResources (this.automaticTestPanel, "automaticTestPanel");
			this.automaticTestPanel.Name = "automaticTestPanel";
			this.automaticTestPanel.VisibleChanged += new System.EventHandler (this.AutomaticTestPanel_VisibleChanged);

			// 
			// automaticTestLayoutTable
			// 
			this.automaticTestLayoutTable.BackColor = System.Drawing.Color.LightSteelBlue;
			resources.ApplyResources (this.automaticTestLayoutTable, "automaticTestLayoutTable");
			this.automaticTestLayoutTable.Controls.Add (this.tableLayoutPanel1, 1, 1);
			this.automaticTestLayoutTable.Controls.Add (this.tableLayoutPanel2, 0, 1);
			this.automaticTestLayoutTable.Controls.Add (this.tableLayoutPanel4, 0, 2);
			this.automaticTestLayoutTable.Controls.Add (this.automaticTestTitleLabel, 0, 0);
			this.automaticTestLayoutTable.Name = "automaticTestLayoutTable";
			// 
			// tableLayoutPanel1
			// 
			this.tableLayoutPanel1.BackColor = System.Drawing.Color.LightSlateGray;
			resources.ApplyResources (this.tableLayoutPanel1, "tableLayoutPanel1");
			this.tableLayoutPanel1.Controls.Add (this.pictureBox1, 0, 1);
			this.tableLayoutPanel1.Controls.Add (this.automaticTestSetupInstructionsLabel, 0, 0);
			this.tableLayoutPanel1.Name = "tableLayoutPanel1";
			// 
			// pictureBox1
			// 
			resources.ApplyResources (this.pictureBox1, "pictureBox1");
			this.pictureBox1.Image = global::LanleRio.Properties.Resources.WP_20160617_08_48_52_Pro;
			this.pictureBox1.Name = "pictureBox1";
			this.pictureBox1.TabStop = false;
			// 
			// automaticTestSetupInstructionsLabel
			// 
			this.automaticTestSetupInstructionsLabel.BackColor = System.Drawing.Color.Transparent;
			resources.ApplyResources (this.automaticTestSetupInstructionsLabel, "automaticTestSetupInstructionsLabel");
			this.automaticTestSetupInstructionsLabel.Name = "automaticTestSetupInstructionsLabel";
			// 
			// tableLayoutPanel2
			// 
			resources.ApplyResources (this.tableLayoutPanel2, "tableLayoutPanel2");
			this.tableLayoutPanel2.Controls.Add (this.panel3, 1, 1);
			this.tableLayoutPanel2.Name = "tableLayoutPanel2";
			// 
			// panel3
			// 
			this.panel3.Controls.Add (this.automaticTestDwellLabel);
			this.panel3.Controls.Add (this.automaticTestDwellTextBox);
			this.panel3.Controls.Add (this.automaticTestStepNumLabel);
			this.panel3.Controls.Add (this.automaticTestMinRPMlabel);
			this.panel3.Controls.Add (this.automaticTestMinRpmTextBox);
			this.panel3.Controls.Add (this.automaticTestMaxRPMlabel);
			this.panel3.Controls.Add (this.prepareProgramButton);
			this.panel3.Controls.Add (this.automaticTestMaxRpmTextBox);
			this.panel3.Controls.Add (this.automaticTestStepsTextBox);
			this.panel3.Controls.Add (this.rigthSpindleRadioButton);
			this.panel3.Controls.Add (this.leftSpindleRadioButton);
			this.panel3.Controls.Add (this.generatedProgramLabel);
			resources.ApplyResources (this.panel3, "panel3");
			this.panel3.Name = "panel3";
			// 
			// automaticTestDwellLabel
			// 
			resources.ApplyResources (this.automaticTestDwellLabel, "automaticTestDwellLabel");
			this.automaticTestDwellLabel.BackColor = System.Drawing.Color.Transparent;
			this.automaticTestDwellLabel.Name = "automaticTestDwellLabel";
			// 
			// automaticTestDwellTextBox
			// 
			resources.ApplyResources (this.automaticTestDwellTextBox, "automaticTestDwellTextBox");
			this.automaticTestDwellTextBox.Name = "automaticTestDwellTextBox";
			this.automaticTestDwellTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.AutomaticTestStepsDwellTextBox_KeyPress);
			// 
			// automaticTestStepNumLabel
			// 
			resources.ApplyResources (this.automaticTestStepNumLabel, "automaticTestStepNumLabel");
			this.automaticTestStepNumLabel.BackColor = System.Drawing.Color.Transparent;
			this.automaticTestStepNumLabel.Name = "automaticTestStepNumLabel";
			// 
			// automaticTestMinRPMlabel
			// 
			resources.ApplyResources (this.automaticTestMinRPMlabel, "automaticTestMinRPMlabel");
			this.automaticTestMinRPMlabel.BackColor = System.Drawing.Color.Transparent;
			this.automaticTestMinRPMlabel.Name = "automaticTestMinRPMlabel";
			// 
			// automaticTestMinRpmTextBox
			// 
			resources.ApplyResources (this.automaticTestMinRpmTextBox, "automaticTestMinRpmTextBox");
			this.automaticTestMinRpmTextBox.Name = "automaticTestMinRpmTextBox";
			this.automaticTestMinRpmTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.AutomaticTestMinRpmTextBox_KeyPress);
			// 
			// automaticTestMaxRPMlabel
			// 
			resources.ApplyResources (this.automaticTestMaxRPMlabel, "automaticTestMaxRPMlabel");
			this.automaticTestMaxRPMlabel.Name = "automaticTestMaxRPMlabel";
			// 
			// prepareProgramButton
			// 
			this.prepareProgramButton.BackColor = System.Drawing.SystemColors.Control;
			resources.ApplyResources (this.prepareProgramButton, "prepareProgramButton");
			this.prepareProgramButton.Name = "prepareProgramButton";
			this.prepareProgramButton.UseVisualStyleBackColor = false;
			this.prepareProgramButton.Click += new System.EventHandler (this.PrepareProgramButton_Click);
			// 
			// automaticTestMaxRpmTextBox
			// 
			resources.ApplyResources (this.automaticTestMaxRpmTextBox, "automaticTestMaxRpmTextBox");
			this.automaticTestMaxRpmTextBox.Name = "automaticTestMaxRpmTextBox";
			this.automaticTestMaxRpmTextBox.TextChanged += new System.EventHandler (this.AutomaticTestMaxRpmTextBox_TextChanged);
			this.automaticTestMaxRpmTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.AutomaticTestMaxRpmTextBox_KeyPress);
			// 
			// automaticTestStepsTextBox
			// 
			resources.ApplyResources (this.automaticTestStepsTextBox, "automaticTestStepsTextBox");
			this.automaticTestStepsTextBox.Name = "automaticTestStepsTextBox";
			this.automaticTestStepsTextBox.TextChanged += new System.EventHandler (this.AutomaticTestMaxRpmTextBox_TextChanged);
			this.automaticTestStepsTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.AutomaticTestStepsTextBox_KeyPress);
			// 
			// rigthSpindleRadioButton
			// 
			resources.ApplyResources (this.rigthSpindleRadioButton, "rigthSpindleRadioButton");
			this.rigthSpindleRadioButton.BackColor = System.Drawing.Color.Transparent;
			this.rigthSpindleRadioButton.Name = "rigthSpindleRadioButton";
			this.rigthSpindleRadioButton.UseVisualStyleBackColor = false;
			this.rigthSpindleRadioButton.CheckedChanged += new System.EventHandler (this.RigthSpindleRadioButton_CheckedChanged);
			// 
			// leftSpindleRadioButton
			// 
			resources.ApplyResources (this.leftSpindleRadioButton, "leftSpindleRadioButton");
			this.leftSpindleRadioButton.BackColor = System.Drawing.Color.Transparent;
			this.leftSpindleRadioButton.Checked = true;
			this.leftSpindleRadioButton.Name = "leftSpindleRadioButton";
			this.leftSpindleRadioButton.TabStop = true;
			this.leftSpindleRadioButton.UseVisualStyleBackColor = false;
			this.leftSpindleRadioButton.CheckedChanged += new System.EventHandler (this.LeftSpindleRadioButton_CheckedChanged);
			// 
			// generatedProgramLabel
			// 
			this.generatedProgramLabel.BackColor = System.Drawing.Color.White;
			this.generatedProgramLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			resources.ApplyResources (this.generatedProgramLabel, "generatedProgramLabel");
			this.generatedProgramLabel.Name = "generatedProgramLabel";
			// 
			// tableLayoutPanel4
			// 
			resources.ApplyResources (this.tableLayoutPanel4, "tableLayoutPanel4");
			this.automaticTestLayoutTable.SetColumnSpan (this.tableLayoutPanel4, 2);
			this.tableLayoutPanel4.Controls.Add (this.startAutomaticTestButton, 1, 0);
			this.tableLayoutPanel4.Name = "tableLayoutPanel4";
			// 
			// startAutomaticTestButton
			// 
			this.startAutomaticTestButton.BackColor = System.Drawing.SystemColors.Control;
			resources.ApplyResources (this.startAutomaticTestButton, "startAutomaticTestButton");
			this.startAutomaticTestButton.Image = global::LanleRio.Properties.Resources.arrow_right_b;
			this.startAutomaticTestButton.Name = "startAutomaticTestButton";
			this.startAutomaticTestButton.UseVisualStyleBackColor = false;
			this.startAutomaticTestButton.Click += new System.EventHandler (this.StartAutomaticTestButton_Click);
			// 
			// automaticTestTitleLabel
			// 
			resources.ApplyResources (this.automaticTestTitleLabel, "automaticTestTitleLabel");
			this.automaticTestTitleLabel.BackColor = System.Drawing.Color.DodgerBlue;
			this.automaticTestTitleLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.automaticTestLayoutTable.SetColumnSpan (this.automaticTestTitleLabel, 2);
			this.automaticTestTitleLabel.Name = "automaticTestTitleLabel";
			// 
			// manualTestPanel
			// 
			this.manualTestPanel.BackColor = System.Drawing.Color.LightSlateGray;
			this.manualTestPanel.Controls.Add (this.tableLayoutPanel5);
			resources.ApplyResources (this.manualTestPanel, "manualTestPanel");
			this.manualTestPanel.Name = "manualTestPanel";
			this.manualTestPanel.VisibleChanged += new System.EventHandler (this.ManualTestPanel_VisibleChanged);

			// 
			// tableLayoutPanel5
			// 
			this.tableLayoutPanel5.BackColor = System.Drawing.Color.LightSteelBlue;
			resources.ApplyResources (this.tableLayoutPanel5, "tableLayoutPanel5");
			this.tableLayoutPanel5.Controls.Add (this.tableLayoutPanel7, 1, 1);
			this.tableLayoutPanel5.Controls.Add (this.tableLayoutPanel9, 0, 1);
			this.tableLayoutPanel5.Controls.Add (this.manualTestTitleLabel, 0, 0);
			this.tableLayoutPanel5.Name = "tableLayoutPanel5";
			// 
			// tableLayoutPanel7
			// 
			this.tableLayoutPanel7.BackColor = System.Drawing.Color.LightSlateGray;
			resources.ApplyResources (this.tableLayoutPanel7, "tableLayoutPanel7");
			this.tableLayoutPanel7.Controls.Add (this.pictureBox2, 0, 1);
			this.tableLayoutPanel7.Controls.Add (this.manualTestSetupInstructionsLabel, 0, 0);
			this.tableLayoutPanel7.Name = "tableLayoutPanel7";
			// 
			// pictureBox2
			// 
			resources.ApplyResources (this.pictureBox2, "pictureBox2");
			this.pictureBox2.Image = global::LanleRio.Properties.Resources.WP_20160617_08_48_52_Pro;
			this.pictureBox2.Name = "pictureBox2";
			this.pictureBox2.TabStop = false;
			// 
			// manualTestSetupInstructionsLabel
			// 
			this.manualTestSetupInstructionsLabel.BackColor = System.Drawing.Color.Transparent;
			resources.ApplyResources (this.manualTestSetupInstructionsLabel, "manualTestSetupInstructionsLabel");
			this.manualTestSetupInstructionsLabel.Name = "manualTestSetupInstructionsLabel";
			// 
			// tableLayoutPanel9
			// 
			resources.ApplyResources (this.tableLayoutPanel9, "tableLayoutPanel9");
			this.tableLayoutPanel9.Controls.Add (this.manualTestMessagesLabel, 0, 2);
			this.tableLayoutPanel9.Controls.Add (this.panel4, 0, 1);
			this.tableLayoutPanel9.Name = "tableLayoutPanel9";
			// 
			// manualTestMessagesLabel
			// 
			this.manualTestMessagesLabel.BackColor = System.Drawing.Color.White;
			resources.ApplyResources (this.manualTestMessagesLabel, "manualTestMessagesLabel");
			this.manualTestMessagesLabel.Name = "manualTestMessagesLabel";
			// 
			// panel4
			// 
			this.panel4.Controls.Add (this.autoStopSamplingCheckBox);
			this.panel4.Controls.Add (this.autoStartSamplingCheckBox);
			this.panel4.Controls.Add (this.samplingIntervalLabel);
			this.panel4.Controls.Add (this.samplingIntervaltextBox);
			resources.ApplyResources (this.panel4, "panel4");
			this.panel4.Name = "panel4";
			// 
			// autoStopSamplingCheckBox
			// 
			resources.ApplyResources (this.autoStopSamplingCheckBox, "autoStopSamplingCheckBox");
			this.autoStopSamplingCheckBox.Name = "autoStopSamplingCheckBox";
			this.autoStopSamplingCheckBox.UseVisualStyleBackColor = true;
			this.autoStopSamplingCheckBox.CheckedChanged += new System.EventHandler (this.AutoStartStopSamplingCheckBox_CheckedChanged);
			// 
			// autoStartSamplingCheckBox
			// 
			resources.ApplyResources (this.autoStartSamplingCheckBox, "autoStartSamplingCheckBox");
			this.autoStartSamplingCheckBox.Name = "autoStartSamplingCheckBox";
			this.autoStartSamplingCheckBox.UseVisualStyleBackColor = true;
			this.autoStartSamplingCheckBox.CheckedChanged += new System.EventHandler (this.AutoStartStopSamplingCheckBox_CheckedChanged);
			// 
			// samplingIntervalLabel
			// 
			resources.ApplyResources (this.samplingIntervalLabel, "samplingIntervalLabel");
			this.samplingIntervalLabel.Name = "samplingIntervalLabel";
			// 
			// samplingIntervaltextBox
			// 
			resources.ApplyResources (this.samplingIntervaltextBox, "samplingIntervaltextBox");
			this.samplingIntervaltextBox.Name = "samplingIntervaltextBox";
			this.samplingIntervaltextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.SamplingIntervaltextBox_KeyPress);
			// 
			// manualTestTitleLabel
			// 
			resources.ApplyResources (this.manualTestTitleLabel, "manualTestTitleLabel");
			this.manualTestTitleLabel.BackColor = System.Drawing.Color.DodgerBlue;
			this.manualTestTitleLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.tableLayoutPanel5.SetColumnSpan (this.manualTestTitleLabel, 2);
			this.manualTestTitleLabel.Name = "manualTestTitleLabel";
			// 
			// dualChartPanel
			// 
			this.dualChartPanel.BackColor = System.Drawing.Color.Transparent;
			this.dualChartPanel.Controls.Add (this.splitContainer1);
			resources.ApplyResources (this.dualChartPanel, "dualChartPanel");
			this.dualChartPanel.Name = "dualChartPanel";

			// 
			// splitContainer1
			// 
			resources.ApplyResources (this.splitContainer1, "splitContainer1");
			this.splitContainer1.Name = "splitContainer1";
			// 
			// splitContainer1.Panel1
			// 
			this.splitContainer1.Panel1.Controls.Add (this.tableLayoutPanel12);
			// 
			// splitContainer1.Panel2
			// 
			this.splitContainer1.Panel2.Controls.Add (this.tableLayoutPanel11);

			// 
			// tableLayoutPanel12
			// 
			this.tableLayoutPanel12.BackColor = System.Drawing.Color.CornflowerBlue;
			resources.ApplyResources (this.tableLayoutPanel12, "tableLayoutPanel12");
			this.tableLayoutPanel12.Controls.Add (this.forceTimeChartControl, 0, 0);
			this.tableLayoutPanel12.Name = "tableLayoutPanel12";
			// 
			// forceTimeChartControl
			// 
			this.forceTimeChartControl.BackGradientStyle = System.Windows.Forms.DataVisualization.Charting.GradientStyle.LeftRight;
			this.forceTimeChartControl.BackSecondaryColor = System.Drawing.Color.CornflowerBlue;
			this.forceTimeChartControl.BorderlineColor = System.Drawing.Color.Transparent;
			this.forceTimeChartControl.BorderSkin.BackColor = System.Drawing.Color.Gainsboro;
			this.forceTimeChartControl.BorderSkin.BorderColor = System.Drawing.Color.Transparent;
			this.forceTimeChartControl.BorderSkin.BorderWidth = 0;
			this.forceTimeChartControl.BorderSkin.PageColor = System.Drawing.Color.Transparent;
			chartArea2.AlignmentOrientation = System.Windows.Forms.DataVisualization.Charting.AreaAlignmentOrientations.None;
			chartArea2.AlignmentStyle = System.Windows.Forms.DataVisualization.Charting.AreaAlignmentStyles.None;
			chartArea2.Area3DStyle.Inclination = 45;
			chartArea2.Area3DStyle.LightStyle = System.Windows.Forms.DataVisualization.Charting.LightStyle.Realistic;
			chartArea2.AxisX.Enabled = System.Windows.Forms.DataVisualization.Charting.AxisEnabled.True;
			chartArea2.AxisX.IntervalAutoMode = System.Windows.Forms.DataVisualization.Charting.IntervalAutoMode.VariableCount;
			chartArea2.AxisX.LabelAutoFitMaxFontSize = 9;
			chartArea2.AxisX.LabelAutoFitMinFontSize = 7;
			chartArea2.AxisX.LineWidth = 2;
			chartArea2.AxisX.MajorGrid.LineColor = System.Drawing.Color.Gold;
			chartArea2.AxisX.MinorTickMark.Enabled = true;
			chartArea2.AxisX.Title = "Time (s)";
			chartArea2.AxisX.TitleFont = new System.Drawing.Font ("Arial", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			chartArea2.AxisY.Enabled = System.Windows.Forms.DataVisualization.Charting.AxisEnabled.True;
			chartArea2.AxisY.LabelAutoFitMaxFontSize = 9;
			chartArea2.AxisY.LabelAutoFitMinFontSize = 7;
			chartArea2.AxisY.LineWidth = 2;
			chartArea2.AxisY.MajorGrid.LineColor = System.Drawing.Color.Gold;
			chartArea2.AxisY.MinorTickMark.Enabled = true;
			chartArea2.AxisY.Title = "Grip Force";
			chartArea2.AxisY.TitleFont = new System.Drawing.Font ("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			chartArea2.BorderColor = System.Drawing.Color.Maroon;
			chartArea2.CursorX.LineColor = System.Drawing.Color.DodgerBlue;
			chartArea2.CursorX.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dash;
			chartArea2.CursorY.LineColor = System.Drawing.Color.DodgerBlue;
			chartArea2.CursorY.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dash;
			chartArea2.Name = "forceTimeChartArea";
			chartArea2.Position.Auto = false;
			chartArea2.Position.Height = 100F;
			chartArea2.Position.Width = 100F;
			this.forceTimeChartControl.ChartAreas.Add (chartArea2);
			resources.ApplyResources (this.forceTimeChartControl, "forceTimeChartControl");
			this.forceTimeChartControl.Name = "forceTimeChartControl";
			this.forceTimeChartControl.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.None;

			this.forceTimeChartControl.TextAntiAliasingQuality = System.Windows.Forms.DataVisualization.Charting.TextAntiAliasingQuality.SystemDefault;
			
			this.forceTimeChartControl.KeyUp += new System.Windows.Forms.KeyEventHandler (this.ForceRpmChartControl_KeyUp);
			this.forceTimeChartControl.MouseClick += new System.Windows.Forms.MouseEventHandler (this.ForceTimeChartControl_MouseClick);
			// 
			// tableLayoutPanel11
			// 
			this.tableLayoutPanel11.BackColor = System.Drawing.Color.CornflowerBlue;
			resources.ApplyResources (this.tableLayoutPanel11, "tableLayoutPanel11");
			this.tableLayoutPanel11.Controls.Add (this.rpmTimeChartControl, 0, 0);
			this.tableLayoutPanel11.Name = "tableLayoutPanel11";
			// 
			// rpmTimeChartControl
			// 
			this.rpmTimeChartControl.BackGradientStyle = System.Windows.Forms.DataVisualization.Charting.GradientStyle.LeftRight;
			this.rpmTimeChartControl.BackSecondaryColor = System.Drawing.Color.CornflowerBlue;
			this.rpmTimeChartControl.BorderlineColor = System.Drawing.Color.Transparent;
			this.rpmTimeChartControl.BorderSkin.BackColor = System.Drawing.Color.Gainsboro;
			this.rpmTimeChartControl.BorderSkin.BorderColor = System.Drawing.Color.Transparent;
			this.rpmTimeChartControl.BorderSkin.BorderWidth = 0;
			this.rpmTimeChartControl.BorderSkin.PageColor = System.Drawing.Color.Transparent;
			chartArea3.AlignmentOrientation = System.Windows.Forms.DataVisualization.Charting.AreaAlignmentOrientations.None;
			chartArea3.AlignmentStyle = System.Windows.Forms.DataVisualization.Charting.AreaAlignmentStyles.None;
			chartArea3.Area3DStyle.Inclination = 45;
			chartArea3.Area3DStyle.LightStyle = System.Windows.Forms.DataVisualization.Charting.LightStyle.Realistic;
			chartArea3.AxisX.Enabled = System.Windows.Forms.DataVisualization.Charting.AxisEnabled.True;
			chartArea3.AxisX.IntervalAutoMode = System.Windows.Forms.DataVisualization.Charting.IntervalAutoMode.VariableCount;
			chartArea3.AxisX.LabelAutoFitMaxFontSize = 9;
			chartArea3.AxisX.LabelAutoFitMinFontSize = 7;
			chartArea3.AxisX.LineWidth = 2;
			chartArea3.AxisX.MajorGrid.LineColor = System.Drawing.Color.Gold;
			chartArea3.AxisX.MinorTickMark.Enabled = true;
			chartArea3.AxisX.Title = "Time (s)";
			chartArea3.AxisX.TitleFont = new System.Drawing.Font ("Arial", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			chartArea3.AxisY.Enabled = System.Windows.Forms.DataVisualization.Charting.AxisEnabled.True;
			chartArea3.AxisY.LabelAutoFitMaxFontSize = 9;
			chartArea3.AxisY.LabelAutoFitMinFontSize = 7;
			chartArea3.AxisY.LineWidth = 2;
			chartArea3.AxisY.MajorGrid.LineColor = System.Drawing.Color.Gold;
			chartArea3.AxisY.MinorTickMark.Enabled = true;
			chartArea3.AxisY.Title = "RPM";
			chartArea3.AxisY.TitleFont = new System.Drawing.Font ("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			chartArea3.BorderColor = System.Drawing.Color.Maroon;
			chartArea3.CursorX.LineColor = System.Drawing.Color.DodgerBlue;
			chartArea3.CursorX.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dash;
			chartArea3.CursorY.LineColor = System.Drawing.Color.DodgerBlue;
			chartArea3.CursorY.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dash;
			chartArea3.Name = "rpmTimeChartArea";
			chartArea3.Position.Auto = false;
			chartArea3.Position.Height = 100F;
			chartArea3.Position.Width = 100F;
			this.rpmTimeChartControl.ChartAreas.Add (chartArea3);
			resources.ApplyResources (this.rpmTimeChartControl, "rpmTimeChartControl");
			this.rpmTimeChartControl.Name = "rpmTimeChartControl";
			this.rpmTimeChartControl.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.None;

			this.rpmTimeChartControl.TextAntiAliasingQuality = System.Windows.Forms.DataVisualization.Charting.TextAntiAliasingQuality.SystemDefault;
			
			this.rpmTimeChartControl.KeyUp += new System.Windows.Forms.KeyEventHandler (this.ForceRpmChartControl_KeyUp);
			this.rpmTimeChartControl.MouseClick += new System.Windows.Forms.MouseEventHandler (this.RpmTimeChartControl_MouseClick);
			// 
			// SlideoutPanel
			// 
			this.SlideoutPanel.BackColor = System.Drawing.Color.SteelBlue;
			this.SlideoutPanel.Controls.Add (this.setMaxRpmPanel);
			this.SlideoutPanel.Controls.Add (this.manualTestControlsPanel);
			resources.ApplyResources (this.SlideoutPanel, "SlideoutPanel");
			this.SlideoutPanel.Name = "SlideoutPanel";
			// 
			// setMaxRpmPanel
			// 
			this.setMaxRpmPanel.BackColor = System.Drawing.Color.Transparent;
			this.setMaxRpmPanel.Controls.Add (this.setMaxRpmTableLayoutPanel);
			resources.ApplyResources (this.setMaxRpmPanel, "setMaxRpmPanel");
			this.setMaxRpmPanel.Name = "setMaxRpmPanel";
			this.setMaxRpmPanel.VisibleChanged += new System.EventHandler (this.UseValuesPanel_VisibleChanged);
			// 
			// setMaxRpmTableLayoutPanel
			// 
			this.setMaxRpmTableLayoutPanel.BackColor = System.Drawing.Color.Transparent;
			resources.ApplyResources (this.setMaxRpmTableLayoutPanel, "setMaxRpmTableLayoutPanel");
			this.setMaxRpmTableLayoutPanel.Controls.Add (this.settingsPanel, 0, 0);
			this.setMaxRpmTableLayoutPanel.Controls.Add (this.infoPanel, 1, 0);
			this.setMaxRpmTableLayoutPanel.Controls.Add (this.buttonsPanel, 2, 0);
			this.setMaxRpmTableLayoutPanel.Name = "setMaxRpmTableLayoutPanel";
			// 
			// settingsPanel
			// 
			this.settingsPanel.BackColor = System.Drawing.SystemColors.Control;
			this.settingsPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.settingsPanel.Controls.Add (this.useValuesRightSubRadioButton);
			this.settingsPanel.Controls.Add (this.useValuesLeftMainRadioButton);
			this.settingsPanel.Controls.Add (this.selectedMaxRPMlabel);
			this.settingsPanel.Controls.Add (this.useValuesMaxRPMtextBox);
			resources.ApplyResources (this.settingsPanel, "settingsPanel");
			this.settingsPanel.Name = "settingsPanel";
			// 
			// useValuesRightSubRadioButton
			// 
			resources.ApplyResources (this.useValuesRightSubRadioButton, "useValuesRightSubRadioButton");
			this.useValuesRightSubRadioButton.Name = "useValuesRightSubRadioButton";
			this.useValuesRightSubRadioButton.TabStop = true;
			this.useValuesRightSubRadioButton.UseVisualStyleBackColor = true;
			// 
			// useValuesLeftMainRadioButton
			// 
			resources.ApplyResources (this.useValuesLeftMainRadioButton, "useValuesLeftMainRadioButton");
			this.useValuesLeftMainRadioButton.Name = "useValuesLeftMainRadioButton";
			this.useValuesLeftMainRadioButton.TabStop = true;
			this.useValuesLeftMainRadioButton.UseVisualStyleBackColor = true;
			this.useValuesLeftMainRadioButton.CheckedChanged += new System.EventHandler (this.UseValuesLeftMainRadioButton_CheckedChanged);
			// 
			// selectedMaxRPMlabel
			// 
			resources.ApplyResources (this.selectedMaxRPMlabel, "selectedMaxRPMlabel");
			this.selectedMaxRPMlabel.Name = "selectedMaxRPMlabel";
			// 
			// useValuesMaxRPMtextBox
			// 
			resources.ApplyResources (this.useValuesMaxRPMtextBox, "useValuesMaxRPMtextBox");
			this.useValuesMaxRPMtextBox.Name = "useValuesMaxRPMtextBox";
			this.useValuesMaxRPMtextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.UseValuesMaxRPMtextBox_KeyPress);
			// 
			// infoPanel
			// 
			this.infoPanel.BackColor = System.Drawing.SystemColors.Control;
			this.infoPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.infoPanel.Controls.Add (this.useValuesInfoLabel);
			resources.ApplyResources (this.infoPanel, "infoPanel");
			this.infoPanel.Name = "infoPanel";
			// 
			// useValuesInfoLabel
			// 
			resources.ApplyResources (this.useValuesInfoLabel, "useValuesInfoLabel");
			this.useValuesInfoLabel.Name = "useValuesInfoLabel";
			// 
			// buttonsPanel
			// 
			this.buttonsPanel.BackColor = System.Drawing.Color.Transparent;
			this.buttonsPanel.Controls.Add (this.tableLayoutPanel3);
			resources.ApplyResources (this.buttonsPanel, "buttonsPanel");
			this.buttonsPanel.Name = "buttonsPanel";
			// 
			// tableLayoutPanel3
			// 
			resources.ApplyResources (this.tableLayoutPanel3, "tableLayoutPanel3");
			this.tableLayoutPanel3.Controls.Add (this.useValueCancelButton, 0, 1);
			this.tableLayoutPanel3.Controls.Add (this.startUseValuesButton, 0, 0);
			this.tableLayoutPanel3.Name = "tableLayoutPanel3";
			// 
			// useValueCancelButton
			// 
			this.useValueCancelButton.BackColor = System.Drawing.SystemColors.Control;
			resources.ApplyResources (this.useValueCancelButton, "useValueCancelButton");
			this.useValueCancelButton.Name = "useValueCancelButton";
			this.useValueCancelButton.UseVisualStyleBackColor = false;
			this.useValueCancelButton.Click += new System.EventHandler (this.UseValueCancelButton_Click);
			// 
			// startUseValuesButton
			// 
			resources.ApplyResources (this.startUseValuesButton, "startUseValuesButton");
			this.startUseValuesButton.Name = "startUseValuesButton";
			this.startUseValuesButton.UseVisualStyleBackColor = false;
			this.startUseValuesButton.Click += new System.EventHandler (this.StartUseValuesButton_Click);
			// 
			// manualTestControlsPanel
			// 
			this.manualTestControlsPanel.BackColor = System.Drawing.Color.DodgerBlue;
			this.manualTestControlsPanel.Controls.Add (this.tableLayoutPanel8);
			resources.ApplyResources (this.manualTestControlsPanel, "manualTestControlsPanel");
			this.manualTestControlsPanel.Name = "manualTestControlsPanel";
			// 
			// tableLayoutPanel8
			// 
			resources.ApplyResources (this.tableLayoutPanel8, "tableLayoutPanel8");
			this.tableLayoutPanel8.Controls.Add (this.manualTestStartReadyButton, 0, 0);
			this.tableLayoutPanel8.Controls.Add (this.manualTestStopButton, 1, 0);
			this.tableLayoutPanel8.Controls.Add (this.tableLayoutPanel10, 3, 0);
			this.tableLayoutPanel8.Controls.Add (this.manualTestBackCancelButton, 2, 0);
			this.tableLayoutPanel8.Name = "tableLayoutPanel8";
			// 
			// manualTestStartReadyButton
			// 
			this.manualTestStartReadyButton.BackColor = System.Drawing.SystemColors.Control;
			resources.ApplyResources (this.manualTestStartReadyButton, "manualTestStartReadyButton");
			this.manualTestStartReadyButton.Image = global::LanleRio.Properties.Resources.Start_Media;
			this.manualTestStartReadyButton.Name = "manualTestStartReadyButton";
			this.manualTestStartReadyButton.UseVisualStyleBackColor = false;
			this.manualTestStartReadyButton.Click += new System.EventHandler (this.ManualTestStartReadyButton_Click);
			// 
			// manualTestStopButton
			// 
			this.manualTestStopButton.BackColor = System.Drawing.SystemColors.Control;
			resources.ApplyResources (this.manualTestStopButton, "manualTestStopButton");
			this.manualTestStopButton.Image = global::LanleRio.Properties.Resources.Stop_Media;
			this.manualTestStopButton.Name = "manualTestStopButton";
			this.manualTestStopButton.UseVisualStyleBackColor = false;
			this.manualTestStopButton.Click += new System.EventHandler (this.ManualTestStopButton_Click);
			// 
			// tableLayoutPanel10
			// 
			resources.ApplyResources (this.tableLayoutPanel10, "tableLayoutPanel10");
			this.tableLayoutPanel10.Controls.Add (this.manualTestRecordingLabel, 0, 0);
			this.tableLayoutPanel10.Controls.Add (this.manualTestPointsCollectedLabel, 0, 1);
			this.tableLayoutPanel10.Name = "tableLayoutPanel10";
			// 
			// manualTestRecordingLabel
			// 
			resources.ApplyResources (this.manualTestRecordingLabel, "manualTestRecordingLabel");
			this.manualTestRecordingLabel.Name = "manualTestRecordingLabel";
			// 
			// manualTestPointsCollectedLabel
			// 
			resources.ApplyResources (this.manualTestPointsCollectedLabel, "manualTestPointsCollectedLabel");
			this.manualTestPointsCollectedLabel.Name = "manualTestPointsCollectedLabel";
			// 
			// manualTestBackCancelButton
			// 
			this.manualTestBackCancelButton.BackColor = System.Drawing.SystemColors.Control;
			resources.ApplyResources (this.manualTestBackCancelButton, "manualTestBackCancelButton");
			this.manualTestBackCancelButton.Image = global::LanleRio.Properties.Resources.Close;
			this.manualTestBackCancelButton.Name = "manualTestBackCancelButton";
			this.manualTestBackCancelButton.UseVisualStyleBackColor = false;
			this.manualTestBackCancelButton.Click += new System.EventHandler (this.ManualTestBackCancelButton_Click);
			// 
			// machineTabPage
			// 
			this.machineTabPage.BackColor = System.Drawing.Color.FromArgb (((int)(((byte)(249)))), ((int)(((byte)(249)))), ((int)(((byte)(249)))));
			this.machineTabPage.Controls.Add (this.machineTableLayoutPanel1);
			resources.ApplyResources (this.machineTabPage, "machineTabPage");
			this.machineTabPage.Name = "machineTabPage";
			// 
			// machineTableLayoutPanel1
			// 
			resources.ApplyResources (this.machineTableLayoutPanel1, "machineTableLayoutPanel1");
			this.machineTableLayoutPanel1.BackColor = System.Drawing.SystemColors.Control;
			this.machineTableLayoutPanel1.Controls.Add (this.machineMessageLabel, 1, 0);
			this.machineTableLayoutPanel1.Controls.Add (this.leftMainSpindlePanel, 1, 1);
			this.machineTableLayoutPanel1.Controls.Add (this.rightSubSpindlePanel, 3, 1);
			this.machineTableLayoutPanel1.Controls.Add (this.bottomPanel, 1, 2);
			this.machineTableLayoutPanel1.Controls.Add (this.panel2, 3, 2);
			this.machineTableLayoutPanel1.Name = "machineTableLayoutPanel1";

			// 
			// machineMessageLabel
			// 
			resources.ApplyResources (this.machineMessageLabel, "machineMessageLabel");
			this.machineTableLayoutPanel1.SetColumnSpan (this.machineMessageLabel, 3);
			this.machineMessageLabel.Name = "machineMessageLabel";
			// 
			// leftMainSpindlePanel
			// 
			resources.ApplyResources (this.leftMainSpindlePanel, "leftMainSpindlePanel");
			this.leftMainSpindlePanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.leftMainSpindlePanel.Controls.Add (this.flowLayoutPanel1);
			this.leftMainSpindlePanel.Controls.Add (this.spindle1label);
			this.leftMainSpindlePanel.Controls.Add (this.leftMainGearGroupBox);
			this.leftMainSpindlePanel.Name = "leftMainSpindlePanel";
			// 
			// flowLayoutPanel1
			// 
			resources.ApplyResources (this.flowLayoutPanel1, "flowLayoutPanel1");
			this.flowLayoutPanel1.Controls.Add (this.leftRPMPanel);
			this.flowLayoutPanel1.Controls.Add (this.gear1leftPanel);
			this.flowLayoutPanel1.Controls.Add (this.gear2leftPanel);
			this.flowLayoutPanel1.Controls.Add (this.gear3leftPanel);
			this.flowLayoutPanel1.Controls.Add (this.gear4leftPanel);
			this.flowLayoutPanel1.Name = "flowLayoutPanel1";
			// 
			// leftRPMPanel
			// 
			this.leftRPMPanel.Controls.Add (this.leftMainSpindeMaxRPMtextBox);
			this.leftRPMPanel.Controls.Add (this.label25);
			resources.ApplyResources (this.leftRPMPanel, "leftRPMPanel");
			this.leftRPMPanel.Name = "leftRPMPanel";
			// 
			// leftMainSpindeMaxRPMtextBox
			// 
			resources.ApplyResources (this.leftMainSpindeMaxRPMtextBox, "leftMainSpindeMaxRPMtextBox");
			this.leftMainSpindeMaxRPMtextBox.Name = "leftMainSpindeMaxRPMtextBox";
			this.leftMainSpindeMaxRPMtextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.RPMtextBox_Keypress);
			// 
			// label25
			// 
			resources.ApplyResources (this.label25, "label25");
			this.label25.Name = "label25";
			// 
			// gear1leftPanel
			// 
			this.gear1leftPanel.Controls.Add (this.label20);
			this.gear1leftPanel.Controls.Add (this.gear1minRPMleftTextBox);
			this.gear1leftPanel.Controls.Add (this.gear1RPMleftLabel);
			this.gear1leftPanel.Controls.Add (this.gear1maxRPMleftTextBox);
			resources.ApplyResources (this.gear1leftPanel, "gear1leftPanel");
			this.gear1leftPanel.Name = "gear1leftPanel";
			// 
			// label20
			// 
			resources.ApplyResources (this.label20, "label20");
			this.label20.Name = "label20";
			// 
			// gear1minRPMleftTextBox
			// 
			resources.ApplyResources (this.gear1minRPMleftTextBox, "gear1minRPMleftTextBox");
			this.gear1minRPMleftTextBox.Name = "gear1minRPMleftTextBox";
			this.gear1minRPMleftTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.RPMtextBox_Keypress);
			// 
			// gear1RPMleftLabel
			// 
			resources.ApplyResources (this.gear1RPMleftLabel, "gear1RPMleftLabel");
			this.gear1RPMleftLabel.Name = "gear1RPMleftLabel";
			// 
			// gear1maxRPMleftTextBox
			// 
			resources.ApplyResources (this.gear1maxRPMleftTextBox, "gear1maxRPMleftTextBox");
			this.gear1maxRPMleftTextBox.Name = "gear1maxRPMleftTextBox";
			this.gear1maxRPMleftTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.RPMtextBox_Keypress);
			// 
			// gear2leftPanel
			// 
			this.gear2leftPanel.Controls.Add (this.label21);
			this.gear2leftPanel.Controls.Add (this.gear2minRPMleftTextBox);
			this.gear2leftPanel.Controls.Add (this.gear2RPMleftLabel);
			this.gear2leftPanel.Controls.Add (this.gear2maxRPMleftTextBox);
			resources.ApplyResources (this.gear2leftPanel, "gear2leftPanel");
			this.gear2leftPanel.Name = "gear2leftPanel";
			// 
			// label21
			// 
			resources.ApplyResources (this.label21, "label21");
			this.label21.Name = "label21";
			// 
			// gear2minRPMleftTextBox
			// 
			resources.ApplyResources (this.gear2minRPMleftTextBox, "gear2minRPMleftTextBox");
			this.gear2minRPMleftTextBox.Name = "gear2minRPMleftTextBox";
			this.gear2minRPMleftTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.RPMtextBox_Keypress);
			// 
			// gear2RPMleftLabel
			// 
			resources.ApplyResources (this.gear2RPMleftLabel, "gear2RPMleftLabel");
			this.gear2RPMleftLabel.Name = "gear2RPMleftLabel";
			// 
			// gear2maxRPMleftTextBox
			// 
			resources.ApplyResources (this.gear2maxRPMleftTextBox, "gear2maxRPMleftTextBox");
			this.gear2maxRPMleftTextBox.Name = "gear2maxRPMleftTextBox";
			this.gear2maxRPMleftTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.RPMtextBox_Keypress);
			// 
			// gear3leftPanel
			// 
			this.gear3leftPanel.Controls.Add (this.label22);
			this.gear3leftPanel.Controls.Add (this.gear3minRPMleftTextBox);
			this.gear3leftPanel.Controls.Add (this.gear3RPMleftLabel);
			this.gear3leftPanel.Controls.Add (this.gear3maxRPMleftTextBox);
			resources.ApplyResources (this.gear3leftPanel, "gear3leftPanel");
			this.gear3leftPanel.Name = "gear3leftPanel";
			// 
			// label22
			// 
			resources.ApplyResources (this.label22, "label22");
			this.label22.Name = "label22";
			// 
			// gear3minRPMleftTextBox
			// 
			resources.ApplyResources (this.gear3minRPMleftTextBox, "gear3minRPMleftTextBox");
			this.gear3minRPMleftTextBox.Name = "gear3minRPMleftTextBox";
			this.gear3minRPMleftTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.RPMtextBox_Keypress);
			// 
			// gear3RPMleftLabel
			// 
			resources.ApplyResources (this.gear3RPMleftLabel, "gear3RPMleftLabel");
			this.gear3RPMleftLabel.Name = "gear3RPMleftLabel";
			// 
			// gear3maxRPMleftTextBox
			// 
			resources.ApplyResources (this.gear3maxRPMleftTextBox, "gear3maxRPMleftTextBox");
			this.gear3maxRPMleftTextBox.Name = "gear3maxRPMleftTextBox";
			this.gear3maxRPMleftTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.RPMtextBox_Keypress);
			// 
			// gear4leftPanel
			// 
			this.gear4leftPanel.Controls.Add (this.label23);
			this.gear4leftPanel.Controls.Add (this.gear4minRPMleftTextBox);
			this.gear4leftPanel.Controls.Add (this.gear4RPMleftLabel);
			this.gear4leftPanel.Controls.Add (this.gear4maxRPMleftTextBox);
			resources.ApplyResources (this.gear4leftPanel, "gear4leftPanel");
			this.gear4leftPanel.Name = "gear4leftPanel";
			// 
			// label23
			// 
			resources.ApplyResources (this.label23, "label23");
			this.label23.Name = "label23";
			// 
			// gear4minRPMleftTextBox
			// 
			resources.ApplyResources (this.gear4minRPMleftTextBox, "gear4minRPMleftTextBox");
			this.gear4minRPMleftTextBox.Name = "gear4minRPMleftTextBox";
			this.gear4minRPMleftTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.RPMtextBox_Keypress);
			// 
			// gear4RPMleftLabel
			// 
			resources.ApplyResources (this.gear4RPMleftLabel, "gear4RPMleftLabel");
			this.gear4RPMleftLabel.Name = "gear4RPMleftLabel";
			// 
			// gear4maxRPMleftTextBox
			// 
			resources.ApplyResources (this.gear4maxRPMleftTextBox, "gear4maxRPMleftTextBox");
			this.gear4maxRPMleftTextBox.Name = "gear4maxRPMleftTextBox";
			this.gear4maxRPMleftTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.RPMtextBox_Keypress);
			// 
			// spindle1label
			// 
			resources.ApplyResources (this.spindle1label, "spindle1label");
			this.spindle1label.Name = "spindle1label";
			// 
			// leftMainGearGroupBox
			// 
			this.leftMainGearGroupBox.Controls.Add (this.leftMainGear1radioButton);
			this.leftMainGearGroupBox.Controls.Add (this.leftMainGear2radioButton);
			this.leftMainGearGroupBox.Controls.Add (this.leftMainGear3radioButton);
			this.leftMainGearGroupBox.Controls.Add (this.leftMainGear4radioButton);
			resources.ApplyResources (this.leftMainGearGroupBox, "leftMainGearGroupBox");
			this.leftMainGearGroupBox.Name = "leftMainGearGroupBox";
			this.leftMainGearGroupBox.TabStop = false;
			// 
			// leftMainGear1radioButton
			// 
			resources.ApplyResources (this.leftMainGear1radioButton, "leftMainGear1radioButton");
			this.leftMainGear1radioButton.Name = "leftMainGear1radioButton";
			this.leftMainGear1radioButton.Tag = "1";
			this.leftMainGear1radioButton.UseVisualStyleBackColor = true;
			this.leftMainGear1radioButton.CheckedChanged += new System.EventHandler (this.LeftGearRadioButton_CheckedChanged);
			// 
			// leftMainGear2radioButton
			// 
			resources.ApplyResources (this.leftMainGear2radioButton, "leftMainGear2radioButton");
			this.leftMainGear2radioButton.Name = "leftMainGear2radioButton";
			this.leftMainGear2radioButton.Tag = "2";
			this.leftMainGear2radioButton.UseVisualStyleBackColor = true;
			this.leftMainGear2radioButton.CheckedChanged += new System.EventHandler (this.LeftGearRadioButton_CheckedChanged);
			// 
			// leftMainGear3radioButton
			// 
			resources.ApplyResources (this.leftMainGear3radioButton, "leftMainGear3radioButton");
			this.leftMainGear3radioButton.Name = "leftMainGear3radioButton";
			this.leftMainGear3radioButton.Tag = "3";
			this.leftMainGear3radioButton.UseVisualStyleBackColor = true;
			this.leftMainGear3radioButton.CheckedChanged += new System.EventHandler (this.LeftGearRadioButton_CheckedChanged);
			// 
			// leftMainGear4radioButton
			// 
			resources.ApplyResources (this.leftMainGear4radioButton, "leftMainGear4radioButton");
			this.leftMainGear4radioButton.Name = "leftMainGear4radioButton";
			this.leftMainGear4radioButton.Tag = "4";
			this.leftMainGear4radioButton.UseVisualStyleBackColor = true;
			this.leftMainGear4radioButton.CheckedChanged += new System.EventHandler (this.LeftGearRadioButton_CheckedChanged);
			// 
			// rightSubSpindlePanel
			// 
			resources.ApplyResources (this.rightSubSpindlePanel, "rightSubSpindlePanel");
			this.rightSubSpindlePanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.rightSubSpindlePanel.Controls.Add (this.flowLayoutPanel2);
			this.rightSubSpindlePanel.Controls.Add (this.spindle2label);
			this.rightSubSpindlePanel.Controls.Add (this.rightSubGearGroupbox);
			this.rightSubSpindlePanel.Name = "rightSubSpindlePanel";
			// 
			// flowLayoutPanel2
			// 
			resources.ApplyResources (this.flowLayoutPanel2, "flowLayoutPanel2");
			this.flowLayoutPanel2.Controls.Add (this.rightRPMPanel);
			this.flowLayoutPanel2.Controls.Add (this.gear1rightPanel);
			this.flowLayoutPanel2.Controls.Add (this.gear2rightPanel);
			this.flowLayoutPanel2.Controls.Add (this.gear3rightPanel);
			this.flowLayoutPanel2.Controls.Add (this.gear4rightPanel);
			this.flowLayoutPanel2.Name = "flowLayoutPanel2";
			// 
			// rightRPMPanel
			// 
			this.rightRPMPanel.Controls.Add (this.label18);
			this.rightRPMPanel.Controls.Add (this.rightSubSpindeMaxRPMtextBox);
			resources.ApplyResources (this.rightRPMPanel, "rightRPMPanel");
			this.rightRPMPanel.Name = "rightRPMPanel";
			// 
			// label18
			// 
			resources.ApplyResources (this.label18, "label18");
			this.label18.Name = "label18";
			// 
			// rightSubSpindeMaxRPMtextBox
			// 
			resources.ApplyResources (this.rightSubSpindeMaxRPMtextBox, "rightSubSpindeMaxRPMtextBox");
			this.rightSubSpindeMaxRPMtextBox.Name = "rightSubSpindeMaxRPMtextBox";
			this.rightSubSpindeMaxRPMtextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.RPMtextBox_Keypress);
			// 
			// gear1rightPanel
			// 
			this.gear1rightPanel.Controls.Add (this.label24);
			this.gear1rightPanel.Controls.Add (this.gear1minRPMrightTextBox);
			this.gear1rightPanel.Controls.Add (this.gear1RPMrightLabel);
			this.gear1rightPanel.Controls.Add (this.gear1maxRPMrightTextBox);
			resources.ApplyResources (this.gear1rightPanel, "gear1rightPanel");
			this.gear1rightPanel.Name = "gear1rightPanel";
			// 
			// label24
			// 
			resources.ApplyResources (this.label24, "label24");
			this.label24.Name = "label24";
			// 
			// gear1minRPMrightTextBox
			// 
			resources.ApplyResources (this.gear1minRPMrightTextBox, "gear1minRPMrightTextBox");
			this.gear1minRPMrightTextBox.Name = "gear1minRPMrightTextBox";
			this.gear1minRPMrightTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.RPMtextBox_Keypress);
			// 
			// gear1RPMrightLabel
			// 
			resources.ApplyResources (this.gear1RPMrightLabel, "gear1RPMrightLabel");
			this.gear1RPMrightLabel.Name = "gear1RPMrightLabel";
			// 
			// gear1maxRPMrightTextBox
			// 
			resources.ApplyResources (this.gear1maxRPMrightTextBox, "gear1maxRPMrightTextBox");
			this.gear1maxRPMrightTextBox.Name = "gear1maxRPMrightTextBox";
			this.gear1maxRPMrightTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.RPMtextBox_Keypress);
			// 
			// gear2rightPanel
			// 
			this.gear2rightPanel.Controls.Add (this.label26);
			this.gear2rightPanel.Controls.Add (this.gear2minRPMrightTextBox);
			this.gear2rightPanel.Controls.Add (this.gear2RPMrightLabel);
			this.gear2rightPanel.Controls.Add (this.gear2maxRPMrightTextBox);
			resources.ApplyResources (this.gear2rightPanel, "gear2rightPanel");
			this.gear2rightPanel.Name = "gear2rightPanel";
			// 
			// label26
			// 
			resources.ApplyResources (this.label26, "label26");
			this.label26.Name = "label26";
			// 
			// gear2minRPMrightTextBox
			// 
			resources.ApplyResources (this.gear2minRPMrightTextBox, "gear2minRPMrightTextBox");
			this.gear2minRPMrightTextBox.Name = "gear2minRPMrightTextBox";
			this.gear2minRPMrightTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.RPMtextBox_Keypress);
			// 
			// gear2RPMrightLabel
			// 
			resources.ApplyResources (this.gear2RPMrightLabel, "gear2RPMrightLabel");
			this.gear2RPMrightLabel.Name = "gear2RPMrightLabel";
			// 
			// gear2maxRPMrightTextBox
			// 
			resources.ApplyResources (this.gear2maxRPMrightTextBox, "gear2maxRPMrightTextBox");
			this.gear2maxRPMrightTextBox.Name = "gear2maxRPMrightTextBox";
			this.gear2maxRPMrightTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.RPMtextBox_Keypress);
			// 
			// gear3rightPanel
			// 
			this.gear3rightPanel.Controls.Add (this.label27);
			this.gear3rightPanel.Controls.Add (this.gear3minRPMrightTextBox);
			this.gear3rightPanel.Controls.Add (this.gear3RPMrightLabel);
			this.gear3rightPanel.Controls.Add (this.gear3maxRPMrightTextBox);
			resources.ApplyResources (this.gear3rightPanel, "gear3rightPanel");
			this.gear3rightPanel.Name = "gear3rightPanel";
			// 
			// label27
			// 
			resources.ApplyResources (this.label27, "label27");
			this.label27.Name = "label27";
			// 
			// gear3minRPMrightTextBox
			// 
			resources.ApplyResources (this.gear3minRPMrightTextBox, "gear3minRPMrightTextBox");
			this.gear3minRPMrightTextBox.Name = "gear3minRPMrightTextBox";
			this.gear3minRPMrightTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.RPMtextBox_Keypress);
			// 
			// gear3RPMrightLabel
			// 
			resources.ApplyResources (this.gear3RPMrightLabel, "gear3RPMrightLabel");
			this.gear3RPMrightLabel.Name = "gear3RPMrightLabel";
			// 
			// gear3maxRPMrightTextBox
			// 
			resources.ApplyResources (this.gear3maxRPMrightTextBox, "gear3maxRPMrightTextBox");
			this.gear3maxRPMrightTextBox.Name = "gear3maxRPMrightTextBox";
			this.gear3maxRPMrightTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.RPMtextBox_Keypress);
			// 
			// gear4rightPanel
			// 
			this.gear4rightPanel.Controls.Add (this.label28);
			this.gear4rightPanel.Controls.Add (this.gear4minRPMrightTextBox);
			this.gear4rightPanel.Controls.Add (this.gear4RPMrightLabel);
			this.gear4rightPanel.Controls.Add (this.gear4maxRPMrightTextBox);
			resources.ApplyResources (this.gear4rightPanel, "gear4rightPanel");
			this.gear4rightPanel.Name = "gear4rightPanel";
			// 
			// label28
			// 
			resources.ApplyResources (this.label28, "label28");
			this.label28.Name = "label28";
			// 
			// gear4minRPMrightTextBox
			// 
			resources.ApplyResources (this.gear4minRPMrightTextBox, "gear4minRPMrightTextBox");
			this.gear4minRPMrightTextBox.Name = "gear4minRPMrightTextBox";
			this.gear4minRPMrightTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.RPMtextBox_Keypress);
			// 
			// gear4RPMrightLabel
			// 
			resources.ApplyResources (this.gear4RPMrightLabel, "gear4RPMrightLabel");
			this.gear4RPMrightLabel.Name = "gear4RPMrightLabel";
			// 
			// gear4maxRPMrightTextBox
			// 
			resources.ApplyResources (this.gear4maxRPMrightTextBox, "gear4maxRPMrightTextBox");
			this.gear4maxRPMrightTextBox.Name = "gear4maxRPMrightTextBox";
			this.gear4maxRPMrightTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.RPMtextBox_Keypress);
			// 
			// spindle2label
			// 
			resources.ApplyResources (this.spindle2label, "spindle2label");
			this.spindle2label.Name = "spindle2label";
			// 
			// rightSubGearGroupbox
			// 
			this.rightSubGearGroupbox.Controls.Add (this.rightSubGear1radioButton);
			this.rightSubGearGroupbox.Controls.Add (this.rightSubGear2radioButton);
			this.rightSubGearGroupbox.Controls.Add (this.rightSubGear3radioButton);
			this.rightSubGearGroupbox.Controls.Add (this.rightSubGear4radioButton);
			resources.ApplyResources (this.rightSubGearGroupbox, "rightSubGearGroupbox");
			this.rightSubGearGroupbox.Name = "rightSubGearGroupbox";
			this.rightSubGearGroupbox.TabStop = false;
			// 
			// rightSubGear1radioButton
			// 
			resources.ApplyResources (this.rightSubGear1radioButton, "rightSubGear1radioButton");
			this.rightSubGear1radioButton.Name = "rightSubGear1radioButton";
			this.rightSubGear1radioButton.Tag = "1";
			this.rightSubGear1radioButton.UseVisualStyleBackColor = true;
			this.rightSubGear1radioButton.CheckedChanged += new System.EventHandler (this.RightGearRadioButton_CheckedChanged);
			// 
			// rightSubGear2radioButton
			// 
			resources.ApplyResources (this.rightSubGear2radioButton, "rightSubGear2radioButton");
			this.rightSubGear2radioButton.Name = "rightSubGear2radioButton";
			this.rightSubGear2radioButton.Tag = "2";
			this.rightSubGear2radioButton.UseVisualStyleBackColor = true;
			this.rightSubGear2radioButton.CheckedChanged += new System.EventHandler (this.RightGearRadioButton_CheckedChanged);
			// 
			// rightSubGear3radioButton
			// 
			resources.ApplyResources (this.rightSubGear3radioButton, "rightSubGear3radioButton");
			this.rightSubGear3radioButton.Name = "rightSubGear3radioButton";
			this.rightSubGear3radioButton.Tag = "3";
			this.rightSubGear3radioButton.UseVisualStyleBackColor = true;
			this.rightSubGear3radioButton.CheckedChanged += new System.EventHandler (this.RightGearRadioButton_CheckedChanged);
			// 
			// rightSubGear4radioButton
			// 
			resources.ApplyResources (this.rightSubGear4radioButton, "rightSubGear4radioButton");
			this.rightSubGear4radioButton.Name = "rightSubGear4radioButton";
			this.rightSubGear4radioButton.Tag = "4";
			this.rightSubGear4radioButton.UseVisualStyleBackColor = true;
			this.rightSubGear4radioButton.CheckedChanged += new System.EventHandler (this.RightGearRadioButton_CheckedChanged);
			// 
			// bottomPanel
			// 
			this.bottomPanel.Controls.Add (this.tableLayoutPanel6);
			resources.ApplyResources (this.bottomPanel, "bottomPanel");
			this.machineTableLayoutPanel1.SetColumnSpan (this.bottomPanel, 3);
			this.bottomPanel.Name = "bottomPanel";
			// 
			// tableLayoutPanel6
			// 
			resources.ApplyResources (this.tableLayoutPanel6, "tableLayoutPanel6");
			this.tableLayoutPanel6.Controls.Add (this.saveMachineParButton, 1, 1);
			this.tableLayoutPanel6.Name = "tableLayoutPanel6";
			// 
			// saveMachineParButton
			// 
			resources.ApplyResources (this.saveMachineParButton, "saveMachineParButton");
			this.saveMachineParButton.ForeColor = System.Drawing.SystemColors.ControlText;
			this.saveMachineParButton.Image = global::LanleRio.Properties.Resources.Complete_and_ok_blue;
			this.saveMachineParButton.Name = "saveMachineParButton";
			this.saveMachineParButton.TabStop = false;
			this.saveMachineParButton.UseVisualStyleBackColor = true;
			this.saveMachineParButton.Click += new System.EventHandler (this.SaveMachineParButton_Click);
			// 
			// panel2
			// 
			resources.ApplyResources (this.panel2, "panel2");
			this.panel2.Name = "panel2";
			// 
			// settingsTabPage
			// 
			this.settingsTabPage.BackColor = System.Drawing.SystemColors.Control;
			this.settingsTabPage.Controls.Add (this.panel15);
			resources.ApplyResources (this.settingsTabPage, "settingsTabPage");
			this.settingsTabPage.Name = "settingsTabPage";
			// 
			// panel15
			// 
			resources.ApplyResources (this.panel15, "panel15");
			this.panel15.Controls.Add (this.saveSettingsButton);
			this.panel15.Controls.Add (this.dataCollectionGroupBox);
			this.panel15.Controls.Add (this.groupBox1);
			this.panel15.Controls.Add (this.unitsGroupBox);
			this.panel15.Controls.Add (this.alwaysOnTopCheckBox);
			this.panel15.Name = "panel15";
			// 
			// saveSettingsButton
			// 
			resources.ApplyResources (this.saveSettingsButton, "saveSettingsButton");
			this.saveSettingsButton.Image = global::LanleRio.Properties.Resources.Complete_and_ok_blue;
			this.saveSettingsButton.Name = "saveSettingsButton";
			this.saveSettingsButton.UseVisualStyleBackColor = true;
			this.saveSettingsButton.Click += new System.EventHandler (this.SaveSettingsButton_Click);
			// 
			// dataCollectionGroupBox
			// 
			this.dataCollectionGroupBox.Controls.Add (this.enableDataCollectionCheckBox);
			this.dataCollectionGroupBox.Controls.Add (this.excelFilePathTextBox);
			this.dataCollectionGroupBox.Controls.Add (this.label16);
			this.dataCollectionGroupBox.Controls.Add (this.label15);
			this.dataCollectionGroupBox.Controls.Add (this.browseExcelPathButton);
			this.dataCollectionGroupBox.Controls.Add (this.excelFileNameTextBox);
			resources.ApplyResources (this.dataCollectionGroupBox, "dataCollectionGroupBox");
			this.dataCollectionGroupBox.Name = "dataCollectionGroupBox";
			this.dataCollectionGroupBox.TabStop = false;
			// 
			// enableDataCollectionCheckBox
			// 
			resources.ApplyResources (this.enableDataCollectionCheckBox, "enableDataCollectionCheckBox");
			this.enableDataCollectionCheckBox.Name = "enableDataCollectionCheckBox";
			this.enableDataCollectionCheckBox.UseVisualStyleBackColor = true;
			this.enableDataCollectionCheckBox.CheckedChanged += new System.EventHandler (this.EnableDataCollectionCheckBox_CheckedChanged);
			// 
			// excelFilePathTextBox
			// 
			this.excelFilePathTextBox.BackColor = System.Drawing.Color.White;
			resources.ApplyResources (this.excelFilePathTextBox, "excelFilePathTextBox");
			this.excelFilePathTextBox.Name = "excelFilePathTextBox";
			this.excelFilePathTextBox.ReadOnly = true;
			this.excelFilePathTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.ExcelFilePathTextBox_KeyPress);
			// 
			// label16
			// 
			resources.ApplyResources (this.label16, "label16");
			this.label16.Name = "label16";
			// 
			// label15
			// 
			resources.ApplyResources (this.label15, "label15");
			this.label15.Name = "label15";
			// 
			// browseExcelPathButton
			// 
			resources.ApplyResources (this.browseExcelPathButton, "browseExcelPathButton");
			this.browseExcelPathButton.Name = "browseExcelPathButton";
			this.browseExcelPathButton.UseVisualStyleBackColor = true;
			this.browseExcelPathButton.Click += new System.EventHandler (this.BrowseExcelPathButton_Click);
			// 
			// excelFileNameTextBox
			// 
			resources.ApplyResources (this.excelFileNameTextBox, "excelFileNameTextBox");
			this.excelFileNameTextBox.Name = "excelFileNameTextBox";
			this.infoToolTip.SetToolTip (this.excelFileNameTextBox, resources.GetString ("excelFileNameTextBox.ToolTip"));
			this.excelFileNameTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.ExcelFileNameTextBox_KeyPress);
			// 
			// groupBox1
			// 
			this.groupBox1.Controls.Add (this.logFilePathTextBox);
			this.groupBox1.Controls.Add (this.writeLogFileCheckBox);
			this.groupBox1.Controls.Add (this.label17);
			this.groupBox1.Controls.Add (this.label19);
			this.groupBox1.Controls.Add (this.logFileNameTextBox);
			this.groupBox1.Controls.Add (this.browseLogFilePathButton);
			resources.ApplyResources (this.groupBox1, "groupBox1");
			this.groupBox1.Name = "groupBox1";
			this.groupBox1.TabStop = false;
			// 
			// logFilePathTextBox
			// 
			this.logFilePathTextBox.BackColor = System.Drawing.Color.White;
			resources.ApplyResources (this.logFilePathTextBox, "logFilePathTextBox");
			this.logFilePathTextBox.Name = "logFilePathTextBox";
			this.logFilePathTextBox.ReadOnly = true;
			this.logFilePathTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.LogFilePathTextBox_KeyPress);
			// 
			// writeLogFileCheckBox
			// 
			resources.ApplyResources (this.writeLogFileCheckBox, "writeLogFileCheckBox");
			this.writeLogFileCheckBox.Name = "writeLogFileCheckBox";
			this.writeLogFileCheckBox.UseVisualStyleBackColor = true;
			this.writeLogFileCheckBox.CheckedChanged += new System.EventHandler (this.WriteLogFileCheckBox_CheckedChanged);
			// 
			// label17
			// 
			resources.ApplyResources (this.label17, "label17");
			this.label17.Name = "label17";
			// 
			// label19
			// 
			resources.ApplyResources (this.label19, "label19");
			this.label19.Name = "label19";
			// 
			// logFileNameTextBox
			// 
			resources.ApplyResources (this.logFileNameTextBox, "logFileNameTextBox");
			this.logFileNameTextBox.Name = "logFileNameTextBox";
			this.logFileNameTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler (this.LogFileNameTextBox_KeyPress);
			// 
			// browseLogFilePathButton
			// 
			resources.ApplyResources (this.browseLogFilePathButton, "browseLogFilePathButton");
			this.browseLogFilePathButton.Name = "browseLogFilePathButton";
			this.browseLogFilePathButton.UseVisualStyleBackColor = true;
			this.browseLogFilePathButton.Click += new System.EventHandler (this.BrowseLogFilePathButton_Click);
			// 
			// unitsGroupBox
			// 
			this.unitsGroupBox.Controls.Add (this.poundRadioButton);
			this.unitsGroupBox.Controls.Add (this.kiloRadioButton);
			this.unitsGroupBox.Controls.Add (this.newtonRadioButton);
			resources.ApplyResources (this.unitsGroupBox, "unitsGroupBox");
			this.unitsGroupBox.Name = "unitsGroupBox";
			this.unitsGroupBox.TabStop = false;
			// 
			// poundRadioButton
			// 
			resources.ApplyResources (this.poundRadioButton, "poundRadioButton");
			this.poundRadioButton.Name = "poundRadioButton";
			this.poundRadioButton.Tag = "LBF";
			this.poundRadioButton.UseVisualStyleBackColor = true;
			// 
			// kiloRadioButton
			// 
			resources.ApplyResources (this.kiloRadioButton, "kiloRadioButton");
			this.kiloRadioButton.Name = "kiloRadioButton";
			this.kiloRadioButton.Tag = "KGF";
			this.kiloRadioButton.UseVisualStyleBackColor = true;
			// 
			// newtonRadioButton
			// 
			resources.ApplyResources (this.newtonRadioButton, "newtonRadioButton");
			this.newtonRadioButton.Name = "newtonRadioButton";
			this.newtonRadioButton.Tag = "N";
			this.newtonRadioButton.UseVisualStyleBackColor = true;
			// 
			// alwaysOnTopCheckBox
			// 
			resources.ApplyResources (this.alwaysOnTopCheckBox, "alwaysOnTopCheckBox");
			this.alwaysOnTopCheckBox.Name = "alwaysOnTopCheckBox";
			this.alwaysOnTopCheckBox.UseVisualStyleBackColor = true;
			// 
			// diagnosticTabPage
			// 
			this.diagnosticTabPage.BackColor = System.Drawing.SystemColors.Control;
			this.diagnosticTabPage.Controls.Add (this.label12);
			this.diagnosticTabPage.Controls.Add (this.label14);
			this.diagnosticTabPage.Controls.Add (this.label13);
			this.diagnosticTabPage.Controls.Add (this.replyTextBox);
			this.diagnosticTabPage.Controls.Add (this.infoTextBox8);
			this.diagnosticTabPage.Controls.Add (this.infoTextBox7);
			this.diagnosticTabPage.Controls.Add (this.infoTextBox6);
			this.diagnosticTabPage.Controls.Add (this.infoTextBox5);
			this.diagnosticTabPage.Controls.Add (this.infoTextBox4);
			this.diagnosticTabPage.Controls.Add (this.infoTextBox3);
			this.diagnosticTabPage.Controls.Add (this.infoTextBox2);
			this.diagnosticTabPage.Controls.Add (this.infoTextBox1);
			this.diagnosticTabPage.Controls.Add (this.readSensorButton);
			this.diagnosticTabPage.Controls.Add (this.label11);
			this.diagnosticTabPage.Controls.Add (this.label10);
			this.diagnosticTabPage.Controls.Add (this.label9);
			this.diagnosticTabPage.Controls.Add (this.label8);
			this.diagnosticTabPage.Controls.Add (this.label7);
			this.diagnosticTabPage.Controls.Add (this.label6);
			this.diagnosticTabPage.Controls.Add (this.label5);
			this.diagnosticTabPage.Controls.Add (this.label4);
			this.diagnosticTabPage.Controls.Add (this.rawDataInTextbox);
			this.diagnosticTabPage.Controls.Add (this.sendButton);
			this.diagnosticTabPage.Controls.Add (this.sendTextBox);
			resources.ApplyResources (this.diagnosticTabPage, "diagnosticTabPage");
			this.diagnosticTabPage.Name = "diagnosticTabPage";
			// 
			// label12
			// 
			resources.ApplyResources (this.label12, "label12");
			this.label12.Name = "label12";
			// 
			// label14
			// 
			resources.ApplyResources (this.label14, "label14");
			this.label14.Name = "label14";
			// 
			// label13
			// 
			resources.ApplyResources (this.label13, "label13");
			this.label13.Name = "label13";
			// 
			// replyTextBox
			// 
			resources.ApplyResources (this.replyTextBox, "replyTextBox");
			this.replyTextBox.Name = "replyTextBox";
			// 
			// infoTextBox8
			// 
			resources.ApplyResources (this.infoTextBox8, "infoTextBox8");
			this.infoTextBox8.Name = "infoTextBox8";
			this.infoTextBox8.ReadOnly = true;
			// 
			// infoTextBox7
			// 
			resources.ApplyResources (this.infoTextBox7, "infoTextBox7");
			this.infoTextBox7.Name = "infoTextBox7";
			this.infoTextBox7.ReadOnly = true;
			// 
			// infoTextBox6
			// 
			resources.ApplyResources (this.infoTextBox6, "infoTextBox6");
			this.infoTextBox6.Name = "infoTextBox6";
			this.infoTextBox6.ReadOnly = true;
			// 
			// infoTextBox5
			// 
			resources.ApplyResources (this.infoTextBox5, "infoTextBox5");
			this.infoTextBox5.Name = "infoTextBox5";
			this.infoTextBox5.ReadOnly = true;
			// 
			// infoTextBox4
			// 
			resources.ApplyResources (this.infoTextBox4, "infoTextBox4");
			this.infoTextBox4.Name = "infoTextBox4";
			this.infoTextBox4.ReadOnly = true;
			// 
			// infoTextBox3
			// 
			resources.ApplyResources (this.infoTextBox3, "infoTextBox3");
			this.infoTextBox3.Name = "infoTextBox3";
			this.infoTextBox3.ReadOnly = true;
			// 
			// infoTextBox2
			// 
			resources.ApplyResources (this.infoTextBox2, "infoTextBox2");
			this.infoTextBox2.Name = "infoTextBox2";
			this.infoTextBox2.ReadOnly = true;
			// 
			// infoTextBox1
			// 
			resources.ApplyResources (this.infoTextBox1, "infoTextBox1");
			this.infoTextBox1.Name = "infoTextBox1";
			this.infoTextBox1.ReadOnly = true;
			// 
			// readSensorButton
			// 
			resources.ApplyResources (this.readSensorButton, "readSensorButton");
			this.readSensorButton.Name = "readSensorButton";
			this.readSensorButton.UseVisualStyleBackColor = true;
			this.readSensorButton.Click += new System.EventHandler (this.ReadSensorButton_Click);
			// 
			// label11
			// 
			resources.ApplyResources (this.label11, "label11");
			this.label11.Name = "label11";
			// 
			// label10
			// 
			resources.ApplyResources (this.label10, "label10");
			this.label10.Name = "label10";
			// 
			// label9
			// 
			resources.ApplyResources (this.label9, "label9");
			this.label9.Name = "label9";
			// 
			// label8
			// 
			resources.ApplyResources (this.label8, "label8");
			this.label8.Name = "label8";
			// 
			// label7
			// 
			resources.ApplyResources (this.label7, "label7");
			this.label7.Name = "label7";
			// 
			// label6
			// 
			resources.ApplyResources (this.label6, "label6");
			this.label6.Name = "label6";
			// 
			// label5
			// 
			resources.ApplyResources (this.label5, "label5");
			this.label5.Name = "label5";
			// 
			// label4
			// 
			resources.ApplyResources (this.label4, "label4");
			this.label4.Name = "label4";
			// 
			// aboutTabPage
			// 
			this.aboutTabPage.Controls.Add (this.tableLayoutPanel15);
			resources.ApplyResources (this.aboutTabPage, "aboutTabPage");
			this.aboutTabPage.Name = "aboutTabPage";
			this.aboutTabPage.UseVisualStyleBackColor = true;
			// 
			// tableLayoutPanel15
			// 
			resources.ApplyResources (this.tableLayoutPanel15, "tableLayoutPanel15");
			this.tableLayoutPanel15.Controls.Add (this.tableLayoutPanel17, 0, 2);
			this.tableLayoutPanel15.Controls.Add (this.tableLayoutPanel16, 0, 0);
			this.tableLayoutPanel15.Controls.Add (this.panel7, 0, 1);
			this.tableLayoutPanel15.Name = "tableLayoutPanel15";
			// 
			// tableLayoutPanel17
			// 
			resources.ApplyResources (this.tableLayoutPanel17, "tableLayoutPanel17");
			this.tableLayoutPanel17.Controls.Add (this.panel8, 1, 0);
			this.tableLayoutPanel17.Name = "tableLayoutPanel17";
			// 
			// panel8
			// 
			resources.ApplyResources (this.panel8, "panel8");
			this.panel8.Controls.Add (this.label31);
			this.panel8.Controls.Add (this.label33);
			this.panel8.Controls.Add (this.label37);
			this.panel8.Controls.Add (this.linkLabel1);
			this.panel8.Controls.Add (this.linkLabel2);
			this.panel8.Name = "panel8";
			// 
			// label31
			// 
			resources.ApplyResources (this.label31, "label31");
			this.label31.Name = "label31";
			// 
			// label33
			// 
			resources.ApplyResources (this.label33, "label33");
			this.label33.Name = "label33";
			// 
			// label37
			// 
			resources.ApplyResources (this.label37, "label37");
			this.label37.Name = "label37";
			// 
			// linkLabel1
			// 
			resources.ApplyResources (this.linkLabel1, "linkLabel1");
			this.linkLabel1.Name = "linkLabel1";
			this.linkLabel1.TabStop = true;
			this.linkLabel1.Tag = "www.software-studio.example";
			this.linkLabel1.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler (this.LinkLabel1_LinkClicked);
			// 
			// linkLabel2
			// 
			resources.ApplyResources (this.linkLabel2, "linkLabel2");
			this.linkLabel2.Name = "linkLabel2";
			this.linkLabel2.TabStop = true;
			this.linkLabel2.Tag = "http://chuck-vendor.example/";
			this.linkLabel2.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler (this.LinkLabel2_LinkClicked);
			// 
			// tableLayoutPanel16
			// 
			resources.ApplyResources (this.tableLayoutPanel16, "tableLayoutPanel16");
			this.tableLayoutPanel16.Controls.Add (this.panel6, 1, 0);
			this.tableLayoutPanel16.Name = "tableLayoutPanel16";
			// 
			// panel6
			// 
			resources.ApplyResources (this.panel6, "panel6");
			this.panel6.Controls.Add (this.aboutVersionLabel);
			this.panel6.Controls.Add (this.label29);
			this.panel6.Name = "panel6";
			// 
			// aboutVersionLabel
			// 
			resources.ApplyResources (this.aboutVersionLabel, "aboutVersionLabel");
			this.aboutVersionLabel.Name = "aboutVersionLabel";
			// 
			// label29
			// 
			resources.ApplyResources (this.label29, "label29");
			this.label29.Name = "label29";
			// 
			// panel7
			// 
			resources.ApplyResources (this.panel7, "panel7");
			this.panel7.Controls.Add (this.label34);
			this.panel7.Controls.Add (this.label30);
			this.panel7.Controls.Add (this.label32);
			this.panel7.Controls.Add (this.linkLabel7);
			this.panel7.Controls.Add (this.label36);
			this.panel7.Controls.Add (this.linkLabel8);
			this.panel7.Controls.Add (this.label35);
			this.panel7.Controls.Add (this.label3);
			this.panel7.Controls.Add (this.linkLabel3);
			this.panel7.Controls.Add (this.label38);
			this.panel7.Controls.Add (this.linkLabel4);
			this.panel7.Controls.Add (this.linkLabel6);
			this.panel7.Controls.Add (this.linkLabel5);
			this.panel7.Name = "panel7";
			// 
			// label34
			// 
			resources.ApplyResources (this.label34, "label34");
			this.label34.Name = "label34";
			// 
			// label30
			// 
			resources.ApplyResources (this.label30, "label30");
			this.label30.Name = "label30";
			// 
			// label32
			// 
			resources.ApplyResources (this.label32, "label32");
			this.label32.Name = "label32";
			// 
			// linkLabel7
			// 
			resources.ApplyResources (this.linkLabel7, "linkLabel7");
			this.linkLabel7.Name = "linkLabel7";
			this.linkLabel7.TabStop = true;
			this.linkLabel7.Tag = "https://numerics.mathdotnet.com/License.html";
			this.linkLabel7.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler (this.LinkLabel7_LinkClicked);
			// 
			// label36
			// 
			resources.ApplyResources (this.label36, "label36");
			this.label36.Name = "label36";
			// 
			// linkLabel8
			// 
			resources.ApplyResources (this.linkLabel8, "linkLabel8");
			this.linkLabel8.Name = "linkLabel8";
			this.linkLabel8.TabStop = true;
			this.linkLabel8.Tag = "https://numerics.mathdotnet.com/";
			this.linkLabel8.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler (this.LinkLabel8_LinkClicked);
			// 
			// label35
			// 
			resources.ApplyResources (this.label35, "label35");
			this.label35.Name = "label35";
			// 
			// label3
			// 
			resources.ApplyResources (this.label3, "label3");
			this.label3.Name = "label3";
			// 
			// linkLabel3
			// 
			resources.ApplyResources (this.linkLabel3, "linkLabel3");
			this.linkLabel3.Name = "linkLabel3";
			this.linkLabel3.TabStop = true;
			this.linkLabel3.Tag = "http://www.jrsoftware.org/";
			this.linkLabel3.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler (this.LinkLabel3_LinkClicked);
			// 
			// label38
			// 
			resources.ApplyResources (this.label38, "label38");
			this.label38.Name = "label38";
			// 
			// linkLabel4
			// 
			resources.ApplyResources (this.linkLabel4, "linkLabel4");
			this.linkLabel4.Name = "linkLabel4";
			this.linkLabel4.TabStop = true;
			this.linkLabel4.Tag = "http://www.jrsoftware.org/files/is/license.txt";
			this.linkLabel4.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler (this.LinkLabel4_LinkClicked);
			// 
			// linkLabel6
			// 
			resources.ApplyResources (this.linkLabel6, "linkLabel6");
			this.linkLabel6.Name = "linkLabel6";
			this.linkLabel6.TabStop = true;
			this.linkLabel6.Tag = "http://epplus.codeplex.com/license";
			this.linkLabel6.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler (this.LinkLabel6_LinkClicked);
			// 
			// linkLabel5
			// 
			resources.ApplyResources (this.linkLabel5, "linkLabel5");
			this.linkLabel5.Name = "linkLabel5";
			this.linkLabel5.TabStop = true;
			this.linkLabel5.Tag = "http://epplus.codeplex.com/";
			this.linkLabel5.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler (this.LinkLabel5_LinkClicked);
			// 
			// tasksImageList
			// 
			this.tasksImageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject ("tasksImageList.ImageStream")));
			this.tasksImageList.TransparentColor = System.Drawing.Color.Transparent;
			this.tasksImageList.Images.SetKeyName (0, "treeView-notCompleted.png");
			this.tasksImageList.Images.SetKeyName (1, "Complete_and_ok-blue.png");
			this.tasksImageList.Images.SetKeyName (2, "RightArrowLong_Green_32x32.png");
			this.tasksImageList.Images.SetKeyName (3, "Warning_32xLG.png");
			// 
			// label1
			// 
			resources.ApplyResources (this.label1, "label1");
			this.label1.Name = "label1";
			// 
			// label2
			// 
			resources.ApplyResources (this.label2, "label2");
			this.label2.Name = "label2";
			// 
			// unitLabel
			// 
			resources.ApplyResources (this.unitLabel, "unitLabel");
			this.unitLabel.Name = "unitLabel";
			// 
			// linkOnOffCheckBox
			// 
			resources.ApplyResources (this.linkOnOffCheckBox, "linkOnOffCheckBox");
			this.linkOnOffCheckBox.AutoCheck = false;
			this.linkOnOffCheckBox.BackColor = System.Drawing.Color.Red;
			this.linkOnOffCheckBox.FlatAppearance.BorderSize = 0;
			this.linkOnOffCheckBox.Name = "linkOnOffCheckBox";
			this.linkOnOffCheckBox.UseVisualStyleBackColor = false;
			this.linkOnOffCheckBox.Click += new System.EventHandler (this.LinkOnOffCheckBox_Click);
			// 
			// zeroSetButton
			// 
			resources.ApplyResources (this.zeroSetButton, "zeroSetButton");
			this.zeroSetButton.Name = "zeroSetButton";
			this.zeroSetButton.UseVisualStyleBackColor = true;
			this.zeroSetButton.Click += new System.EventHandler (this.ZeroSetButton_Click);
			// 
			// setMaxRpmButton
			// 
			resources.ApplyResources (this.setMaxRpmButton, "setMaxRpmButton");
			this.setMaxRpmButton.Name = "setMaxRpmButton";
			this.setMaxRpmButton.UseCompatibleTextRendering = true;
			this.setMaxRpmButton.UseVisualStyleBackColor = true;
			this.setMaxRpmButton.Click += new System.EventHandler (this.SetMAxRpmButton_Click);
			// 
			// automaticTestButton
			// 
			resources.ApplyResources (this.automaticTestButton, "automaticTestButton");
			this.automaticTestButton.Name = "automaticTestButton";
			this.automaticTestButton.UseCompatibleTextRendering = true;
			this.automaticTestButton.UseVisualStyleBackColor = true;
			this.automaticTestButton.Click += new System.EventHandler (this.StartTestButton_Click);
			// 
			// messageListBox
			// 
			resources.ApplyResources (this.messageListBox, "messageListBox");
			this.messageListBox.FormattingEnabled = true;
			this.messageListBox.Name = "messageListBox";
			// 
			// mainTableLayoutPanel
			// 
			this.mainTableLayoutPanel.BackColor = System.Drawing.Color.Transparent;
			resources.ApplyResources (this.mainTableLayoutPanel, "mainTableLayoutPanel");
			this.mainTableLayoutPanel.Controls.Add (this.topTableLayoutPanel, 0, 0);
			this.mainTableLayoutPanel.Controls.Add (this.mainTabControl, 0, 1);
			this.mainTableLayoutPanel.Controls.Add (this.messagesTableLayoutPanel, 0, 2);
			this.mainTableLayoutPanel.Controls.Add (this.bottomTableLayoutPanel, 0, 3);
			this.mainTableLayoutPanel.Name = "mainTableLayoutPanel";
			// 
			// topTableLayoutPanel
			// 
			this.topTableLayoutPanel.BackColor = System.Drawing.Color.White;
			resources.ApplyResources (this.topTableLayoutPanel, "topTableLayoutPanel");
			this.topTableLayoutPanel.Controls.Add (this.linkOnOffCheckBox, 0, 0);
			this.topTableLayoutPanel.Controls.Add (this.realTimeDataTableLayoutPanel, 1, 0);
			this.topTableLayoutPanel.Controls.Add (this.panel5, 2, 0);
			this.topTableLayoutPanel.Name = "topTableLayoutPanel";
			// 
			// realTimeDataTableLayoutPanel
			// 
			resources.ApplyResources (this.realTimeDataTableLayoutPanel, "realTimeDataTableLayoutPanel");
			this.realTimeDataTableLayoutPanel.Controls.Add (this.realTimeDataPanel, 1, 0);
			this.realTimeDataTableLayoutPanel.Name = "realTimeDataTableLayoutPanel";
			// 
			// realTimeDataPanel
			// 
			this.realTimeDataPanel.Controls.Add (this.label1);
			this.realTimeDataPanel.Controls.Add (this.label2);
			this.realTimeDataPanel.Controls.Add (this.realtimeGripForceTextBox);
			this.realTimeDataPanel.Controls.Add (this.realtimeRPMtextBox);
			this.realTimeDataPanel.Controls.Add (this.unitLabel);
			resources.ApplyResources (this.realTimeDataPanel, "realTimeDataPanel");
			this.realTimeDataPanel.Name = "realTimeDataPanel";
			// 
			// panel5
			// 
			this.panel5.Controls.Add (this.pictureBox3);
			resources.ApplyResources (this.panel5, "panel5");
			this.panel5.Name = "panel5";

			// 
			// pictureBox3
			// 
			this.pictureBox3.BackColor = System.Drawing.Color.White;
			this.pictureBox3.Cursor = System.Windows.Forms.Cursors.Default;
			resources.ApplyResources (this.pictureBox3, "pictureBox3");
			this.pictureBox3.Image = global::LanleRio.Properties.Resources.lorvelio_global;
			this.pictureBox3.Name = "pictureBox3";
			this.pictureBox3.TabStop = false;
			// 
			// messagesTableLayoutPanel
			// 
			resources.ApplyResources (this.messagesTableLayoutPanel, "messagesTableLayoutPanel");
			this.messagesTableLayoutPanel.Controls.Add (this.messageListBox, 0, 0);
			this.messagesTableLayoutPanel.Controls.Add (this.automaticTestButton, 1, 0);
			this.messagesTableLayoutPanel.Controls.Add (this.setMaxRpmButton, 3, 0);
			this.messagesTableLayoutPanel.Controls.Add (this.manualTestButton, 2, 0);
			this.messagesTableLayoutPanel.Name = "messagesTableLayoutPanel";
			// 
			// manualTestButton
			// 
			resources.ApplyResources (this.manualTestButton, "manualTestButton");
			this.manualTestButton.Name = "manualTestButton";
			this.manualTestButton.UseVisualStyleBackColor = true;
			this.manualTestButton.Click += new System.EventHandler (this.ManualTestButton_Click);
			// 
			// bottomTableLayoutPanel
			// 
			resources.ApplyResources (this.bottomTableLayoutPanel, "bottomTableLayoutPanel");
			this.bottomTableLayoutPanel.Controls.Add (this.lorvelioPictureBox, 0, 0);
			this.bottomTableLayoutPanel.Controls.Add (this.galnedorPictureBox, 2, 0);
			this.bottomTableLayoutPanel.Controls.Add (this.bluetoothPictureBox, 1, 0);
			this.bottomTableLayoutPanel.Name = "bottomTableLayoutPanel";
			// 
			// lorvelioPictureBox
			// 
			this.lorvelioPictureBox.BackColor = System.Drawing.Color.White;
			this.lorvelioPictureBox.Cursor = System.Windows.Forms.Cursors.Hand;
			resources.ApplyResources (this.lorvelioPictureBox, "lorvelioPictureBox");
			this.lorvelioPictureBox.Image = global::LanleRio.Properties.Resources.KNI_in_Kontrol;
			this.lorvelioPictureBox.Name = "lorvelioPictureBox";
			this.lorvelioPictureBox.TabStop = false;
			// 
			// galnedorPictureBox
			// 
			this.galnedorPictureBox.BackColor = System.Drawing.Color.Transparent;
			this.galnedorPictureBox.Cursor = System.Windows.Forms.Cursors.Default;
			resources.ApplyResources (this.galnedorPictureBox, "galnedorPictureBox");
			this.galnedorPictureBox.Image = global::LanleRio.Properties.Resources.KNI_LOGO_The_Best_Workhold;
			this.galnedorPictureBox.Name = "galnedorPictureBox";
			this.galnedorPictureBox.TabStop = false;
			// 
			// bluetoothPictureBox
			// 
			this.bluetoothPictureBox.BackColor = System.Drawing.Color.White;
			this.bluetoothPictureBox.Cursor = System.Windows.Forms.Cursors.Hand;
			resources.ApplyResources (this.bluetoothPictureBox, "bluetoothPictureBox");
			this.bluetoothPictureBox.Image = global::LanleRio.Properties.Resources.Bluetooth_logo;
			this.bluetoothPictureBox.Name = "bluetoothPictureBox";
			this.bluetoothPictureBox.TabStop = false;
			this.bluetoothPictureBox.Click += new System.EventHandler (this.LinkOnOffCheckBox_Click);
			// 
			// infoToolTip
			// 
			this.infoToolTip.ShowAlways = true;
			this.infoToolTip.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Error;
			// 
			// updateRealtimeValuesTimer
			// 
			this.updateRealtimeValuesTimer.Interval = 300;
			this.updateRealtimeValuesTimer.Tick += new System.EventHandler (this.UpdateRealtimeValuesTimer_Tick);
			// 
			// SensorSimulationTimer
			// 
			this.SensorSimulationTimer.Tick += new System.EventHandler (this.SensorSimulationTimer_Tick);

			// 
			// MainForm
			// 
			resources.ApplyResources (this, "$this");

			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.BackColor = System.Drawing.Color.White;
			this.Controls.Add (this.zeroSetButton);
			this.Controls.Add (this.mainTableLayoutPanel);
			
			this.KeyPreview = true;
			this.Name = "MainForm";
			this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show;
			this.TopMost = true;
			this.FormClosing += new System.Windows.Forms.FormClosingEventHandler (this.MainForm_FormClosing);
			this.Load += new System.EventHandler (this.MainForm_Load);
			this.Shown += new System.EventHandler (this.MainForm_Shown);
			this.KeyUp += new System.Windows.Forms.KeyEventHandler (this.MainForm_KeyUp);
			this.mainTabControl.ResumeLayout (false);
			this.homeTabPage.ResumeLayout (false);
			this.homeTableLayoutPanel.ResumeLayout (false);
			this.mainHomeTabPanel.ResumeLayout (false);
			this.chartPanel.ResumeLayout (false);
			this.tableLayoutPanel13.ResumeLayout (false);
			((System.ComponentModel.ISupportInitialize)(this.forceRpmChartControl)).EndInit ();
			this.tableLayoutPanel14.ResumeLayout (false);
			this.panel1.ResumeLayout (false);
			this.automaticTestPanel.ResumeLayout (false);
			this.automaticTestLayoutTable.ResumeLayout (false);
			this.automaticTestLayoutTable.PerformLayout ();
			this.tableLayoutPanel1.ResumeLayout (false);
			((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit ();
			this.tableLayoutPanel2.ResumeLayout (false);
			this.panel3.ResumeLayout (false);
			this.panel3.PerformLayout ();
			this.tableLayoutPanel4.ResumeLayout (false);
			this.manualTestPanel.ResumeLayout (false);
			this.tableLayoutPanel5.ResumeLayout (false);
			this.tableLayoutPanel5.PerformLayout ();
			this.tableLayoutPanel7.ResumeLayout (false);
			((System.ComponentModel.ISupportInitialize)(this.pictureBox2)).EndInit ();
			this.tableLayoutPanel9.ResumeLayout (false);
			this.panel4.ResumeLayout (false);
			this.panel4.PerformLayout ();
			this.dualChartPanel.ResumeLayout (false);
			this.splitContainer1.Panel1.ResumeLayout (false);
			this.splitContainer1.Panel2.ResumeLayout (false);
			((System.ComponentModel.ISupportInitialize)(this.splitContainer1)).EndInit ();
			this.splitContainer1.ResumeLayout (false);
			this.tableLayoutPanel12.ResumeLayout (false);
			((System.ComponentModel.ISupportInitialize)(this.forceTimeChartControl)).EndInit ();
			this.tableLayoutPanel11.ResumeLayout (false);
			((System.ComponentModel.ISupportInitialize)(this.rpmTimeChartControl)).EndInit ();
			this.SlideoutPanel.ResumeLayout (false);
			this.setMaxRpmPanel.ResumeLayout (false);
			this.setMaxRpmTableLayoutPanel.ResumeLayout (false);
			this.settingsPanel.ResumeLayout (false);
			this.settingsPanel.PerformLayout ();
			this.infoPanel.ResumeLayout (false);
			this.buttonsPanel.ResumeLayout (false);
			this.tableLayoutPanel3.ResumeLayout (false);
			this.manualTestControlsPanel.ResumeLayout (false);
			this.tableLayoutPanel8.ResumeLayout (false);
			this.tableLayoutPanel10.ResumeLayout (false);
			this.tableLayoutPanel10.PerformLayout ();
			this.machineTabPage.ResumeLayout (false);
			this.machineTableLayoutPanel1.ResumeLayout (false);
			this.machineTableLayoutPanel1.PerformLayout ();
			this.leftMainSpindlePanel.ResumeLayout (false);
			this.leftMainSpindlePanel.PerformLayout ();
			this.flowLayoutPanel1.ResumeLayout (false);
			this.leftRPMPanel.ResumeLayout (false);
			this.leftRPMPanel.PerformLayout ();
			this.gear1leftPanel.ResumeLayout (false);
			this.gear1leftPanel.PerformLayout ();
			this.gear2leftPanel.ResumeLayout (false);
			this.gear2leftPanel.PerformLayout ();
			this.gear3leftPanel.ResumeLayout (false);
			this.gear3leftPanel.PerformLayout ();
			this.gear4leftPanel.ResumeLayout (false);
			this.gear4leftPanel.PerformLayout ();
			this.leftMainGearGroupBox.ResumeLayout (false);
			this.leftMainGearGroupBox.PerformLayout ();
			this.rightSubSpindlePanel.ResumeLayout (false);
			this.rightSubSpindlePanel.PerformLayout ();
			this.flowLayoutPanel2.ResumeLayout (false);
			this.rightRPMPanel.ResumeLayout (false);
			this.rightRPMPanel.PerformLayout ();
			this.gear1rightPanel.ResumeLayout (false);
			this.gear1rightPanel.PerformLayout ();
			this.gear2rightPanel.ResumeLayout (false);
			this.gear2rightPanel.PerformLayout ();
			this.gear3rightPanel.ResumeLayout (false);
			this.gear3rightPanel.PerformLayout ();
			this.gear4rightPanel.ResumeLayout (false);
			this.gear4rightPanel.PerformLayout ();
			this.rightSubGearGroupbox.ResumeLayout (false);
			this.rightSubGearGroupbox.PerformLayout ();
			this.bottomPanel.ResumeLayout (false);
			this.tableLayoutPanel6.ResumeLayout (false);
			this.settingsTabPage.ResumeLayout (false);
			this.panel15.ResumeLayout (false);
			this.panel15.PerformLayout ();
			this.dataCollectionGroupBox.ResumeLayout (false);
			this.dataCollectionGroupBox.PerformLayout ();
			this.groupBox1.ResumeLayout (false);
			this.groupBox1.PerformLayout ();
			this.unitsGroupBox.ResumeLayout (false);
			this.unitsGroupBox.PerformLayout ();
			this.diagnosticTabPage.ResumeLayout (false);
			this.diagnosticTabPage.PerformLayout ();
			this.aboutTabPage.ResumeLayout (false);
			this.tableLayoutPanel15.ResumeLayout (false);
			this.tableLayoutPanel15.PerformLayout ();
			this.tableLayoutPanel17.ResumeLayout (false);
			this.panel8.ResumeLayout (false);
			this.panel8.PerformLayout ();
			this.tableLayoutPanel16.ResumeLayout (false);
			this.tableLayoutPanel16.PerformLayout ();
			this.panel6.ResumeLayout (false);
			this.panel7.ResumeLayout (false);
			this.panel7.PerformLayout ();
			this.mainTableLayoutPanel.ResumeLayout (false);
			this.topTableLayoutPanel.ResumeLayout (false);
			this.realTimeDataTableLayoutPanel.ResumeLayout (false);
			this.realTimeDataPanel.ResumeLayout (false);
			this.realTimeDataPanel.PerformLayout ();
			this.panel5.ResumeLayout (false);
			((System.ComponentModel.ISupportInitialize)(this.pictureBox3)).EndInit ();
			this.messagesTableLayoutPanel.ResumeLayout (false);
			this.bottomTableLayoutPanel.ResumeLayout (false);
			((System.ComponentModel.ISupportInitialize)(this.lorvelioPictureBox)).EndInit ();
			((System.ComponentModel.ISupportInitialize)(this.galnedorPictureBox)).EndInit ();
			((System.ComponentModel.ISupportInitialize)(this.bluetoothPictureBox)).EndInit ();
			this.ResumeLayout (false);
		}

		private System.ComponentModel.IContainer components = null;
		private System.IO.Ports.SerialPort serialPort;
		private System.Windows.Forms.TextBox rawDataInTextbox;
		private System.Windows.Forms.TextBox realtimeGripForceTextBox;
		private System.Windows.Forms.TextBox realtimeRPMtextBox;
		private System.Windows.Forms.TextBox sendTextBox;
		private System.Windows.Forms.Button sendButton;
		private System.Windows.Forms.TabControl mainTabControl;
		private System.Windows.Forms.TabPage homeTabPage;
		private System.Windows.Forms.TableLayoutPanel homeTableLayoutPanel;
		private System.Windows.Forms.ProgressBar pointsProgressBar;
		private System.Windows.Forms.Panel mainHomeTabPanel;
		private System.Windows.Forms.Panel chartPanel;
		private System.Windows.Forms.TableLayoutPanel tableLayoutPanel13;
		private System.Windows.Forms.DataVisualization.Charting.Chart forceRpmChartControl;
		private System.Windows.Forms.TableLayoutPanel tableLayoutPanel14;
		private System.Windows.Forms.Panel panel1;
		private System.Windows.Forms.Button chartZoomInButton;
		private System.Windows.Forms.Button chartLeftButton;
		private System.Windows.Forms.Button chartZoomOutButton;
		private System.Windows.Forms.Button chartRightButton;
		private System.Windows.Forms.Button chartZoomAllButton;
		private System.Windows.Forms.Button chartUpButton;
		private System.Windows.Forms.Button chartDownButton;
		private System.Windows.Forms.Panel automaticTestPanel;
		private System.Windows.Forms.TableLayoutPanel automaticTestLayoutTable;
		private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
		private System.Windows.Forms.PictureBox pictureBox1;
		private System.Windows.Forms.Label automaticTestSetupInstructionsLabel;
		private System.Windows.Forms.TableLayoutPanel tableLayoutPanel2;
		private System.Windows.Forms.Panel panel3;
		private System.Windows.Forms.Label automaticTestDwellLabel;
		private System.Windows.Forms.TextBox automaticTestDwellTextBox;
		private System.Windows.Forms.Label automaticTestStepNumLabel;
		private System.Windows.Forms.Label automaticTestMinRPMlabel;
		private System.Windows.Forms.TextBox automaticTestMinRpmTextBox;
		private System.Windows.Forms.Label automaticTestMaxRPMlabel;
		private System.Windows.Forms.Button prepareProgramButton;
		private System.Windows.Forms.TextBox automaticTestMaxRpmTextBox;
		private System.Windows.Forms.TextBox automaticTestStepsTextBox;
		private System.Windows.Forms.RadioButton rigthSpindleRadioButton;
		private System.Windows.Forms.RadioButton leftSpindleRadioButton;
		private System.Windows.Forms.Label generatedProgramLabel;
		private System.Windows.Forms.TableLayoutPanel tableLayoutPanel4;
		private System.Windows.Forms.Button startAutomaticTestButton;
		private System.Windows.Forms.Label automaticTestTitleLabel;
		private System.Windows.Forms.Panel manualTestPanel;
		private System.Windows.Forms.TableLayoutPanel tableLayoutPanel5;
		private System.Windows.Forms.TableLayoutPanel tableLayoutPanel7;
		private System.Windows.Forms.PictureBox pictureBox2;
		private System.Windows.Forms.Label manualTestSetupInstructionsLabel;
		private System.Windows.Forms.TableLayoutPanel tableLayoutPanel9;
		private System.Windows.Forms.Label manualTestMessagesLabel;
		private System.Windows.Forms.Panel panel4;
		private System.Windows.Forms.CheckBox autoStopSamplingCheckBox;
		private System.Windows.Forms.CheckBox autoStartSamplingCheckBox;
		private System.Windows.Forms.Label samplingIntervalLabel;
		private System.Windows.Forms.TextBox samplingIntervaltextBox;
		private System.Windows.Forms.Label manualTestTitleLabel;
		private System.Windows.Forms.Panel dualChartPanel;
		private System.Windows.Forms.SplitContainer splitContainer1;
		private System.Windows.Forms.TableLayoutPanel tableLayoutPanel12;
		private System.Windows.Forms.DataVisualization.Charting.Chart forceTimeChartControl;
		private System.Windows.Forms.TableLayoutPanel tableLayoutPanel11;
		private System.Windows.Forms.DataVisualization.Charting.Chart rpmTimeChartControl;
		private System.Windows.Forms.Panel SlideoutPanel;
		private System.Windows.Forms.Panel setMaxRpmPanel;
		private System.Windows.Forms.TableLayoutPanel setMaxRpmTableLayoutPanel;
		private System.Windows.Forms.Panel settingsPanel;
		private System.Windows.Forms.RadioButton useValuesRightSubRadioButton;
		private System.Windows.Forms.RadioButton useValuesLeftMainRadioButton;
		private System.Windows.Forms.Label selectedMaxRPMlabel;
		private System.Windows.Forms.TextBox useValuesMaxRPMtextBox;
		private System.Windows.Forms.Panel infoPanel;
		private System.Windows.Forms.Label useValuesInfoLabel;
		private System.Windows.Forms.Panel buttonsPanel;
		private System.Windows.Forms.TableLayoutPanel tableLayoutPanel3;
		private System.Windows.Forms.Button useValueCancelButton;
		private System.Windows.Forms.Button startUseValuesButton;
		private System.Windows.Forms.Panel manualTestControlsPanel;
		private System.Windows.Forms.TableLayoutPanel tableLayoutPanel8;
		private System.Windows.Forms.Button manualTestStartReadyButton;
		private System.Windows.Forms.Button manualTestStopButton;
		private System.Windows.Forms.TableLayoutPanel tableLayoutPanel10;
		private System.Windows.Forms.Label manualTestRecordingLabel;
		private System.Windows.Forms.Label manualTestPointsCollectedLabel;
		private System.Windows.Forms.Button manualTestBackCancelButton;
		private System.Windows.Forms.TabPage machineTabPage;
		private System.Windows.Forms.TableLayoutPanel machineTableLayoutPanel1;
		private System.Windows.Forms.Label machineMessageLabel;
		private System.Windows.Forms.Panel leftMainSpindlePanel;
		private System.Windows.Forms.FlowLayoutPanel flowLayoutPanel1;
		private System.Windows.Forms.Panel leftRPMPanel;
		private System.Windows.Forms.TextBox leftMainSpindeMaxRPMtextBox;
		private System.Windows.Forms.Label label25;
		private System.Windows.Forms.Panel gear1leftPanel;
		private System.Windows.Forms.Label label20;
		private System.Windows.Forms.TextBox gear1minRPMleftTextBox;
		private System.Windows.Forms.Label gear1RPMleftLabel;
		private System.Windows.Forms.TextBox gear1maxRPMleftTextBox;
		private System.Windows.Forms.Panel gear2leftPanel;
		private System.Windows.Forms.Label label21;
		private System.Windows.Forms.TextBox gear2minRPMleftTextBox;
		private System.Windows.Forms.Label gear2RPMleftLabel;
		private System.Windows.Forms.TextBox gear2maxRPMleftTextBox;
		private System.Windows.Forms.Panel gear3leftPanel;
		private System.Windows.Forms.Label label22;
		private System.Windows.Forms.TextBox gear3minRPMleftTextBox;
		private System.Windows.Forms.Label gear3RPMleftLabel;
		private System.Windows.Forms.TextBox gear3maxRPMleftTextBox;
		private System.Windows.Forms.Panel gear4leftPanel;
		private System.Windows.Forms.Label label23;
		private System.Windows.Forms.TextBox gear4minRPMleftTextBox;
		private System.Windows.Forms.Label gear4RPMleftLabel;
		private System.Windows.Forms.TextBox gear4maxRPMleftTextBox;
		private System.Windows.Forms.Label spindle1label;
		private System.Windows.Forms.GroupBox leftMainGearGroupBox;
		private System.Windows.Forms.RadioButton leftMainGear1radioButton;
		private System.Windows.Forms.RadioButton leftMainGear2radioButton;
		private System.Windows.Forms.RadioButton leftMainGear3radioButton;
		private System.Windows.Forms.RadioButton leftMainGear4radioButton;
		private System.Windows.Forms.Panel rightSubSpindlePanel;
		private System.Windows.Forms.FlowLayoutPanel flowLayoutPanel2;
		private System.Windows.Forms.Panel rightRPMPanel;
		private System.Windows.Forms.Label label18;
		private System.Windows.Forms.TextBox rightSubSpindeMaxRPMtextBox;
		private System.Windows.Forms.Panel gear1rightPanel;
		private System.Windows.Forms.Label label24;
		private System.Windows.Forms.TextBox gear1minRPMrightTextBox;
		private System.Windows.Forms.Label gear1RPMrightLabel;
		private System.Windows.Forms.TextBox gear1maxRPMrightTextBox;
		private System.Windows.Forms.Panel gear2rightPanel;
		private System.Windows.Forms.Label label26;
		private System.Windows.Forms.TextBox gear2minRPMrightTextBox;
		private System.Windows.Forms.Label gear2RPMrightLabel;
		private System.Windows.Forms.TextBox gear2maxRPMrightTextBox;
		private System.Windows.Forms.Panel gear3rightPanel;
		private System.Windows.Forms.Label label27;
		private System.Windows.Forms.TextBox gear3minRPMrightTextBox;
		private System.Windows.Forms.Label gear3RPMrightLabel;
		private System.Windows.Forms.TextBox gear3maxRPMrightTextBox;
		private System.Windows.Forms.Panel gear4rightPanel;
		private System.Windows.Forms.Label label28;
		private System.Windows.Forms.TextBox gear4minRPMrightTextBox;
		private System.Windows.Forms.Label gear4RPMrightLabel;
		private System.Windows.Forms.TextBox gear4maxRPMrightTextBox;
		private System.Windows.Forms.Label spindle2label;
		private System.Windows.Forms.GroupBox rightSubGearGroupbox;
		private System.Windows.Forms.RadioButton rightSubGear1radioButton;
		private System.Windows.Forms.RadioButton rightSubGear2radioButton;
		private System.Windows.Forms.RadioButton rightSubGear3radioButton;
		private System.Windows.Forms.RadioButton rightSubGear4radioButton;
		private System.Windows.Forms.Panel bottomPanel;
		private System.Windows.Forms.TableLayoutPanel tableLayoutPanel6;
		private System.Windows.Forms.Button saveMachineParButton;
		private System.Windows.Forms.Panel panel2;
		private System.Windows.Forms.TabPage settingsTabPage;
		private System.Windows.Forms.Panel panel15;
		private System.Windows.Forms.Button saveSettingsButton;
		private System.Windows.Forms.GroupBox dataCollectionGroupBox;
		private System.Windows.Forms.CheckBox enableDataCollectionCheckBox;
		private System.Windows.Forms.TextBox excelFilePathTextBox;
		private System.Windows.Forms.Label label16;
		private System.Windows.Forms.Label label15;
		private System.Windows.Forms.Button browseExcelPathButton;
		private System.Windows.Forms.TextBox excelFileNameTextBox;
		private System.Windows.Forms.GroupBox groupBox1;
		private System.Windows.Forms.TextBox logFilePathTextBox;
		private System.Windows.Forms.CheckBox writeLogFileCheckBox;
		private System.Windows.Forms.Label label17;
		private System.Windows.Forms.Label label19;
		private System.Windows.Forms.TextBox logFileNameTextBox;
		private System.Windows.Forms.Button browseLogFilePathButton;
		private System.Windows.Forms.GroupBox unitsGroupBox;
		private System.Windows.Forms.RadioButton poundRadioButton;
		private System.Windows.Forms.RadioButton kiloRadioButton;
		private System.Windows.Forms.RadioButton newtonRadioButton;
		private System.Windows.Forms.CheckBox alwaysOnTopCheckBox;
		private System.Windows.Forms.TabPage diagnosticTabPage;
		private System.Windows.Forms.Label label12;
		private System.Windows.Forms.Label label14;
		private System.Windows.Forms.Label label13;
		private System.Windows.Forms.TextBox replyTextBox;
		private System.Windows.Forms.TextBox infoTextBox8;
		private System.Windows.Forms.TextBox infoTextBox7;
		private System.Windows.Forms.TextBox infoTextBox6;
		private System.Windows.Forms.TextBox infoTextBox5;
		private System.Windows.Forms.TextBox infoTextBox4;
		private System.Windows.Forms.TextBox infoTextBox3;
		private System.Windows.Forms.TextBox infoTextBox2;
		private System.Windows.Forms.TextBox infoTextBox1;
		private System.Windows.Forms.Button readSensorButton;
		private System.Windows.Forms.Label label11;
		private System.Windows.Forms.Label label10;
		private System.Windows.Forms.Label label9;
		private System.Windows.Forms.Label label8;
		private System.Windows.Forms.Label label7;
		private System.Windows.Forms.Label label6;
		private System.Windows.Forms.Label label5;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.TabPage aboutTabPage;
		private System.Windows.Forms.TableLayoutPanel tableLayoutPanel15;
		private System.Windows.Forms.TableLayoutPanel tableLayoutPanel17;
		private System.Windows.Forms.Panel panel8;
		private System.Windows.Forms.Label label31;
		private System.Windows.Forms.Label label33;
		private System.Windows.Forms.Label label37;
		private System.Windows.Forms.LinkLabel linkLabel1;
		private System.Windows.Forms.LinkLabel linkLabel2;
		private System.Windows.Forms.TableLayoutPanel tableLayoutPanel16;
		private System.Windows.Forms.Panel panel6;
		private System.Windows.Forms.Label aboutVersionLabel;
		private System.Windows.Forms.Label label29;
		private System.Windows.Forms.Panel panel7;
		private System.Windows.Forms.Label label34;
		private System.Windows.Forms.Label label30;
		private System.Windows.Forms.Label label32;
		private System.Windows.Forms.LinkLabel linkLabel7;
		private System.Windows.Forms.Label label36;
		private System.Windows.Forms.LinkLabel linkLabel8;
		private System.Windows.Forms.Label label35;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.LinkLabel linkLabel3;
		private System.Windows.Forms.Label label38;
		private System.Windows.Forms.LinkLabel linkLabel4;
		private System.Windows.Forms.LinkLabel linkLabel6;
		private System.Windows.Forms.LinkLabel linkLabel5;
		private System.Windows.Forms.ImageList tasksImageList;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Label unitLabel;
		private System.Windows.Forms.CheckBox linkOnOffCheckBox;
		private System.Windows.Forms.Button zeroSetButton;
		private System.Windows.Forms.Button setMaxRpmButton;
		private System.Windows.Forms.Button automaticTestButton;
		private System.Windows.Forms.ListBox messageListBox;
		private System.Windows.Forms.TableLayoutPanel mainTableLayoutPanel;
		private System.Windows.Forms.TableLayoutPanel topTableLayoutPanel;
		private System.Windows.Forms.TableLayoutPanel realTimeDataTableLayoutPanel;
		private System.Windows.Forms.Panel realTimeDataPanel;
		private System.Windows.Forms.Panel panel5;
		private System.Windows.Forms.PictureBox pictureBox3;
		private System.Windows.Forms.TableLayoutPanel messagesTableLayoutPanel;
		private System.Windows.Forms.Button manualTestButton;
		private System.Windows.Forms.TableLayoutPanel bottomTableLayoutPanel;
		private System.Windows.Forms.PictureBox lorvelioPictureBox;
		private System.Windows.Forms.PictureBox galnedorPictureBox;
		private System.Windows.Forms.PictureBox bluetoothPictureBox;
		private System.Windows.Forms.FolderBrowserDialog folderBrowserDialog;
		private System.Windows.Forms.ToolTip infoToolTip;
		private System.Windows.Forms.Timer updateRealtimeValuesTimer;
		private System.Windows.Forms.Timer SensorSimulationTimer;
	}
}
