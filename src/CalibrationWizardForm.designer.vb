#Region "Designer"
Partial Class CalibrationWizardForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CalibrationWizardForm))
        Me.lblContinue = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.tmrRsp = New System.Windows.Forms.Timer(Me.components)
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblTestPort = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlOptions = New System.Windows.Forms.Panel()
        Me.gbSensorOptions = New System.Windows.Forms.GroupBox()
        Me.cboSampleRate = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.gbAlpha = New System.Windows.Forms.GroupBox()
        Me.RadioButton392 = New System.Windows.Forms.RadioButton()
        Me.RadioButton385 = New System.Windows.Forms.RadioButton()
        Me.gbDisplayOptions = New System.Windows.Forms.GroupBox()
        Me.updnDecPlacesLCD = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.rbDAlarmLatch = New System.Windows.Forms.RadioButton()
        Me.rbDAlarmNormal = New System.Windows.Forms.RadioButton()
        Me.rbDAlarmOff = New System.Windows.Forms.RadioButton()
        Me.lblDecPlacesLCDL = New System.Windows.Forms.Label()
        Me.chkBargraphDisable = New System.Windows.Forms.CheckBox()
        Me.chkShowDecimalPoint = New System.Windows.Forms.CheckBox()
        Me.chkKeypadDisable = New System.Windows.Forms.CheckBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.txtUnit2VMA = New System.Windows.Forms.TextBox()
        Me.txtVMA2Unit = New System.Windows.Forms.TextBox()
        Me.lblUnit2VMAResult = New System.Windows.Forms.Label()
        Me.lblVMA2UnitResult = New System.Windows.Forms.Label()
        Me.gbAnalogOutputOptions = New System.Windows.Forms.GroupBox()
        Me.updnCustomFactor = New System.Windows.Forms.NumericUpDown()
        Me.txtUnitCustom = New System.Windows.Forms.TextBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.rbV2 = New System.Windows.Forms.RadioButton()
        Me.rbMA = New System.Windows.Forms.RadioButton()
        Me.rbV1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lblDBEqualText = New System.Windows.Forms.Label()
        Me.lblDBExplanationText = New System.Windows.Forms.Label()
        Me.lblDB = New System.Windows.Forms.Label()
        Me.updnDecPlacesAlarm = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboAnalogAlarmMode = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.updnAADBand = New System.Windows.Forms.NumericUpDown()
        Me.lblLAUnits = New System.Windows.Forms.Label()
        Me.lblHAUnits = New System.Windows.Forms.Label()
        Me.lblDBUnits = New System.Windows.Forms.Label()
        Me.AnalogSetpointLowNumeric = New System.Windows.Forms.NumericUpDown()
        Me.updnAASPHigh = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboUnits = New System.Windows.Forms.ComboBox()
        Me.chkCustom = New System.Windows.Forms.CheckBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.updnDecPlaces = New System.Windows.Forms.NumericUpDown()
        Me.SensorHighNumeric = New System.Windows.Forms.NumericUpDown()
        Me.lblSLUnits = New System.Windows.Forms.Label()
        Me.lblSLL = New System.Windows.Forms.Label()
        Me.lblSHUnits = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.SensorLowNumeric = New System.Windows.Forms.NumericUpDown()
        Me.lblSHL = New System.Windows.Forms.Label()
        Me.lblCustomConvFactorL = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.gbRFSettings = New System.Windows.Forms.GroupBox()
        Me.chkDisableRF = New System.Windows.Forms.CheckBox()
        Me.cboInterval = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnDefaultRF = New System.Windows.Forms.Button()
        Me.updnDestAddress = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.updnPanId = New System.Windows.Forms.NumericUpDown()
        Me.updnSrcAddress = New System.Windows.Forms.NumericUpDown()
        Me.updnChannel = New System.Windows.Forms.NumericUpDown()
        Me.lblAddressL = New System.Windows.Forms.Label()
        Me.lblWarningL = New System.Windows.Forms.Label()
        Me.lblChannelL = New System.Windows.Forms.Label()
        Me.lblPanIdL = New System.Windows.Forms.Label()
        Me.gbBacklight = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.rbBp30Sec = New System.Windows.Forms.RadioButton()
        Me.rbBpOff = New System.Windows.Forms.RadioButton()
        Me.rbBp10Sec = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rbEp300Sec = New System.Windows.Forms.RadioButton()
        Me.rbEpOn = New System.Windows.Forms.RadioButton()
        Me.rbEp60Sec = New System.Windows.Forms.RadioButton()
        Me.rbEpOff = New System.Windows.Forms.RadioButton()
        Me.gbIntensity = New System.Windows.Forms.GroupBox()
        Me.rb100Percent = New System.Windows.Forms.RadioButton()
        Me.rb75Percent = New System.Windows.Forms.RadioButton()
        Me.rb50Percent = New System.Windows.Forms.RadioButton()
        Me.rb25Percent = New System.Windows.Forms.RadioButton()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.rbScientific = New System.Windows.Forms.RadioButton()
        Me.rbStandard = New System.Windows.Forms.RadioButton()
        Me.updnDecPlacesXfer = New System.Windows.Forms.NumericUpDown()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.lblUnit2VMA = New System.Windows.Forms.Label()
        Me.lblVMA2Unit = New System.Windows.Forms.Label()
        Me.gbCalibrate = New System.Windows.Forms.GroupBox()
        Me.pnlCalChoice = New System.Windows.Forms.Panel()
        Me.rbSkipCal = New System.Windows.Forms.RadioButton()
        Me.rbOneCal = New System.Windows.Forms.RadioButton()
        Me.rbRestoreCal = New System.Windows.Forms.RadioButton()
        Me.rbTwoCal = New System.Windows.Forms.RadioButton()
        Me.pnlCalPoints = New System.Windows.Forms.Panel()
        Me.lblUnitLCPL = New System.Windows.Forms.Label()
        Me.lblUnitHCPL = New System.Windows.Forms.Label()
        Me.lblCalPointLowL = New System.Windows.Forms.Label()
        Me.lblCalPointHighL = New System.Windows.Forms.Label()
        Me.updnLowPoint = New System.Windows.Forms.NumericUpDown()
        Me.updnHighPoint = New System.Windows.Forms.NumericUpDown()
        Me.lblSerialNumber = New System.Windows.Forms.Label()
        Me.lblCustomDescription = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlOptions.SuspendLayout()
        Me.gbSensorOptions.SuspendLayout()
        Me.gbAlpha.SuspendLayout()
        Me.gbDisplayOptions.SuspendLayout()
        CType(Me.updnDecPlacesLCD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.gbAnalogOutputOptions.SuspendLayout()
        CType(Me.updnCustomFactor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.updnDecPlacesAlarm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updnAADBand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AnalogSetpointLowNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updnAASPHigh, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox10.SuspendLayout()
        CType(Me.updnDecPlaces, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SensorHighNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SensorLowNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbRFSettings.SuspendLayout()
        CType(Me.updnDestAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updnPanId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updnSrcAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updnChannel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBacklight.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.gbIntensity.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        CType(Me.updnDecPlacesXfer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbCalibrate.SuspendLayout()
        Me.pnlCalChoice.SuspendLayout()
        Me.pnlCalPoints.SuspendLayout()
        CType(Me.updnLowPoint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updnHighPoint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblContinue
        '
        resources.ApplyResources(Me.lblContinue, "lblContinue")
        Me.lblContinue.Name = "lblContinue"
        '
        'lblDescription
        '
        resources.ApplyResources(Me.lblDescription, "lblDescription")
        Me.lblDescription.Name = "lblDescription"
        '
        'lblTitle
        '
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.Name = "lblTitle"
        '
        'btnBack
        '
        resources.ApplyResources(Me.btnBack, "btnBack")
        Me.btnBack.Name = "btnBack"
        '
        'btnNext
        '
        resources.ApplyResources(Me.btnNext, "btnNext")
        Me.btnNext.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnNext.Name = "btnNext"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.ProgressBar1.Name = "ProgressBar1"
        '
        'lblTestPort
        '
        resources.ApplyResources(Me.lblTestPort, "lblTestPort")
        Me.lblTestPort.Name = "lblTestPort"
        '
        'lblVersion
        '
        resources.ApplyResources(Me.lblVersion, "lblVersion")
        Me.lblVersion.Name = "lblVersion"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.btnBack, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnNext, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 2, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'pnlOptions
        '
        Me.pnlOptions.BackColor = System.Drawing.SystemColors.Control
        Me.pnlOptions.Controls.Add(Me.gbSensorOptions)
        Me.pnlOptions.Controls.Add(Me.gbDisplayOptions)
        Me.pnlOptions.Controls.Add(Me.GroupBox8)
        Me.pnlOptions.Controls.Add(Me.gbAnalogOutputOptions)
        Me.pnlOptions.Controls.Add(Me.gbRFSettings)
        Me.pnlOptions.Controls.Add(Me.gbBacklight)
        Me.pnlOptions.Controls.Add(Me.GroupBox9)
        resources.ApplyResources(Me.pnlOptions, "pnlOptions")
        Me.pnlOptions.Name = "pnlOptions"
        '
        'gbSensorOptions
        '
        Me.gbSensorOptions.Controls.Add(Me.cboSampleRate)
        Me.gbSensorOptions.Controls.Add(Me.Label10)
        Me.gbSensorOptions.Controls.Add(Me.gbAlpha)
        resources.ApplyResources(Me.gbSensorOptions, "gbSensorOptions")
        Me.gbSensorOptions.Name = "gbSensorOptions"
        Me.gbSensorOptions.TabStop = False
        '
        'cboSampleRate
        '
        Me.cboSampleRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSampleRate.FormattingEnabled = True
        resources.ApplyResources(Me.cboSampleRate, "cboSampleRate")
        Me.cboSampleRate.Name = "cboSampleRate"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'gbAlpha
        '
        Me.gbAlpha.Controls.Add(Me.RadioButton392)
        Me.gbAlpha.Controls.Add(Me.RadioButton385)
        resources.ApplyResources(Me.gbAlpha, "gbAlpha")
        Me.gbAlpha.Name = "gbAlpha"
        Me.gbAlpha.TabStop = False
        '
        'RadioButton392
        '
        resources.ApplyResources(Me.RadioButton392, "rb392")
        Me.RadioButton392.Name = "rb392"
        Me.RadioButton392.UseVisualStyleBackColor = True
        '
        'RadioButton385
        '
        resources.ApplyResources(Me.RadioButton385, "rb385")
        Me.RadioButton385.Checked = True
        Me.RadioButton385.Name = "rb385"
        Me.RadioButton385.TabStop = True
        Me.RadioButton385.UseVisualStyleBackColor = True
        '
        'gbDisplayOptions
        '
        Me.gbDisplayOptions.Controls.Add(Me.updnDecPlacesLCD)
        Me.gbDisplayOptions.Controls.Add(Me.GroupBox5)
        Me.gbDisplayOptions.Controls.Add(Me.lblDecPlacesLCDL)
        Me.gbDisplayOptions.Controls.Add(Me.chkBargraphDisable)
        Me.gbDisplayOptions.Controls.Add(Me.chkShowDecimalPoint)
        Me.gbDisplayOptions.Controls.Add(Me.chkKeypadDisable)
        resources.ApplyResources(Me.gbDisplayOptions, "gbDisplayOptions")
        Me.gbDisplayOptions.Name = "gbDisplayOptions"
        Me.gbDisplayOptions.TabStop = False
        '
        'updnDecPlacesLCD
        '
        resources.ApplyResources(Me.updnDecPlacesLCD, "updnDecPlacesLCD")
        Me.updnDecPlacesLCD.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.updnDecPlacesLCD.Name = "updnDecPlacesLCD"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.rbDAlarmLatch)
        Me.GroupBox5.Controls.Add(Me.rbDAlarmNormal)
        Me.GroupBox5.Controls.Add(Me.rbDAlarmOff)
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'rbDAlarmLatch
        '
        resources.ApplyResources(Me.rbDAlarmLatch, "rbDAlarmLatch")
        Me.rbDAlarmLatch.Name = "rbDAlarmLatch"
        Me.rbDAlarmLatch.UseVisualStyleBackColor = True
        '
        'rbDAlarmNormal
        '
        resources.ApplyResources(Me.rbDAlarmNormal, "rbDAlarmNormal")
        Me.rbDAlarmNormal.Checked = True
        Me.rbDAlarmNormal.Name = "rbDAlarmNormal"
        Me.rbDAlarmNormal.TabStop = True
        Me.rbDAlarmNormal.UseVisualStyleBackColor = True
        '
        'rbDAlarmOff
        '
        resources.ApplyResources(Me.rbDAlarmOff, "rbDAlarmOff")
        Me.rbDAlarmOff.Name = "rbDAlarmOff"
        Me.rbDAlarmOff.UseVisualStyleBackColor = True
        '
        'lblDecPlacesLCDL
        '
        resources.ApplyResources(Me.lblDecPlacesLCDL, "lblDecPlacesLCDL")
        Me.lblDecPlacesLCDL.Name = "lblDecPlacesLCDL"
        '
        'chkBargraphDisable
        '
        resources.ApplyResources(Me.chkBargraphDisable, "chkBargraphDisable")
        Me.chkBargraphDisable.Name = "chkBargraphDisable"
        Me.chkBargraphDisable.UseVisualStyleBackColor = True
        '
        'chkShowDecimalPoint
        '
        resources.ApplyResources(Me.chkShowDecimalPoint, "chkShowDecimalPoint")
        Me.chkShowDecimalPoint.Name = "chkShowDecimalPoint"
        Me.chkShowDecimalPoint.UseVisualStyleBackColor = True
        '
        'chkKeypadDisable
        '
        resources.ApplyResources(Me.chkKeypadDisable, "chkKeypadDisable")
        Me.chkKeypadDisable.Name = "chkKeypadDisable"
        Me.chkKeypadDisable.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.txtUnit2VMA)
        Me.GroupBox8.Controls.Add(Me.txtVMA2Unit)
        Me.GroupBox8.Controls.Add(Me.lblUnit2VMAResult)
        Me.GroupBox8.Controls.Add(Me.lblVMA2UnitResult)
        resources.ApplyResources(Me.GroupBox8, "GroupBox8")
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.TabStop = False
        '
        'txtUnit2VMA
        '
        resources.ApplyResources(Me.txtUnit2VMA, "txtUnit2VMA")
        Me.txtUnit2VMA.Name = "txtUnit2VMA"
        '
        'txtVMA2Unit
        '
        resources.ApplyResources(Me.txtVMA2Unit, "txtVMA2Unit")
        Me.txtVMA2Unit.Name = "txtVMA2Unit"
        '
        'lblUnit2VMAResult
        '
        resources.ApplyResources(Me.lblUnit2VMAResult, "lblUnit2VMAResult")
        Me.lblUnit2VMAResult.Name = "lblUnit2VMAResult"
        '
        'lblVMA2UnitResult
        '
        resources.ApplyResources(Me.lblVMA2UnitResult, "lblVMA2UnitResult")
        Me.lblVMA2UnitResult.Name = "lblVMA2UnitResult"
        '
        'gbAnalogOutputOptions
        '
        Me.gbAnalogOutputOptions.Controls.Add(Me.updnCustomFactor)
        Me.gbAnalogOutputOptions.Controls.Add(Me.txtUnitCustom)
        Me.gbAnalogOutputOptions.Controls.Add(Me.GroupBox7)
        Me.gbAnalogOutputOptions.Controls.Add(Me.GroupBox4)
        Me.gbAnalogOutputOptions.Controls.Add(Me.cboUnits)
        Me.gbAnalogOutputOptions.Controls.Add(Me.chkCustom)
        Me.gbAnalogOutputOptions.Controls.Add(Me.GroupBox10)
        Me.gbAnalogOutputOptions.Controls.Add(Me.lblCustomConvFactorL)
        Me.gbAnalogOutputOptions.Controls.Add(Me.Label7)
        Me.gbAnalogOutputOptions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        resources.ApplyResources(Me.gbAnalogOutputOptions, "gbAnalogOutputOptions")
        Me.gbAnalogOutputOptions.Name = "gbAnalogOutputOptions"
        Me.gbAnalogOutputOptions.TabStop = False
        '
        'updnCustomFactor
        '
        resources.ApplyResources(Me.updnCustomFactor, "updnCustomFactor")
        Me.updnCustomFactor.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.updnCustomFactor.Name = "updnCustomFactor"
        Me.updnCustomFactor.Value = New Decimal(New Integer() {20, 0, 0, 65536})
        '
        'txtUnitCustom
        '
        resources.ApplyResources(Me.txtUnitCustom, "txtUnitCustom")
        Me.txtUnitCustom.Name = "txtUnitCustom"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.rbV2)
        Me.GroupBox7.Controls.Add(Me.rbMA)
        Me.GroupBox7.Controls.Add(Me.rbV1)
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = False
        '
        'rbV2
        '
        resources.ApplyResources(Me.rbV2, "rbV2")
        Me.rbV2.Name = "rbV2"
        Me.rbV2.UseVisualStyleBackColor = True
        '
        'rbMA
        '
        resources.ApplyResources(Me.rbMA, "rbMA")
        Me.rbMA.Checked = True
        Me.rbMA.Name = "rbMA"
        Me.rbMA.TabStop = True
        Me.rbMA.UseVisualStyleBackColor = True
        '
        'rbV1
        '
        resources.ApplyResources(Me.rbV1, "rbV1")
        Me.rbV1.Name = "rbV1"
        Me.rbV1.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lblDBEqualText)
        Me.GroupBox4.Controls.Add(Me.lblDBExplanationText)
        Me.GroupBox4.Controls.Add(Me.lblDB)
        Me.GroupBox4.Controls.Add(Me.updnDecPlacesAlarm)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.cboAnalogAlarmMode)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.updnAADBand)
        Me.GroupBox4.Controls.Add(Me.lblLAUnits)
        Me.GroupBox4.Controls.Add(Me.lblHAUnits)
        Me.GroupBox4.Controls.Add(Me.lblDBUnits)
        Me.GroupBox4.Controls.Add(Me.AnalogSetpointLowNumeric)
        Me.GroupBox4.Controls.Add(Me.updnAASPHigh)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.Label6)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'lblDBEqualText
        '
        resources.ApplyResources(Me.lblDBEqualText, "lblDBEqualText")
        Me.lblDBEqualText.Name = "lblDBEqualText"
        '
        'lblDBExplanationText
        '
        resources.ApplyResources(Me.lblDBExplanationText, "lblDBExplanationText")
        Me.lblDBExplanationText.Name = "lblDBExplanationText"
        '
        'lblDB
        '
        resources.ApplyResources(Me.lblDB, "lblDB")
        Me.lblDB.Name = "lblDB"
        '
        'updnDecPlacesAlarm
        '
        Me.updnDecPlacesAlarm.DataBindings.Add(New System.Windows.Forms.Binding("Value", My.MySettings.Default, "DecPlacesAlarm", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        resources.ApplyResources(Me.updnDecPlacesAlarm, "updnDecPlacesAlarm")
        Me.updnDecPlacesAlarm.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.updnDecPlacesAlarm.Name = "updnDecPlacesAlarm"
        Me.updnDecPlacesAlarm.Value = My.MySettings.Default.DecPlacesAlarm
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'cboAnalogAlarmMode
        '
        Me.cboAnalogAlarmMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAnalogAlarmMode.FormattingEnabled = True
        Me.cboAnalogAlarmMode.Items.AddRange(New Object() {resources.GetString("cboAnalogAlarmMode.Items"), resources.GetString("cboAnalogAlarmMode.Items1"), resources.GetString("cboAnalogAlarmMode.Items2"), resources.GetString("cboAnalogAlarmMode.Items3")})
        resources.ApplyResources(Me.cboAnalogAlarmMode, "cboAnalogAlarmMode")
        Me.cboAnalogAlarmMode.Name = "cboAnalogAlarmMode"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'updnAADBand
        '
        resources.ApplyResources(Me.updnAADBand, "updnAADBand")
        Me.updnAADBand.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.updnAADBand.Name = "updnAADBand"
        Me.updnAADBand.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'lblLAUnits
        '
        resources.ApplyResources(Me.lblLAUnits, "lblLAUnits")
        Me.lblLAUnits.Name = "lblLAUnits"
        '
        'lblHAUnits
        '
        resources.ApplyResources(Me.lblHAUnits, "lblHAUnits")
        Me.lblHAUnits.Name = "lblHAUnits"
        '
        'lblDBUnits
        '
        resources.ApplyResources(Me.lblDBUnits, "lblDBUnits")
        Me.lblDBUnits.Name = "lblDBUnits"
        '
        'AnalogSetpointLowNumeric
        '
        resources.ApplyResources(Me.AnalogSetpointLowNumeric, "updnAASPLow")
        Me.AnalogSetpointLowNumeric.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.AnalogSetpointLowNumeric.Minimum = New Decimal(New Integer() {-999999, 0, 0, -2147483648})
        Me.AnalogSetpointLowNumeric.Name = "updnAASPLow"
        Me.AnalogSetpointLowNumeric.Value = New Decimal(New Integer() {999, 0, 0, 0})
        '
        'updnAASPHigh
        '
        resources.ApplyResources(Me.updnAASPHigh, "updnAASPHigh")
        Me.updnAASPHigh.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.updnAASPHigh.Minimum = New Decimal(New Integer() {-999999, 0, 0, -2147483648})
        Me.updnAASPHigh.Name = "updnAASPHigh"
        Me.updnAASPHigh.Value = New Decimal(New Integer() {999, 0, 0, 0})
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'cboUnits
        '
        Me.cboUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUnits.FormattingEnabled = True
        Me.cboUnits.Items.AddRange(New Object() {resources.GetString("cboUnits.Items"), resources.GetString("cboUnits.Items1"), resources.GetString("cboUnits.Items2"), resources.GetString("cboUnits.Items3")})
        resources.ApplyResources(Me.cboUnits, "cboUnits")
        Me.cboUnits.Name = "cboUnits"
        '
        'chkCustom
        '
        resources.ApplyResources(Me.chkCustom, "chkCustom")
        Me.chkCustom.Name = "chkCustom"
        Me.chkCustom.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.updnDecPlaces)
        Me.GroupBox10.Controls.Add(Me.SensorHighNumeric)
        Me.GroupBox10.Controls.Add(Me.lblSLUnits)
        Me.GroupBox10.Controls.Add(Me.lblSLL)
        Me.GroupBox10.Controls.Add(Me.lblSHUnits)
        Me.GroupBox10.Controls.Add(Me.Label34)
        Me.GroupBox10.Controls.Add(Me.SensorLowNumeric)
        Me.GroupBox10.Controls.Add(Me.lblSHL)
        resources.ApplyResources(Me.GroupBox10, "GroupBox10")
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.TabStop = False
        '
        'updnDecPlaces
        '
        Me.updnDecPlaces.DataBindings.Add(New System.Windows.Forms.Binding("Value", My.MySettings.Default, "DecPlacesScale", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        resources.ApplyResources(Me.updnDecPlaces, "updnDecPlaces")
        Me.updnDecPlaces.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.updnDecPlaces.Name = "updnDecPlaces"
        Me.updnDecPlaces.Value = My.MySettings.Default.DecPlacesScale
        '
        'SensorHighNumeric
        '
        resources.ApplyResources(Me.SensorHighNumeric, "updnSH")
        Me.SensorHighNumeric.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.SensorHighNumeric.Minimum = New Decimal(New Integer() {-999999, 0, 0, -2147483648})
        Me.SensorHighNumeric.Name = "updnSH"
        Me.SensorHighNumeric.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'lblSLUnits
        '
        resources.ApplyResources(Me.lblSLUnits, "lblSLUnits")
        Me.lblSLUnits.Name = "lblSLUnits"
        '
        'lblSLL
        '
        resources.ApplyResources(Me.lblSLL, "lblSLL")
        Me.lblSLL.Name = "lblSLL"
        '
        'lblSHUnits
        '
        resources.ApplyResources(Me.lblSHUnits, "lblSHUnits")
        Me.lblSHUnits.Name = "lblSHUnits"
        '
        'Label34
        '
        resources.ApplyResources(Me.Label34, "Label34")
        Me.Label34.Name = "Label34"
        '
        'SensorLowNumeric
        '
        resources.ApplyResources(Me.SensorLowNumeric, "updnSL")
        Me.SensorLowNumeric.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.SensorLowNumeric.Minimum = New Decimal(New Integer() {-999999, 0, 0, -2147483648})
        Me.SensorLowNumeric.Name = "updnSL"
        '
        'lblSHL
        '
        resources.ApplyResources(Me.lblSHL, "lblSHL")
        Me.lblSHL.Name = "lblSHL"
        '
        'lblCustomConvFactorL
        '
        resources.ApplyResources(Me.lblCustomConvFactorL, "lblCustomConvFactorL")
        Me.lblCustomConvFactorL.Name = "lblCustomConvFactorL"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'gbRFSettings
        '
        Me.gbRFSettings.Controls.Add(Me.chkDisableRF)
        Me.gbRFSettings.Controls.Add(Me.cboInterval)
        Me.gbRFSettings.Controls.Add(Me.Label3)
        Me.gbRFSettings.Controls.Add(Me.btnDefaultRF)
        Me.gbRFSettings.Controls.Add(Me.updnDestAddress)
        Me.gbRFSettings.Controls.Add(Me.Label2)
        Me.gbRFSettings.Controls.Add(Me.updnPanId)
        Me.gbRFSettings.Controls.Add(Me.updnSrcAddress)
        Me.gbRFSettings.Controls.Add(Me.updnChannel)
        Me.gbRFSettings.Controls.Add(Me.lblAddressL)
        Me.gbRFSettings.Controls.Add(Me.lblWarningL)
        Me.gbRFSettings.Controls.Add(Me.lblChannelL)
        Me.gbRFSettings.Controls.Add(Me.lblPanIdL)
        resources.ApplyResources(Me.gbRFSettings, "gbRFSettings")
        Me.gbRFSettings.Name = "gbRFSettings"
        Me.gbRFSettings.TabStop = False
        '
        'chkDisableRF
        '
        resources.ApplyResources(Me.chkDisableRF, "chkDisableRF")
        Me.chkDisableRF.Name = "chkDisableRF"
        Me.chkDisableRF.UseVisualStyleBackColor = True
        '
        'cboInterval
        '
        Me.cboInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInterval.FormattingEnabled = True
        Me.cboInterval.Items.AddRange(New Object() {resources.GetString("cboInterval.Items"), resources.GetString("cboInterval.Items1"), resources.GetString("cboInterval.Items2"), resources.GetString("cboInterval.Items3"), resources.GetString("cboInterval.Items4"), resources.GetString("cboInterval.Items5"), resources.GetString("cboInterval.Items6"), resources.GetString("cboInterval.Items7"), resources.GetString("cboInterval.Items8"), resources.GetString("cboInterval.Items9"), resources.GetString("cboInterval.Items10"), resources.GetString("cboInterval.Items11"), resources.GetString("cboInterval.Items12")})
        resources.ApplyResources(Me.cboInterval, "cboInterval")
        Me.cboInterval.Name = "cboInterval"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'btnDefaultRF
        '
        resources.ApplyResources(Me.btnDefaultRF, "btnDefaultRF")
        Me.btnDefaultRF.Name = "btnDefaultRF"
        Me.btnDefaultRF.UseVisualStyleBackColor = True
        '
        'updnDestAddress
        '
        resources.ApplyResources(Me.updnDestAddress, "updnDestAddress")
        Me.updnDestAddress.Maximum = New Decimal(New Integer() {65533, 0, 0, 0})
        Me.updnDestAddress.Name = "updnDestAddress"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'updnPanId
        '
        resources.ApplyResources(Me.updnPanId, "updnPanId")
        Me.updnPanId.Maximum = New Decimal(New Integer() {65533, 0, 0, 0})
        Me.updnPanId.Name = "updnPanId"
        Me.updnPanId.Value = New Decimal(New Integer() {16, 0, 0, 0})
        '
        'updnSrcAddress
        '
        resources.ApplyResources(Me.updnSrcAddress, "updnSrcAddress")
        Me.updnSrcAddress.Maximum = New Decimal(New Integer() {65533, 0, 0, 0})
        Me.updnSrcAddress.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.updnSrcAddress.Name = "updnSrcAddress"
        Me.updnSrcAddress.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'updnChannel
        '
        resources.ApplyResources(Me.updnChannel, "updnChannel")
        Me.updnChannel.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.updnChannel.Minimum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.updnChannel.Name = "updnChannel"
        Me.updnChannel.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'lblAddressL
        '
        resources.ApplyResources(Me.lblAddressL, "lblAddressL")
        Me.lblAddressL.Name = "lblAddressL"
        '
        'lblWarningL
        '
        resources.ApplyResources(Me.lblWarningL, "lblWarningL")
        Me.lblWarningL.Name = "lblWarningL"
        '
        'lblChannelL
        '
        resources.ApplyResources(Me.lblChannelL, "lblChannelL")
        Me.lblChannelL.Name = "lblChannelL"
        '
        'lblPanIdL
        '
        resources.ApplyResources(Me.lblPanIdL, "lblPanIdL")
        Me.lblPanIdL.Name = "lblPanIdL"
        '
        'gbBacklight
        '
        Me.gbBacklight.BackColor = System.Drawing.Color.Transparent
        Me.gbBacklight.Controls.Add(Me.GroupBox6)
        Me.gbBacklight.Controls.Add(Me.GroupBox3)
        Me.gbBacklight.Controls.Add(Me.gbIntensity)
        resources.ApplyResources(Me.gbBacklight, "gbBacklight")
        Me.gbBacklight.Name = "gbBacklight"
        Me.gbBacklight.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.rbBp30Sec)
        Me.GroupBox6.Controls.Add(Me.rbBpOff)
        Me.GroupBox6.Controls.Add(Me.rbBp10Sec)
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'rbBp30Sec
        '
        resources.ApplyResources(Me.rbBp30Sec, "rbBp30Sec")
        Me.rbBp30Sec.Name = "rbBp30Sec"
        Me.rbBp30Sec.UseVisualStyleBackColor = True
        '
        'rbBpOff
        '
        resources.ApplyResources(Me.rbBpOff, "rbBpOff")
        Me.rbBpOff.Name = "rbBpOff"
        Me.rbBpOff.UseVisualStyleBackColor = True
        '
        'rbBp10Sec
        '
        resources.ApplyResources(Me.rbBp10Sec, "rbBp10Sec")
        Me.rbBp10Sec.Checked = True
        Me.rbBp10Sec.Name = "rbBp10Sec"
        Me.rbBp10Sec.TabStop = True
        Me.rbBp10Sec.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rbEp300Sec)
        Me.GroupBox3.Controls.Add(Me.rbEpOn)
        Me.GroupBox3.Controls.Add(Me.rbEp60Sec)
        Me.GroupBox3.Controls.Add(Me.rbEpOff)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'rbEp300Sec
        '
        resources.ApplyResources(Me.rbEp300Sec, "rbEp300Sec")
        Me.rbEp300Sec.Name = "rbEp300Sec"
        Me.rbEp300Sec.UseVisualStyleBackColor = True
        '
        'rbEpOn
        '
        resources.ApplyResources(Me.rbEpOn, "rbEpOn")
        Me.rbEpOn.Name = "rbEpOn"
        Me.rbEpOn.UseVisualStyleBackColor = True
        '
        'rbEp60Sec
        '
        resources.ApplyResources(Me.rbEp60Sec, "rbEp60Sec")
        Me.rbEp60Sec.Checked = True
        Me.rbEp60Sec.Name = "rbEp60Sec"
        Me.rbEp60Sec.TabStop = True
        Me.rbEp60Sec.UseVisualStyleBackColor = True
        '
        'rbEpOff
        '
        resources.ApplyResources(Me.rbEpOff, "rbEpOff")
        Me.rbEpOff.Name = "rbEpOff"
        Me.rbEpOff.UseVisualStyleBackColor = True
        '
        'gbIntensity
        '
        Me.gbIntensity.Controls.Add(Me.rb100Percent)
        Me.gbIntensity.Controls.Add(Me.rb75Percent)
        Me.gbIntensity.Controls.Add(Me.rb50Percent)
        Me.gbIntensity.Controls.Add(Me.rb25Percent)
        resources.ApplyResources(Me.gbIntensity, "gbIntensity")
        Me.gbIntensity.Name = "gbIntensity"
        Me.gbIntensity.TabStop = False
        '
        'rb100Percent
        '
        resources.ApplyResources(Me.rb100Percent, "rb100Percent")
        Me.rb100Percent.Name = "rb100Percent"
        Me.rb100Percent.UseVisualStyleBackColor = True
        '
        'rb75Percent
        '
        resources.ApplyResources(Me.rb75Percent, "rb75Percent")
        Me.rb75Percent.Name = "rb75Percent"
        Me.rb75Percent.UseVisualStyleBackColor = True
        '
        'rb50Percent
        '
        resources.ApplyResources(Me.rb50Percent, "rb50Percent")
        Me.rb50Percent.Checked = True
        Me.rb50Percent.Name = "rb50Percent"
        Me.rb50Percent.TabStop = True
        Me.rb50Percent.UseVisualStyleBackColor = True
        '
        'rb25Percent
        '
        resources.ApplyResources(Me.rb25Percent, "rb25Percent")
        Me.rb25Percent.Name = "rb25Percent"
        Me.rb25Percent.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.rbScientific)
        Me.GroupBox9.Controls.Add(Me.rbStandard)
        Me.GroupBox9.Controls.Add(Me.updnDecPlacesXfer)
        Me.GroupBox9.Controls.Add(Me.Label25)
        Me.GroupBox9.Controls.Add(Me.Label26)
        Me.GroupBox9.Controls.Add(Me.lblUnit2VMA)
        Me.GroupBox9.Controls.Add(Me.lblVMA2Unit)
        resources.ApplyResources(Me.GroupBox9, "GroupBox9")
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.TabStop = False
        '
        'rbScientific
        '
        resources.ApplyResources(Me.rbScientific, "rbScientific")
        Me.rbScientific.Name = "rbScientific"
        Me.rbScientific.UseVisualStyleBackColor = True
        '
        'rbStandard
        '
        resources.ApplyResources(Me.rbStandard, "rbStandard")
        Me.rbStandard.Checked = True
        Me.rbStandard.Name = "rbStandard"
        Me.rbStandard.TabStop = True
        Me.rbStandard.UseVisualStyleBackColor = True
        '
        'updnDecPlacesXfer
        '
        Me.updnDecPlacesXfer.DataBindings.Add(New System.Windows.Forms.Binding("Value", My.MySettings.Default, "DecPlacesTransfer", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        resources.ApplyResources(Me.updnDecPlacesXfer, "updnDecPlacesXfer")
        Me.updnDecPlacesXfer.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.updnDecPlacesXfer.Name = "updnDecPlacesXfer"
        Me.updnDecPlacesXfer.Value = My.MySettings.Default.DecPlacesTransfer
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.Name = "Label25"
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.Name = "Label26"
        '
        'lblUnit2VMA
        '
        resources.ApplyResources(Me.lblUnit2VMA, "lblUnit2VMA")
        Me.lblUnit2VMA.Name = "lblUnit2VMA"
        '
        'lblVMA2Unit
        '
        resources.ApplyResources(Me.lblVMA2Unit, "lblVMA2Unit")
        Me.lblVMA2Unit.Name = "lblVMA2Unit"
        '
        'gbCalibrate
        '
        Me.gbCalibrate.Controls.Add(Me.pnlCalChoice)
        Me.gbCalibrate.Controls.Add(Me.pnlCalPoints)
        resources.ApplyResources(Me.gbCalibrate, "gbCalibrate")
        Me.gbCalibrate.Name = "gbCalibrate"
        Me.gbCalibrate.TabStop = False
        '
        'pnlCalChoice
        '
        Me.pnlCalChoice.Controls.Add(Me.rbSkipCal)
        Me.pnlCalChoice.Controls.Add(Me.rbOneCal)
        Me.pnlCalChoice.Controls.Add(Me.rbRestoreCal)
        Me.pnlCalChoice.Controls.Add(Me.rbTwoCal)
        resources.ApplyResources(Me.pnlCalChoice, "pnlCalChoice")
        Me.pnlCalChoice.Name = "pnlCalChoice"
        '
        'rbSkipCal
        '
        resources.ApplyResources(Me.rbSkipCal, "rbSkipCal")
        Me.rbSkipCal.Checked = True
        Me.rbSkipCal.Name = "rbSkipCal"
        Me.rbSkipCal.TabStop = True
        Me.rbSkipCal.UseVisualStyleBackColor = True
        '
        'rbOneCal
        '
        resources.ApplyResources(Me.rbOneCal, "rbOneCal")
        Me.rbOneCal.Name = "rbOneCal"
        Me.rbOneCal.UseVisualStyleBackColor = True
        '
        'rbRestoreCal
        '
        resources.ApplyResources(Me.rbRestoreCal, "rbRestoreCal")
        Me.rbRestoreCal.Name = "rbRestoreCal"
        Me.rbRestoreCal.UseVisualStyleBackColor = True
        '
        'rbTwoCal
        '
        resources.ApplyResources(Me.rbTwoCal, "rbTwoCal")
        Me.rbTwoCal.Name = "rbTwoCal"
        Me.rbTwoCal.UseVisualStyleBackColor = True
        '
        'pnlCalPoints
        '
        Me.pnlCalPoints.Controls.Add(Me.lblUnitLCPL)
        Me.pnlCalPoints.Controls.Add(Me.lblUnitHCPL)
        Me.pnlCalPoints.Controls.Add(Me.lblCalPointLowL)
        Me.pnlCalPoints.Controls.Add(Me.lblCalPointHighL)
        Me.pnlCalPoints.Controls.Add(Me.updnLowPoint)
        Me.pnlCalPoints.Controls.Add(Me.updnHighPoint)
        resources.ApplyResources(Me.pnlCalPoints, "pnlCalPoints")
        Me.pnlCalPoints.Name = "pnlCalPoints"
        '
        'lblUnitLCPL
        '
        resources.ApplyResources(Me.lblUnitLCPL, "lblUnitLCPL")
        Me.lblUnitLCPL.Name = "lblUnitLCPL"
        '
        'lblUnitHCPL
        '
        resources.ApplyResources(Me.lblUnitHCPL, "lblUnitHCPL")
        Me.lblUnitHCPL.Name = "lblUnitHCPL"
        '
        'lblCalPointLowL
        '
        resources.ApplyResources(Me.lblCalPointLowL, "lblCalPointLowL")
        Me.lblCalPointLowL.Name = "lblCalPointLowL"
        '
        'lblCalPointHighL
        '
        resources.ApplyResources(Me.lblCalPointHighL, "lblCalPointHighL")
        Me.lblCalPointHighL.Name = "lblCalPointHighL"
        '
        'updnLowPoint
        '
        resources.ApplyResources(Me.updnLowPoint, "updnLowPoint")
        Me.updnLowPoint.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.updnLowPoint.Minimum = New Decimal(New Integer() {999999, 0, 0, -2147483648})
        Me.updnLowPoint.Name = "updnLowPoint"
        '
        'updnHighPoint
        '
        resources.ApplyResources(Me.updnHighPoint, "updnHighPoint")
        Me.updnHighPoint.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.updnHighPoint.Minimum = New Decimal(New Integer() {999999, 0, 0, -2147483648})
        Me.updnHighPoint.Name = "updnHighPoint"
        Me.updnHighPoint.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'lblSerialNumber
        '
        resources.ApplyResources(Me.lblSerialNumber, "lblSerialNumber")
        Me.lblSerialNumber.Name = "lblSerialNumber"
        '
        'lblCustomDescription
        '
        resources.ApplyResources(Me.lblCustomDescription, "lblCustomDescription")
        Me.lblCustomDescription.Name = "lblCustomDescription"
        '
        'CalibrationWizardForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.lblCustomDescription)
        Me.Controls.Add(Me.lblSerialNumber)
        Me.Controls.Add(Me.gbCalibrate)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblTestPort)
        Me.Controls.Add(Me.lblContinue)
        Me.Controls.Add(Me.pnlOptions)
        Me.Controls.Add(Me.ProgressBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgCWiz"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.pnlOptions.ResumeLayout(False)
        Me.gbSensorOptions.ResumeLayout(False)
        Me.gbSensorOptions.PerformLayout()
        Me.gbAlpha.ResumeLayout(False)
        Me.gbAlpha.PerformLayout()
        Me.gbDisplayOptions.ResumeLayout(False)
        Me.gbDisplayOptions.PerformLayout()
        CType(Me.updnDecPlacesLCD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.gbAnalogOutputOptions.ResumeLayout(False)
        Me.gbAnalogOutputOptions.PerformLayout()
        CType(Me.updnCustomFactor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.updnDecPlacesAlarm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updnAADBand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AnalogSetpointLowNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updnAASPHigh, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox10.ResumeLayout(False)
        CType(Me.updnDecPlaces, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SensorHighNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SensorLowNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbRFSettings.ResumeLayout(False)
        Me.gbRFSettings.PerformLayout()
        CType(Me.updnDestAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updnPanId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updnSrcAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updnChannel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBacklight.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.gbIntensity.ResumeLayout(False)
        Me.gbIntensity.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        CType(Me.updnDecPlacesXfer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbCalibrate.ResumeLayout(False)
        Me.pnlCalChoice.ResumeLayout(False)
        Me.pnlCalChoice.PerformLayout()
        Me.pnlCalPoints.ResumeLayout(False)
        CType(Me.updnLowPoint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updnHighPoint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
#End Region
