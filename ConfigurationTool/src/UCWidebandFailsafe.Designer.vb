Partial Class UCWidebandFailsafe
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.tmrFastRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.tabSD = New DevExpress.XtraTab.XtraTabControl
        Me.tabSDConfiguration = New DevExpress.XtraTab.XtraTabPage
        Me.grpAFRScale = New System.Windows.Forms.GroupBox
        Me.cboAFRScale = New System.Windows.Forms.ComboBox
        Me.grpRPM = New System.Windows.Forms.GroupBox
        Me.cboPulsesPerRev = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblRPM = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.grpAlarmStatus = New System.Windows.Forms.GroupBox
        Me.lblChartCount = New System.Windows.Forms.Label
        Me.lblAlarmRPM = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmdTestAlarm = New System.Windows.Forms.Button
        Me.lblPointCount = New System.Windows.Forms.Label
        Me.cmdBL = New System.Windows.Forms.Button
        Me.lblAlarmAFR = New System.Windows.Forms.Label
        Me.lblPressure = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblAlarmSource = New System.Windows.Forms.Label
        Me.lblSystemStatus = New System.Windows.Forms.Label
        Me.picSystemStatus = New System.Windows.Forms.PictureBox
        Me.grpPressScale = New System.Windows.Forms.GroupBox
        Me.cboPressScale = New System.Windows.Forms.ComboBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.grpDevice = New System.Windows.Forms.GroupBox
        Me.lblLogger = New System.Windows.Forms.Label
        Me.prgLogger = New System.Windows.Forms.ProgressBar
        Me.cmdEraseLog = New System.Windows.Forms.Button
        Me.cmdDownloadLog = New System.Windows.Forms.Button
        Me.grpGraph = New System.Windows.Forms.GroupBox
        Me.cmdResetGraph = New System.Windows.Forms.Button
        Me.cmdAutoScale = New System.Windows.Forms.Button
        Me.cmdRecalculate = New System.Windows.Forms.Button
        Me.cmdClearPoints = New System.Windows.Forms.Button
        Me.grpConfig = New System.Windows.Forms.GroupBox
        Me.tableAlarm = New System.Windows.Forms.TableLayoutPanel
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.chkDisableReset = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.nudGuardTime = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.Label11 = New System.Windows.Forms.Label
        Me.nudAlarmResetTime = New System.Windows.Forms.NumericUpDown
        Me.cboLSAlarmOn = New System.Windows.Forms.ComboBox
        Me.TChart1 = New Steema.TeeChart.TChart
        Me.TCUpperLimitLine = New Steema.TeeChart.Styles.Line
        Me.TCLowerLimitLine = New Steema.TeeChart.Styles.Line
        Me.TCAFRPoints = New Steema.TeeChart.Styles.Points
        Me.TCCurveFit = New Steema.TeeChart.Styles.Line
        Me.TCCursor = New Steema.TeeChart.Styles.Points
        Me.TCDragPointUpper = New Steema.TeeChart.Tools.DragPoint
        Me.TCDragPointLower = New Steema.TeeChart.Tools.DragPoint
        Me.TCMarkTips = New Steema.TeeChart.Tools.MarksTip
        Me.TCNPUpper = New Steema.TeeChart.Tools.NearestPoint
        Me.TCNPLower = New Steema.TeeChart.Tools.NearestPoint
        Me.TCAnnotation = New Steema.TeeChart.Tools.Annotation
        Me.tabSDGauges = New DevExpress.XtraTab.XtraTabPage
        Me.grpGaugeConfig = New System.Windows.Forms.GroupBox
        Me.grpLEDView = New System.Windows.Forms.GroupBox
        Me.GaugeControl1 = New DevExpress.XtraGauges.Win.GaugeControl
        Me.CircularGauge1 = New DevExpress.XtraGauges.Win.Gauges.Circular.CircularGauge
        Me.ArcScaleBackgroundLayerComponent11 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleBackgroundLayerComponent
        Me.ArcScaleComponent9 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent
        Me.grpAlarmFlash = New System.Windows.Forms.GroupBox
        Me.lblFlash = New DevExpress.XtraEditors.LabelControl
        Me.lblSpeed = New DevExpress.XtraEditors.LabelControl
        Me.radioFlashType = New DevExpress.XtraEditors.RadioGroup
        Me.radioFlashSpeed = New DevExpress.XtraEditors.RadioGroup
        Me.grpDimmer = New System.Windows.Forms.GroupBox
        Me.radioDimmer = New DevExpress.XtraEditors.RadioGroup
        Me.grpIntensityPicker = New System.Windows.Forms.GroupBox
        Me.sliderIntensity = New DevComponents.DotNetBar.Controls.Slider
        Me.lblPresets = New DevExpress.XtraEditors.LabelControl
        Me.RadioGroup1 = New DevExpress.XtraEditors.RadioGroup
        Me.sliderBlue = New DevComponents.DotNetBar.Controls.Slider
        Me.sliderGreen = New DevComponents.DotNetBar.Controls.Slider
        Me.sliderRed = New DevComponents.DotNetBar.Controls.Slider
        Me.grpLEDColor = New System.Windows.Forms.GroupBox
        Me.lblPostRedLEDMax = New DevExpress.XtraEditors.LabelControl
        Me.lblPostOrgLEDMax = New DevExpress.XtraEditors.LabelControl
        Me.lblGrnLEDMax = New DevExpress.XtraEditors.LabelControl
        Me.lblPreOrgLEDMax = New DevExpress.XtraEditors.LabelControl
        Me.lblPostRedLEDMin = New DevExpress.XtraEditors.LabelControl
        Me.lblGrnLEDMin = New DevExpress.XtraEditors.LabelControl
        Me.lblPostOrgLEDMin = New DevExpress.XtraEditors.LabelControl
        Me.lblPreOrgLEDMin = New DevExpress.XtraEditors.LabelControl
        Me.lblPreRedLEDMax = New DevExpress.XtraEditors.LabelControl
        Me.lblPreRedLEDMin = New DevExpress.XtraEditors.LabelControl
        Me.RadioGroup2 = New DevExpress.XtraEditors.RadioGroup
        Me.cbPostRedLED = New System.Windows.Forms.CheckBox
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.cbPostOrgLED = New System.Windows.Forms.CheckBox
        Me.cbPreRedLED = New System.Windows.Forms.CheckBox
        Me.cbPreOrgLED = New System.Windows.Forms.CheckBox
        Me.lblPostRedLED = New DevExpress.XtraEditors.LabelControl
        Me.lblPostOrgLED = New DevExpress.XtraEditors.LabelControl
        Me.lblGrnLED = New DevExpress.XtraEditors.LabelControl
        Me.rangePreOrgLED = New DevExpress.XtraEditors.RangeTrackBarControl
        Me.lblPreOrgLED = New DevExpress.XtraEditors.LabelControl
        Me.rangePreRedLED = New DevExpress.XtraEditors.RangeTrackBarControl
        Me.lblPreRedLED = New DevExpress.XtraEditors.LabelControl
        Me.rangeGrnLED = New DevExpress.XtraEditors.RangeTrackBarControl
        Me.rangePostOrgLED = New DevExpress.XtraEditors.RangeTrackBarControl
        Me.rangePostRedLED = New DevExpress.XtraEditors.RangeTrackBarControl
        Me.grpDisplayOption = New System.Windows.Forms.GroupBox
        Me.picBarGraph = New System.Windows.Forms.PictureBox
        Me.picLED = New System.Windows.Forms.PictureBox
        Me.radioBarGraph = New DevExpress.XtraEditors.RadioGroup
        Me.radioDisplay = New DevExpress.XtraEditors.RadioGroup
        Me.lblBarGraph = New DevExpress.XtraEditors.LabelControl
        Me.lblDisplay = New DevExpress.XtraEditors.LabelControl
        Me.gaugeWhite = New DevExpress.XtraGauges.Win.GaugeControl
        Me.gaugeBlack = New DevExpress.XtraGauges.Win.GaugeControl
        Me.CircularGauge2 = New DevExpress.XtraGauges.Win.Gauges.Circular.CircularGauge
        Me.ArcScaleBackgroundLayerComponent3 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleBackgroundLayerComponent
        Me.ArcScaleComponent3 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent
        Me.ArcScaleBackgroundLayerComponent4 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleBackgroundLayerComponent
        Me.ArcScaleNeedleComponent2 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleNeedleComponent
        Me.ArcScaleComponent4 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent
        Me.tabSDColorPicker = New DevExpress.XtraTab.XtraTabPage
        Me.grpLiveGauges = New System.Windows.Forms.GroupBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.grpFaceplateColor = New System.Windows.Forms.GroupBox
        Me.radioFaceplateColor = New DevExpress.XtraEditors.RadioGroup
        Me.gaugePressure = New DevExpress.XtraGauges.Win.GaugeControl
        Me.CircularGauge4 = New DevExpress.XtraGauges.Win.Gauges.Circular.CircularGauge
        Me.ArcScaleBackgroundLayerComponent7 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleBackgroundLayerComponent
        Me.ArcScaleComponent7 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent
        Me.ArcScaleBackgroundLayerComponent8 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleBackgroundLayerComponent
        Me.ArcScaleNeedleComponent4 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleNeedleComponent
        Me.ArcScaleComponent8 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent
        Me.gaugeAFR = New DevExpress.XtraGauges.Win.GaugeControl
        Me.CircularGauge3 = New DevExpress.XtraGauges.Win.Gauges.Circular.CircularGauge
        Me.ArcScaleBackgroundLayerComponent5 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleBackgroundLayerComponent
        Me.ArcScaleComponent5 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent
        Me.ArcScaleBackgroundLayerComponent6 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleBackgroundLayerComponent
        Me.ArcScaleNeedleComponent3 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleNeedleComponent
        Me.ArcScaleBackgroundLayerComponent1 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleBackgroundLayerComponent
        Me.ArcScaleComponent1 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent
        Me.ArcScaleBackgroundLayerComponent2 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleBackgroundLayerComponent
        Me.ArcScaleNeedleComponent1 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleNeedleComponent
        Me.ArcScaleComponent2 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent
        Me.tmrSlowRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.tmrConfigurationSave = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel
        Me.Label3 = New System.Windows.Forms.Label
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.ArcScaleRangeBarComponent1 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleRangeBarComponent
        Me.ArcScaleBackgroundLayerComponent10 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleBackgroundLayerComponent
        Me.ArcScaleBackgroundLayerComponent9 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleBackgroundLayerComponent
        Me.ArcScaleComponent6 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent
        CType(Me.tabSD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSD.SuspendLayout()
        Me.tabSDConfiguration.SuspendLayout()
        Me.grpAFRScale.SuspendLayout()
        Me.grpRPM.SuspendLayout()
        Me.grpAlarmStatus.SuspendLayout()
        CType(Me.picSystemStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPressScale.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpDevice.SuspendLayout()
        Me.grpGraph.SuspendLayout()
        Me.grpConfig.SuspendLayout()
        Me.tableAlarm.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.nudGuardTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.nudAlarmResetTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSDGauges.SuspendLayout()
        Me.grpGaugeConfig.SuspendLayout()
        Me.grpLEDView.SuspendLayout()
        CType(Me.CircularGauge1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleBackgroundLayerComponent11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleComponent9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAlarmFlash.SuspendLayout()
        CType(Me.radioFlashType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.radioFlashSpeed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDimmer.SuspendLayout()
        CType(Me.radioDimmer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpIntensityPicker.SuspendLayout()
        CType(Me.RadioGroup1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLEDColor.SuspendLayout()
        CType(Me.RadioGroup2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangePreOrgLED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangePreOrgLED.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangePreRedLED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangePreRedLED.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangeGrnLED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangeGrnLED.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangePostOrgLED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangePostOrgLED.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangePostRedLED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rangePostRedLED.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDisplayOption.SuspendLayout()
        CType(Me.picBarGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.radioBarGraph.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.radioDisplay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gaugeWhite.SuspendLayout()
        CType(Me.CircularGauge2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleBackgroundLayerComponent3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleComponent3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleBackgroundLayerComponent4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleNeedleComponent2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleComponent4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSDColorPicker.SuspendLayout()
        Me.grpLiveGauges.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFaceplateColor.SuspendLayout()
        CType(Me.radioFaceplateColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CircularGauge4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleBackgroundLayerComponent7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleComponent7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleBackgroundLayerComponent8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleNeedleComponent4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleComponent8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CircularGauge3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleBackgroundLayerComponent5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleComponent5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleBackgroundLayerComponent6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleNeedleComponent3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleBackgroundLayerComponent1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleComponent1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleBackgroundLayerComponent2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleNeedleComponent1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleComponent2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleRangeBarComponent1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleBackgroundLayerComponent10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleBackgroundLayerComponent9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleComponent6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabSD
        '
        Me.tabSD.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.tabSD.Appearance.Options.UseBackColor = True
        Me.tabSD.Location = New System.Drawing.Point(40, 3)
        Me.tabSD.Name = "tabSD"
        Me.tabSD.SelectedTabPage = Me.tabSDConfiguration
        Me.tabSD.Size = New System.Drawing.Size(792, 560)
        Me.tabSD.TabIndex = 6
        Me.tabSD.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabSDConfiguration, Me.tabSDGauges, Me.tabSDColorPicker})
        '
        'tabSDConfiguration
        '
        Me.tabSDConfiguration.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.tabSDConfiguration.Appearance.PageClient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tabSDConfiguration.Appearance.PageClient.Options.UseBackColor = True
        Me.tabSDConfiguration.Appearance.PageClient.Options.UseForeColor = True
        Me.tabSDConfiguration.Controls.Add(Me.grpAFRScale)
        Me.tabSDConfiguration.Controls.Add(Me.grpRPM)
        Me.tabSDConfiguration.Controls.Add(Me.grpAlarmStatus)
        Me.tabSDConfiguration.Controls.Add(Me.grpPressScale)
        Me.tabSDConfiguration.Controls.Add(Me.TableLayoutPanel1)
        Me.tabSDConfiguration.Controls.Add(Me.grpConfig)
        Me.tabSDConfiguration.Controls.Add(Me.TChart1)
        Me.tabSDConfiguration.ImageIndex = 0
        Me.tabSDConfiguration.Name = "tabSDConfiguration"
        Me.tabSDConfiguration.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSDConfiguration.Size = New System.Drawing.Size(785, 531)
        Me.tabSDConfiguration.Text = "Wideband Failsafe Configuration"
        '
        'grpAFRScale
        '
        Me.grpAFRScale.BackColor = System.Drawing.Color.Black
        Me.grpAFRScale.Controls.Add(Me.cboAFRScale)
        Me.grpAFRScale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpAFRScale.ForeColor = System.Drawing.SystemColors.Control
        Me.grpAFRScale.Location = New System.Drawing.Point(521, 242)
        Me.grpAFRScale.Name = "grpAFRScale"
        Me.grpAFRScale.Size = New System.Drawing.Size(107, 43)
        Me.grpAFRScale.TabIndex = 3
        Me.grpAFRScale.TabStop = False
        Me.grpAFRScale.Text = "AFR Scale"
        '
        'cboAFRScale
        '
        Me.cboAFRScale.FormattingEnabled = True
        Me.cboAFRScale.Items.AddRange(New Object() {"AFR (Gasoline)", "Lambda"})
        Me.cboAFRScale.Location = New System.Drawing.Point(4, 16)
        Me.cboAFRScale.Name = "cboAFRScale"
        Me.cboAFRScale.Size = New System.Drawing.Size(100, 21)
        Me.cboAFRScale.TabIndex = 0
        '
        'grpRPM
        '
        Me.grpRPM.Controls.Add(Me.cboPulsesPerRev)
        Me.grpRPM.Controls.Add(Me.Label7)
        Me.grpRPM.Controls.Add(Me.lblRPM)
        Me.grpRPM.Controls.Add(Me.Label2)
        Me.grpRPM.Location = New System.Drawing.Point(6, 323)
        Me.grpRPM.Name = "grpRPM"
        Me.grpRPM.Size = New System.Drawing.Size(500, 48)
        Me.grpRPM.TabIndex = 13
        Me.grpRPM.TabStop = False
        Me.grpRPM.Text = "RPM"
        '
        'cboPulsesPerRev
        '
        Me.cboPulsesPerRev.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cboPulsesPerRev.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPulsesPerRev.FormattingEnabled = True
        Me.cboPulsesPerRev.Items.AddRange(New Object() {"0.5", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16"})
        Me.cboPulsesPerRev.Location = New System.Drawing.Point(365, 14)
        Me.cboPulsesPerRev.Name = "cboPulsesPerRev"
        Me.cboPulsesPerRev.Size = New System.Drawing.Size(113, 21)
        Me.cboPulsesPerRev.TabIndex = 72
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(191, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(168, 17)
        Me.Label7.TabIndex = 75
        Me.Label7.Text = "Pulses Per Revolution"
        '
        'lblRPM
        '
        Me.lblRPM.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblRPM.AutoSize = True
        Me.lblRPM.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRPM.Location = New System.Drawing.Point(99, 12)
        Me.lblRPM.Name = "lblRPM"
        Me.lblRPM.Size = New System.Drawing.Size(20, 22)
        Me.lblRPM.TabIndex = 74
        Me.lblRPM.Text = "0"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(23, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 17)
        Me.Label2.TabIndex = 73
        Me.Label2.Text = "RPM"
        '
        'grpAlarmStatus
        '
        Me.grpAlarmStatus.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.grpAlarmStatus.Controls.Add(Me.lblChartCount)
        Me.grpAlarmStatus.Controls.Add(Me.lblAlarmRPM)
        Me.grpAlarmStatus.Controls.Add(Me.Label5)
        Me.grpAlarmStatus.Controls.Add(Me.cmdTestAlarm)
        Me.grpAlarmStatus.Controls.Add(Me.lblPointCount)
        Me.grpAlarmStatus.Controls.Add(Me.cmdBL)
        Me.grpAlarmStatus.Controls.Add(Me.lblAlarmAFR)
        Me.grpAlarmStatus.Controls.Add(Me.lblPressure)
        Me.grpAlarmStatus.Controls.Add(Me.Label13)
        Me.grpAlarmStatus.Controls.Add(Me.Label12)
        Me.grpAlarmStatus.Controls.Add(Me.Label8)
        Me.grpAlarmStatus.Controls.Add(Me.lblAlarmSource)
        Me.grpAlarmStatus.Controls.Add(Me.lblSystemStatus)
        Me.grpAlarmStatus.Controls.Add(Me.picSystemStatus)
        Me.grpAlarmStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpAlarmStatus.Location = New System.Drawing.Point(512, 323)
        Me.grpAlarmStatus.Name = "grpAlarmStatus"
        Me.grpAlarmStatus.Size = New System.Drawing.Size(270, 187)
        Me.grpAlarmStatus.TabIndex = 12
        Me.grpAlarmStatus.TabStop = False
        Me.grpAlarmStatus.Text = "Alarm Status"
        '
        'lblChartCount
        '
        Me.lblChartCount.AutoSize = True
        Me.lblChartCount.Location = New System.Drawing.Point(149, 22)
        Me.lblChartCount.Name = "lblChartCount"
        Me.lblChartCount.Size = New System.Drawing.Size(16, 17)
        Me.lblChartCount.TabIndex = 61
        Me.lblChartCount.Text = "0"
        Me.lblChartCount.Visible = False
        '
        'lblAlarmRPM
        '
        Me.lblAlarmRPM.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblAlarmRPM.AutoSize = True
        Me.lblAlarmRPM.Location = New System.Drawing.Point(201, 136)
        Me.lblAlarmRPM.Name = "lblAlarmRPM"
        Me.lblAlarmRPM.Size = New System.Drawing.Size(28, 17)
        Me.lblAlarmRPM.TabIndex = 60
        Me.lblAlarmRPM.Text = "n/a"
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(17, 141)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 17)
        Me.Label5.TabIndex = 59
        Me.Label5.Text = "Alarm RPM : "
        '
        'cmdTestAlarm
        '
        Me.cmdTestAlarm.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdTestAlarm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTestAlarm.Location = New System.Drawing.Point(84, 161)
        Me.cmdTestAlarm.Name = "cmdTestAlarm"
        Me.cmdTestAlarm.Size = New System.Drawing.Size(96, 20)
        Me.cmdTestAlarm.TabIndex = 58
        Me.cmdTestAlarm.Text = "Alarm Test"
        Me.cmdTestAlarm.UseVisualStyleBackColor = True
        '
        'lblPointCount
        '
        Me.lblPointCount.AutoSize = True
        Me.lblPointCount.Location = New System.Drawing.Point(6, 48)
        Me.lblPointCount.Name = "lblPointCount"
        Me.lblPointCount.Size = New System.Drawing.Size(16, 17)
        Me.lblPointCount.TabIndex = 55
        Me.lblPointCount.Text = "0"
        Me.lblPointCount.Visible = False
        '
        'cmdBL
        '
        Me.cmdBL.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdBL.Location = New System.Drawing.Point(33, 22)
        Me.cmdBL.Name = "cmdBL"
        Me.cmdBL.Size = New System.Drawing.Size(61, 23)
        Me.cmdBL.TabIndex = 54
        Me.cmdBL.Text = "Blargh"
        Me.cmdBL.UseVisualStyleBackColor = True
        Me.cmdBL.Visible = False
        '
        'lblAlarmAFR
        '
        Me.lblAlarmAFR.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblAlarmAFR.AutoSize = True
        Me.lblAlarmAFR.Location = New System.Drawing.Point(201, 119)
        Me.lblAlarmAFR.Name = "lblAlarmAFR"
        Me.lblAlarmAFR.Size = New System.Drawing.Size(28, 17)
        Me.lblAlarmAFR.TabIndex = 53
        Me.lblAlarmAFR.Text = "n/a"
        '
        'lblPressure
        '
        Me.lblPressure.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblPressure.AutoSize = True
        Me.lblPressure.Location = New System.Drawing.Point(201, 102)
        Me.lblPressure.Name = "lblPressure"
        Me.lblPressure.Size = New System.Drawing.Size(28, 17)
        Me.lblPressure.TabIndex = 52
        Me.lblPressure.Text = "n/a"
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(17, 121)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(83, 17)
        Me.Label13.TabIndex = 51
        Me.Label13.Text = "Alarm AFR :"
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(17, 102)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(113, 17)
        Me.Label12.TabIndex = 50
        Me.Label12.Text = "Alarm Pressure :"
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(17, 84)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(61, 17)
        Me.Label8.TabIndex = 49
        Me.Label8.Text = "Source :"
        '
        'lblAlarmSource
        '
        Me.lblAlarmSource.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblAlarmSource.AutoSize = True
        Me.lblAlarmSource.Location = New System.Drawing.Point(167, 85)
        Me.lblAlarmSource.Name = "lblAlarmSource"
        Me.lblAlarmSource.Size = New System.Drawing.Size(66, 17)
        Me.lblAlarmSource.TabIndex = 48
        Me.lblAlarmSource.Text = "No Alarm"
        '
        'lblSystemStatus
        '
        Me.lblSystemStatus.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblSystemStatus.AutoSize = True
        Me.lblSystemStatus.Location = New System.Drawing.Point(134, 50)
        Me.lblSystemStatus.Name = "lblSystemStatus"
        Me.lblSystemStatus.Size = New System.Drawing.Size(49, 17)
        Me.lblSystemStatus.TabIndex = 47
        Me.lblSystemStatus.Text = "Offline"
        '
        'picSystemStatus
        '
        Me.picSystemStatus.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.picSystemStatus.BackgroundImage = My.Resources.Resources.led_circle_grey_svg
        Me.picSystemStatus.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picSystemStatus.Location = New System.Drawing.Point(41, 24)
        Me.picSystemStatus.Name = "picSystemStatus"
        Me.picSystemStatus.Size = New System.Drawing.Size(59, 58)
        Me.picSystemStatus.TabIndex = 28
        Me.picSystemStatus.TabStop = False
        '
        'grpPressScale
        '
        Me.grpPressScale.BackColor = System.Drawing.Color.Black
        Me.grpPressScale.Controls.Add(Me.cboPressScale)
        Me.grpPressScale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPressScale.ForeColor = System.Drawing.SystemColors.Control
        Me.grpPressScale.Location = New System.Drawing.Point(18, 242)
        Me.grpPressScale.Name = "grpPressScale"
        Me.grpPressScale.Size = New System.Drawing.Size(107, 43)
        Me.grpPressScale.TabIndex = 2
        Me.grpPressScale.TabStop = False
        Me.grpPressScale.Text = "Pressure Scale"
        '
        'cboPressScale
        '
        Me.cboPressScale.FormattingEnabled = True
        Me.cboPressScale.Items.AddRange(New Object() {"InHg / PSIg", "Bar", "VAC (InHg)", "VAC (Bar)"})
        Me.cboPressScale.Location = New System.Drawing.Point(4, 16)
        Me.cboPressScale.Name = "cboPressScale"
        Me.cboPressScale.Size = New System.Drawing.Size(100, 21)
        Me.cboPressScale.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.Controls.Add(Me.grpDevice, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.grpGraph, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(645, 11)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(140, 305)
        Me.TableLayoutPanel1.TabIndex = 11
        '
        'grpDevice
        '
        Me.grpDevice.Controls.Add(Me.lblLogger)
        Me.grpDevice.Controls.Add(Me.prgLogger)
        Me.grpDevice.Controls.Add(Me.cmdEraseLog)
        Me.grpDevice.Controls.Add(Me.cmdDownloadLog)
        Me.grpDevice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpDevice.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpDevice.Location = New System.Drawing.Point(3, 186)
        Me.grpDevice.Name = "grpDevice"
        Me.grpDevice.Size = New System.Drawing.Size(134, 116)
        Me.grpDevice.TabIndex = 1
        Me.grpDevice.TabStop = False
        Me.grpDevice.Text = "Logger"
        '
        'lblLogger
        '
        Me.lblLogger.AutoSize = True
        Me.lblLogger.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLogger.Location = New System.Drawing.Point(3, 22)
        Me.lblLogger.Name = "lblLogger"
        Me.lblLogger.Size = New System.Drawing.Size(42, 13)
        Me.lblLogger.TabIndex = 49
        Me.lblLogger.Text = "100.0%"
        '
        'prgLogger
        '
        Me.prgLogger.Location = New System.Drawing.Point(51, 22)
        Me.prgLogger.Name = "prgLogger"
        Me.prgLogger.Size = New System.Drawing.Size(76, 15)
        Me.prgLogger.TabIndex = 48
        '
        'cmdEraseLog
        '
        Me.cmdEraseLog.Location = New System.Drawing.Point(6, 80)
        Me.cmdEraseLog.Name = "cmdEraseLog"
        Me.cmdEraseLog.Size = New System.Drawing.Size(121, 25)
        Me.cmdEraseLog.TabIndex = 1
        Me.cmdEraseLog.Text = "Clear Log"
        Me.cmdEraseLog.UseVisualStyleBackColor = True
        '
        'cmdDownloadLog
        '
        Me.cmdDownloadLog.Location = New System.Drawing.Point(6, 45)
        Me.cmdDownloadLog.Name = "cmdDownloadLog"
        Me.cmdDownloadLog.Size = New System.Drawing.Size(121, 25)
        Me.cmdDownloadLog.TabIndex = 0
        Me.cmdDownloadLog.Text = "Download Log"
        Me.cmdDownloadLog.UseVisualStyleBackColor = True
        '
        'grpGraph
        '
        Me.grpGraph.Controls.Add(Me.cmdResetGraph)
        Me.grpGraph.Controls.Add(Me.cmdAutoScale)
        Me.grpGraph.Controls.Add(Me.cmdRecalculate)
        Me.grpGraph.Controls.Add(Me.cmdClearPoints)
        Me.grpGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpGraph.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpGraph.Location = New System.Drawing.Point(3, 3)
        Me.grpGraph.Name = "grpGraph"
        Me.grpGraph.Size = New System.Drawing.Size(134, 177)
        Me.grpGraph.TabIndex = 0
        Me.grpGraph.TabStop = False
        Me.grpGraph.Text = "Graph"
        '
        'cmdResetGraph
        '
        Me.cmdResetGraph.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdResetGraph.Location = New System.Drawing.Point(6, 82)
        Me.cmdResetGraph.Name = "cmdResetGraph"
        Me.cmdResetGraph.Size = New System.Drawing.Size(121, 25)
        Me.cmdResetGraph.TabIndex = 50
        Me.cmdResetGraph.Text = "Reset Limits"
        Me.cmdResetGraph.UseVisualStyleBackColor = True
        '
        'cmdAutoScale
        '
        Me.cmdAutoScale.Enabled = False
        Me.cmdAutoScale.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAutoScale.Location = New System.Drawing.Point(6, 22)
        Me.cmdAutoScale.Name = "cmdAutoScale"
        Me.cmdAutoScale.Size = New System.Drawing.Size(121, 23)
        Me.cmdAutoScale.TabIndex = 3
        Me.cmdAutoScale.Text = "Auto Scale"
        Me.cmdAutoScale.UseVisualStyleBackColor = True
        Me.cmdAutoScale.Visible = False
        '
        'cmdRecalculate
        '
        Me.cmdRecalculate.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRecalculate.Location = New System.Drawing.Point(6, 42)
        Me.cmdRecalculate.Name = "cmdRecalculate"
        Me.cmdRecalculate.Size = New System.Drawing.Size(121, 25)
        Me.cmdRecalculate.TabIndex = 1
        Me.cmdRecalculate.Text = "Auto Set Limits"
        Me.cmdRecalculate.UseVisualStyleBackColor = True
        '
        'cmdClearPoints
        '
        Me.cmdClearPoints.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClearPoints.Location = New System.Drawing.Point(6, 122)
        Me.cmdClearPoints.Name = "cmdClearPoints"
        Me.cmdClearPoints.Size = New System.Drawing.Size(121, 25)
        Me.cmdClearPoints.TabIndex = 0
        Me.cmdClearPoints.Text = "Clear Graph"
        Me.cmdClearPoints.UseVisualStyleBackColor = True
        '
        'grpConfig
        '
        Me.grpConfig.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.grpConfig.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.grpConfig.Controls.Add(Me.tableAlarm)
        Me.grpConfig.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpConfig.Location = New System.Drawing.Point(6, 377)
        Me.grpConfig.Name = "grpConfig"
        Me.grpConfig.Size = New System.Drawing.Size(481, 133)
        Me.grpConfig.TabIndex = 9
        Me.grpConfig.TabStop = False
        Me.grpConfig.Text = "Alarm Configuration"
        '
        'tableAlarm
        '
        Me.tableAlarm.ColumnCount = 3
        Me.tableAlarm.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tableAlarm.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tableAlarm.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tableAlarm.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tableAlarm.Controls.Add(Me.Label9, 0, 1)
        Me.tableAlarm.Controls.Add(Me.Label10, 0, 2)
        Me.tableAlarm.Controls.Add(Me.Label4, 0, 5)
        Me.tableAlarm.Controls.Add(Me.Label6, 2, 5)
        Me.tableAlarm.Controls.Add(Me.chkDisableReset, 2, 2)
        Me.tableAlarm.Controls.Add(Me.TableLayoutPanel3, 1, 1)
        Me.tableAlarm.Controls.Add(Me.TableLayoutPanel2, 1, 2)
        Me.tableAlarm.Controls.Add(Me.cboLSAlarmOn, 1, 5)
        Me.tableAlarm.Location = New System.Drawing.Point(12, 17)
        Me.tableAlarm.Name = "tableAlarm"
        Me.tableAlarm.RowCount = 6
        Me.tableAlarm.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tableAlarm.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tableAlarm.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tableAlarm.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tableAlarm.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tableAlarm.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tableAlarm.Size = New System.Drawing.Size(463, 110)
        Me.tableAlarm.TabIndex = 42
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(3, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(95, 17)
        Me.Label9.TabIndex = 36
        Me.Label9.Text = "Alarm Delay"
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(3, 41)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(96, 17)
        Me.Label10.TabIndex = 37
        Me.Label10.Text = "Alarm Reset"
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 79)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 17)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "GND Output"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(305, 79)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(106, 17)
        Me.Label6.TabIndex = 57
        Me.Label6.Text = "(1.5 Amps Max)"
        '
        'chkDisableReset
        '
        Me.chkDisableReset.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkDisableReset.AutoSize = True
        Me.chkDisableReset.Location = New System.Drawing.Point(305, 39)
        Me.chkDisableReset.Name = "chkDisableReset"
        Me.chkDisableReset.Size = New System.Drawing.Size(148, 21)
        Me.chkDisableReset.TabIndex = 63
        Me.chkDisableReset.Text = "Disable Auto Reset"
        Me.chkDisableReset.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.nudGuardTime, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label1, 1, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(105, 3)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(176, 27)
        Me.TableLayoutPanel3.TabIndex = 64
        '
        'nudGuardTime
        '
        Me.nudGuardTime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudGuardTime.Increment = New Decimal(New Integer() {50, 0, 0, 0})
        Me.nudGuardTime.Location = New System.Drawing.Point(3, 3)
        Me.nudGuardTime.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudGuardTime.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudGuardTime.Name = "nudGuardTime"
        Me.nudGuardTime.Size = New System.Drawing.Size(65, 23)
        Me.nudGuardTime.TabIndex = 60
        Me.nudGuardTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudGuardTime.Value = New Decimal(New Integer() {500, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(91, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 27)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "milliseconds"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label11, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.nudAlarmResetTime, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(105, 36)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(176, 27)
        Me.TableLayoutPanel2.TabIndex = 58
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(91, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 17)
        Me.Label11.TabIndex = 59
        Me.Label11.Text = "seconds"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudAlarmResetTime
        '
        Me.nudAlarmResetTime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudAlarmResetTime.Location = New System.Drawing.Point(3, 3)
        Me.nudAlarmResetTime.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudAlarmResetTime.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudAlarmResetTime.Name = "nudAlarmResetTime"
        Me.nudAlarmResetTime.Size = New System.Drawing.Size(65, 23)
        Me.nudAlarmResetTime.TabIndex = 63
        Me.nudAlarmResetTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudAlarmResetTime.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'cboLSAlarmOn
        '
        Me.cboLSAlarmOn.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cboLSAlarmOn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLSAlarmOn.FormattingEnabled = True
        Me.cboLSAlarmOn.Items.AddRange(New Object() {"Off when alarm is triggered", "On when alarm is triggered"})
        Me.cboLSAlarmOn.Location = New System.Drawing.Point(105, 76)
        Me.cboLSAlarmOn.Name = "cboLSAlarmOn"
        Me.cboLSAlarmOn.Size = New System.Drawing.Size(194, 24)
        Me.cboLSAlarmOn.TabIndex = 24
        '
        'TChart1
        '
        Me.TChart1.Aspect.ElevationFloat = 345
        Me.TChart1.Aspect.RotationFloat = 345
        Me.TChart1.Aspect.View3D = False
        Me.TChart1.Axes.Bottom.AutomaticMaximum = False
        Me.TChart1.Axes.Bottom.AutomaticMinimum = False
        Me.TChart1.Axes.Bottom.Grid.Color = System.Drawing.Color.Gray
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub


End Class
