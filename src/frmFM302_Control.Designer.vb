<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFM302_Control
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series3 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Me.cmbPort = New System.Windows.Forms.ComboBox()
        Me.btnConnect = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tsslVersion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslPE = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblSerial = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblRangeValue = New System.Windows.Forms.Label()
        Me.lblDisplay = New System.Windows.Forms.Label()
        Me.cmbCoupling = New System.Windows.Forms.ComboBox()
        Me.lblCoupling = New System.Windows.Forms.Label()
        Me.lblGain = New System.Windows.Forms.Label()
        Me.cmbGain = New System.Windows.Forms.ComboBox()
        Me.cmbUnit = New System.Windows.Forms.ComboBox()
        Me.lblUnit = New System.Windows.Forms.Label()
        Me.cmbMode = New System.Windows.Forms.ComboBox()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.cmbFilter = New System.Windows.Forms.ComboBox()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.cmbTime = New System.Windows.Forms.ComboBox()
        Me.lblTimeInvalid = New System.Windows.Forms.Label()
        Me.lblFilterInvalid = New System.Windows.Forms.Label()
        Me.chkSound = New System.Windows.Forms.CheckBox()
        Me.chkKeyboard = New System.Windows.Forms.CheckBox()
        Me.lblRefMinMaxValue = New System.Windows.Forms.Label()
        Me.cmbReference = New System.Windows.Forms.ComboBox()
        Me.lblReference = New System.Windows.Forms.Label()
        Me.lblRangeCaption = New System.Windows.Forms.Label()
        Me.lblRefMinMaxCaption = New System.Windows.Forms.Label()
        Me.btnDefault = New System.Windows.Forms.Button()
        Me.OsziChart = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.lblTimeDiv = New System.Windows.Forms.Label()
        Me.btnSaveImage = New System.Windows.Forms.Button()
        Me.sfdImage = New System.Windows.Forms.SaveFileDialog()
        Me.gpbLogging = New System.Windows.Forms.GroupBox()
        Me.lblSeparation = New System.Windows.Forms.Label()
        Me.cmbSeparator = New System.Windows.Forms.ComboBox()
        Me.rbLogContinuous = New System.Windows.Forms.RadioButton()
        Me.rbLogSingle = New System.Windows.Forms.RadioButton()
        Me.gpbSingleLog = New System.Windows.Forms.GroupBox()
        Me.btnLogSingle = New System.Windows.Forms.Button()
        Me.gpbContinuousLog = New System.Windows.Forms.GroupBox()
        Me.pgbLoging = New System.Windows.Forms.ProgressBar()
        Me.lblLogInterval = New System.Windows.Forms.Label()
        Me.chkLogOverload = New System.Windows.Forms.CheckBox()
        Me.lblLogDivider = New System.Windows.Forms.Label()
        Me.nudLogDivider = New System.Windows.Forms.NumericUpDown()
        Me.btnLogStop = New System.Windows.Forms.Button()
        Me.btnLogStart = New System.Windows.Forms.Button()
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.btnClearLog = New System.Windows.Forms.Button()
        Me.btnSaveLog = New System.Windows.Forms.Button()
        Me.sfdLog = New System.Windows.Forms.SaveFileDialog()
        Me.lblZeroInvalid = New System.Windows.Forms.Label()
        Me.cmbZero = New System.Windows.Forms.ComboBox()
        Me.lblZero = New System.Windows.Forms.Label()
        Me.lblZeroSetting = New System.Windows.Forms.Label()
        Me.gpbCompare = New System.Windows.Forms.GroupBox()
        Me.lblLimitLower = New System.Windows.Forms.Label()
        Me.chkShowLimitInOszi = New System.Windows.Forms.CheckBox()
        Me.lblLimitOK = New System.Windows.Forms.Label()
        Me.lblLimitInvalid = New System.Windows.Forms.Label()
        Me.lblLimitHigher = New System.Windows.Forms.Label()
        Me.chkIgnorePolarity = New System.Windows.Forms.CheckBox()
        Me.txtLowerLimit = New System.Windows.Forms.TextBox()
        Me.txtUpperLimit = New System.Windows.Forms.TextBox()
        Me.lblLowerLimit = New System.Windows.Forms.Label()
        Me.lblUpperLimit = New System.Windows.Forms.Label()
        Me.cmbOsziY = New System.Windows.Forms.ComboBox()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.OsziChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbLogging.SuspendLayout()
        Me.gpbSingleLog.SuspendLayout()
        Me.gpbContinuousLog.SuspendLayout()
        CType(Me.nudLogDivider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbCompare.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbPort
        '
        Me.cmbPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPort.FormattingEnabled = True
        Me.cmbPort.Location = New System.Drawing.Point(12, 12)
        Me.cmbPort.Name = "cmbPort"
        Me.cmbPort.Size = New System.Drawing.Size(121, 21)
        Me.cmbPort.Sorted = True
        Me.cmbPort.TabIndex = 0
        '
        'btnConnect
        '
        Me.btnConnect.Location = New System.Drawing.Point(139, 12)
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.Size = New System.Drawing.Size(75, 23)
        Me.btnConnect.TabIndex = 1
        Me.btnConnect.Text = "connect"
        Me.btnConnect.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslVersion, Me.tsslPE})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 672)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1105, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tsslVersion
        '
        Me.tsslVersion.Name = "tsslVersion"
        Me.tsslVersion.Size = New System.Drawing.Size(40, 17)
        Me.tsslVersion.Text = "0.0.0.0"
        '
        'tsslPE
        '
        Me.tsslPE.Name = "tsslPE"
        Me.tsslPE.Size = New System.Drawing.Size(1050, 17)
        Me.tsslPE.Spring = True
        Me.tsslPE.Text = "MelveMex"
        Me.tsslPE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSerial
        '
        Me.lblSerial.AutoSize = True
        Me.lblSerial.Location = New System.Drawing.Point(230, 125)
        Me.lblSerial.Name = "lblSerial"
        Me.lblSerial.Size = New System.Drawing.Size(72, 13)
        Me.lblSerial.TabIndex = 4
        Me.lblSerial.Text = "serial number:"
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(230, 140)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(86, 13)
        Me.lblVersion.TabIndex = 5
        Me.lblVersion.Text = "firmware version:"
        '
        'lblRangeValue
        '
        Me.lblRangeValue.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblRangeValue.Font = New System.Drawing.Font("Courier New", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRangeValue.Location = New System.Drawing.Point(330, 82)
        Me.lblRangeValue.Name = "lblRangeValue"
        Me.lblRangeValue.Size = New System.Drawing.Size(200, 35)
        Me.lblRangeValue.TabIndex = 6
        Me.lblRangeValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDisplay
        '
        Me.lblDisplay.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblDisplay.Font = New System.Drawing.Font("Courier New", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisplay.Location = New System.Drawing.Point(230, 12)
        Me.lblDisplay.Name = "lblDisplay"
        Me.lblDisplay.Size = New System.Drawing.Size(300, 35)
        Me.lblDisplay.TabIndex = 7
        Me.lblDisplay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbCoupling
        '
        Me.cmbCoupling.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCoupling.Enabled = False
        Me.cmbCoupling.FormattingEnabled = True
        Me.cmbCoupling.Items.AddRange(New Object() {"DC", "AC"})
        Me.cmbCoupling.Location = New System.Drawing.Point(76, 122)
        Me.cmbCoupling.Name = "cmbCoupling"
        Me.cmbCoupling.Size = New System.Drawing.Size(121, 21)
        Me.cmbCoupling.TabIndex = 4
        '
        'lblCoupling
        '
        Me.lblCoupling.AutoSize = True
        Me.lblCoupling.Location = New System.Drawing.Point(9, 125)
        Me.lblCoupling.Name = "lblCoupling"
        Me.lblCoupling.Size = New System.Drawing.Size(47, 13)
        Me.lblCoupling.TabIndex = 11
        Me.lblCoupling.Text = "coupling"
        '
        'lblGain
        '
        Me.lblGain.AutoSize = True
        Me.lblGain.Location = New System.Drawing.Point(9, 152)
        Me.lblGain.Name = "lblGain"
        Me.lblGain.Size = New System.Drawing.Size(27, 13)
        Me.lblGain.TabIndex = 12
        Me.lblGain.Text = "gain"
        '
        'cmbGain
        '
        Me.cmbGain.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGain.Enabled = False
        Me.cmbGain.FormattingEnabled = True
        Me.cmbGain.Items.AddRange(New Object() {"x1", "x10", "x100"})
        Me.cmbGain.Location = New System.Drawing.Point(76, 149)
        Me.cmbGain.Name = "cmbGain"
        Me.cmbGain.Size = New System.Drawing.Size(121, 21)
        Me.cmbGain.TabIndex = 5
        '
        'cmbUnit
        '
        Me.cmbUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUnit.Enabled = False
        Me.cmbUnit.FormattingEnabled = True
        Me.cmbUnit.Location = New System.Drawing.Point(76, 176)
        Me.cmbUnit.Name = "cmbUnit"
        Me.cmbUnit.Size = New System.Drawing.Size(121, 21)
        Me.cmbUnit.TabIndex = 6
        '
        'lblUnit
        '
        Me.lblUnit.AutoSize = True
        Me.lblUnit.Location = New System.Drawing.Point(9, 179)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(24, 13)
        Me.lblUnit.TabIndex = 14
        Me.lblUnit.Text = "unit"
        '
        'cmbMode
        '
        Me.cmbMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMode.Enabled = False
        Me.cmbMode.FormattingEnabled = True
        Me.cmbMode.Location = New System.Drawing.Point(76, 203)
        Me.cmbMode.Name = "cmbMode"
        Me.cmbMode.Size = New System.Drawing.Size(121, 21)
        Me.cmbMode.TabIndex = 7
        '
        'lblMode
        '
        Me.lblMode.AutoSize = True
        Me.lblMode.Location = New System.Drawing.Point(9, 206)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(33, 13)
        Me.lblMode.TabIndex = 16
        Me.lblMode.Text = "mode"
        '
        'lblTime
        '
        Me.lblTime.AutoSize = True
        Me.lblTime.Location = New System.Drawing.Point(9, 233)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(48, 13)
        Me.lblTime.TabIndex = 18
        Me.lblTime.Text = "time (ms)"
        '
        'cmbFilter
        '
        Me.cmbFilter.Enabled = False
        Me.cmbFilter.FormattingEnabled = True
        Me.cmbFilter.Items.AddRange(New Object() {"1", "2", "4", "8", "16", "32"})
        Me.cmbFilter.Location = New System.Drawing.Point(76, 257)
        Me.cmbFilter.Name = "cmbFilter"
        Me.cmbFilter.Size = New System.Drawing.Size(121, 21)
        Me.cmbFilter.TabIndex = 10
        '
        'lblFilter
        '
        Me.lblFilter.AutoSize = True
        Me.lblFilter.Location = New System.Drawing.Point(9, 260)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(26, 13)
        Me.lblFilter.TabIndex = 20
        Me.lblFilter.Text = "filter"
        '
        'cmbTime
        '
        Me.cmbTime.Enabled = False
        Me.cmbTime.FormattingEnabled = True
        Me.cmbTime.Items.AddRange(New Object() {"100", "200", "500", "1000", "2000", "5000"})
        Me.cmbTime.Location = New System.Drawing.Point(76, 230)
        Me.cmbTime.Name = "cmbTime"
        Me.cmbTime.Size = New System.Drawing.Size(121, 21)
        Me.cmbTime.TabIndex = 9
        '
        'lblTimeInvalid
        '
        Me.lblTimeInvalid.AutoSize = True
        Me.lblTimeInvalid.ForeColor = System.Drawing.Color.Red
        Me.lblTimeInvalid.Location = New System.Drawing.Point(203, 233)
        Me.lblTimeInvalid.Name = "lblTimeInvalid"
        Me.lblTimeInvalid.Size = New System.Drawing.Size(66, 13)
        Me.lblTimeInvalid.TabIndex = 23
        Me.lblTimeInvalid.Text = "value invalid"
        Me.lblTimeInvalid.Visible = False
        '
        'lblFilterInvalid
        '
        Me.lblFilterInvalid.AutoSize = True
        Me.lblFilterInvalid.ForeColor = System.Drawing.Color.Red
        Me.lblFilterInvalid.Location = New System.Drawing.Point(203, 260)
        Me.lblFilterInvalid.Name = "lblFilterInvalid"
        Me.lblFilterInvalid.Size = New System.Drawing.Size(66, 13)
        Me.lblFilterInvalid.TabIndex = 24
        Me.lblFilterInvalid.Text = "value invalid"
        Me.lblFilterInvalid.Visible = False
        '
        'chkSound
        '
        Me.chkSound.AutoSize = True
        Me.chkSound.Enabled = False
        Me.chkSound.Location = New System.Drawing.Point(76, 93)
        Me.chkSound.Name = "chkSound"
        Me.chkSound.Size = New System.Drawing.Size(55, 17)
        Me.chkSound.TabIndex = 3
        Me.chkSound.Text = "sound"
        Me.chkSound.UseVisualStyleBackColor = True
        '
        'chkKeyboard
        '
        Me.chkKeyboard.AutoSize = True
        Me.chkKeyboard.Enabled = False
        Me.chkKeyboard.Location = New System.Drawing.Point(76, 65)
        Me.chkKeyboard.Name = "chkKeyboard"
        Me.chkKeyboard.Size = New System.Drawing.Size(70, 17)
        Me.chkKeyboard.TabIndex = 2
        Me.chkKeyboard.Text = "keyboard"
        Me.chkKeyboard.UseVisualStyleBackColor = True
        '
        'lblRefMinMaxValue
        '
        Me.lblRefMinMaxValue.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblRefMinMaxValue.Font = New System.Drawing.Font("Courier New", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRefMinMaxValue.Location = New System.Drawing.Point(330, 47)
        Me.lblRefMinMaxValue.Name = "lblRefMinMaxValue"
        Me.lblRefMinMaxValue.Size = New System.Drawing.Size(200, 35)
        Me.lblRefMinMaxValue.TabIndex = 27
        Me.lblRefMinMaxValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbReference
        '
        Me.cmbReference.Enabled = False
        Me.cmbReference.FormattingEnabled = True
        Me.cmbReference.Items.AddRange(New Object() {"0.5", "1", "5", "10", "100", "1000", "10000"})
        Me.cmbReference.Location = New System.Drawing.Point(261, 203)
        Me.cmbReference.Name = "cmbReference"
        Me.cmbReference.Size = New System.Drawing.Size(121, 21)
        Me.cmbReference.TabIndex = 8
        '
        'lblReference
        '
        Me.lblReference.AutoSize = True
        Me.lblReference.Location = New System.Drawing.Point(203, 206)
        Me.lblReference.Name = "lblReference"
        Me.lblReference.Size = New System.Drawing.Size(52, 13)
        Me.lblReference.TabIndex = 28
        Me.lblReference.Text = "reference"
        '
        'lblRangeCaption
        '
        Me.lblRangeCaption.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblRangeCaption.Font = New System.Drawing.Font("Courier New", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRangeCaption.Location = New System.Drawing.Point(230, 82)
        Me.lblRangeCaption.Name = "lblRangeCaption"
        Me.lblRangeCaption.Size = New System.Drawing.Size(100, 35)
        Me.lblRangeCaption.TabIndex = 30
        Me.lblRangeCaption.Text = "range"
        Me.lblRangeCaption.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRefMinMaxCaption
        '
        Me.lblRefMinMaxCaption.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblRefMinMaxCaption.Font = New System.Drawing.Font("Courier New", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRefMinMaxCaption.Location = New System.Drawing.Point(230, 47)
        Me.lblRefMinMaxCaption.Name = "lblRefMinMaxCaption"
        Me.lblRefMinMaxCaption.Size = New System.Drawing.Size(100, 35)
        Me.lblRefMinMaxCaption.TabIndex = 31
        Me.lblRefMinMaxCaption.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnDefault
        '
        Me.btnDefault.Enabled = False
        Me.btnDefault.Location = New System.Drawing.Point(76, 312)
        Me.btnDefault.Name = "btnDefault"
        Me.btnDefault.Size = New System.Drawing.Size(121, 23)
        Me.btnDefault.TabIndex = 12
        Me.btnDefault.Text = "restore default"
        Me.btnDefault.UseVisualStyleBackColor = True
        '
        'OsziChart
        '
        Me.OsziChart.BackColor = System.Drawing.SystemColors.Control
        Me.OsziChart.BackImageTransparentColor = System.Drawing.Color.White
        ChartArea1.AxisX.Interval = 10.0R
        ChartArea1.AxisX.IsMarginVisible = False
        ChartArea1.AxisX.LabelStyle.Enabled = False
        ChartArea1.AxisX.LabelStyle.Format = "mm:ss"
        ChartArea1.AxisX.LineColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        ChartArea1.AxisX.MajorGrid.LineColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        ChartArea1.AxisX.MajorTickMark.Enabled = False
        ChartArea1.AxisX.Maximum = 101.0R
        ChartArea1.AxisX.Minimum = 1.0R
        ChartArea1.AxisY.LineColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        ChartArea1.AxisY.MajorGrid.LineColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        ChartArea1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        ChartArea1.Name = "OsziChartArea"
        Me.OsziChart.ChartAreas.Add(ChartArea1)
        Me.OsziChart.Location = New System.Drawing.Point(0, 341)
        Me.OsziChart.Name = "OsziChart"
        Series1.ChartArea = "OsziChartArea"
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series1.Color = System.Drawing.Color.Lime
        Series1.CustomProperties = "EmptyPointValue=Zero"
        Series1.Name = "OsziSeries"
        Series1.XValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.Int32
        Series2.BorderDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dash
        Series2.ChartArea = "OsziChartArea"
        Series2.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series2.Color = System.Drawing.Color.Magenta
        Series2.Name = "UpperLimit"
        Series2.XValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.Int32
        Series3.ChartArea = "OsziChartArea"
        Series3.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series3.Color = System.Drawing.Color.Cyan
        Series3.Name = "LowerLimit"
        Series3.XValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.Int32
        Me.OsziChart.Series.Add(Series1)
        Me.OsziChart.Series.Add(Series2)
        Me.OsziChart.Series.Add(Series3)
        Me.OsziChart.Size = New System.Drawing.Size(507, 300)
        Me.OsziChart.TabIndex = 33
        Me.OsziChart.Text = "OsziChart"
        '
        'lblTimeDiv
        '
        Me.lblTimeDiv.AutoSize = True
        Me.lblTimeDiv.Location = New System.Drawing.Point(269, 644)
        Me.lblTimeDiv.Name = "lblTimeDiv"
        Me.lblTimeDiv.Size = New System.Drawing.Size(0, 13)
        Me.lblTimeDiv.TabIndex = 34
        '
        'btnSaveImage
        '
        Me.btnSaveImage.Location = New System.Drawing.Point(417, 634)
        Me.btnSaveImage.Name = "btnSaveImage"
        Me.btnSaveImage.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveImage.TabIndex = 14
        Me.btnSaveImage.Text = "save image"
        Me.btnSaveImage.UseVisualStyleBackColor = True
        '
        'sfdImage
        '
        Me.sfdImage.Title = "save image"
        '
        'gpbLogging
        '
        Me.gpbLogging.Controls.Add(Me.lblSeparation)
        Me.gpbLogging.Controls.Add(Me.cmbSeparator)
        Me.gpbLogging.Controls.Add(Me.rbLogContinuous)
        Me.gpbLogging.Controls.Add(Me.rbLogSingle)
        Me.gpbLogging.Enabled = False
        Me.gpbLogging.Location = New System.Drawing.Point(557, 12)
        Me.gpbLogging.Name = "gpbLogging"
        Me.gpbLogging.Size = New System.Drawing.Size(200, 99)
        Me.gpbLogging.TabIndex = 15
        Me.gpbLogging.TabStop = False
        Me.gpbLogging.Text = "logging"
        '
        'lblSeparation
        '
        Me.lblSeparation.AutoSize = True
        Me.lblSeparation.Location = New System.Drawing.Point(13, 47)
        Me.lblSeparation.Name = "lblSeparation"
        Me.lblSeparation.Size = New System.Drawing.Size(83, 13)
        Me.lblSeparation.TabIndex = 47
        Me.lblSeparation.Text = "separator format"
        '
        'cmbSeparator
        '
        Me.cmbSeparator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSeparator.FormattingEnabled = True
        Me.cmbSeparator.Items.AddRange(New Object() {"block "","" decimal "".""", "block "";"" decimal "","""})
        Me.cmbSeparator.Location = New System.Drawing.Point(16, 63)
        Me.cmbSeparator.Name = "cmbSeparator"
        Me.cmbSeparator.Size = New System.Drawing.Size(132, 21)
        Me.cmbSeparator.TabIndex = 2
        '
        'rbLogContinuous
        '
        Me.rbLogContinuous.AutoSize = True
        Me.rbLogContinuous.Checked = True
        Me.rbLogContinuous.Location = New System.Drawing.Point(74, 19)
        Me.rbLogContinuous.Name = "rbLogContinuous"
        Me.rbLogContinuous.Size = New System.Drawing.Size(77, 17)
        Me.rbLogContinuous.TabIndex = 1
        Me.rbLogContinuous.TabStop = True
        Me.rbLogContinuous.Text = "continuous"
        Me.rbLogContinuous.UseVisualStyleBackColor = True
        '
        'rbLogSingle
        '
        Me.rbLogSingle.AutoSize = True
        Me.rbLogSingle.Location = New System.Drawing.Point(16, 19)
        Me.rbLogSingle.Name = "rbLogSingle"
        Me.rbLogSingle.Size = New System.Drawing.Size(52, 17)
        Me.rbLogSingle.TabIndex = 0
        Me.rbLogSingle.Text = "single"
        Me.rbLogSingle.UseVisualStyleBackColor = True
        '
        'gpbSingleLog
        '
        Me.gpbSingleLog.Controls.Add(Me.btnLogSingle)
        Me.gpbSingleLog.Enabled = False
        Me.gpbSingleLog.Location = New System.Drawing.Point(557, 117)
        Me.gpbSingleLog.Name = "gpbSingleLog"
        Me.gpbSingleLog.Size = New System.Drawing.Size(200, 62)
        Me.gpbSingleLog.TabIndex = 16
        Me.gpbSingleLog.TabStop = False
        Me.gpbSingleLog.Text = "single value logging"
        '
        'btnLogSingle
        '
        Me.btnLogSingle.Location = New System.Drawing.Point(63, 24)
        Me.btnLogSingle.Name = "btnLogSingle"
        Me.btnLogSingle.Size = New System.Drawing.Size(75, 23)
        Me.btnLogSingle.TabIndex = 0
        Me.btnLogSingle.Text = "log value"
        Me.btnLogSingle.UseVisualStyleBackColor = True
        '
        'gpbContinuousLog
        '
        Me.gpbContinuousLog.Controls.Add(Me.pgbLoging)
        Me.gpbContinuousLog.Controls.Add(Me.lblLogInterval)
        Me.gpbContinuousLog.Controls.Add(Me.chkLogOverload)
        Me.gpbContinuousLog.Controls.Add(Me.lblLogDivider)
        Me.gpbContinuousLog.Controls.Add(Me.nudLogDivider)
        Me.gpbContinuousLog.Controls.Add(Me.btnLogStop)
        Me.gpbContinuousLog.Controls.Add(Me.btnLogStart)
        Me.gpbContinuousLog.Enabled = False
        Me.gpbContinuousLog.Location = New System.Drawing.Point(557, 185)
        Me.gpbContinuousLog.Name = "gpbContinuousLog"
        Me.gpbContinuousLog.Size = New System.Drawing.Size(200, 162)
        Me.gpbContinuousLog.TabIndex = 17
        Me.gpbContinuousLog.TabStop = False
        Me.gpbContinuousLog.Text = "continuous value logging"
        '
        'pgbLoging
        '
        Me.pgbLoging.Location = New System.Drawing.Point(16, 127)
        Me.pgbLoging.Name = "pgbLoging"
        Me.pgbLoging.Size = New System.Drawing.Size(164, 21)
        Me.pgbLoging.Step = 1
        Me.pgbLoging.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pgbLoging.TabIndex = 44
        '
        'lblLogInterval
        '
        Me.lblLogInterval.AutoSize = True
        Me.lblLogInterval.Location = New System.Drawing.Point(13, 44)
        Me.lblLogInterval.Name = "lblLogInterval"
        Me.lblLogInterval.Size = New System.Drawing.Size(67, 13)
        Me.lblLogInterval.TabIndex = 43
        Me.lblLogInterval.Text = "log every ? s"
        Me.lblLogInterval.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkLogOverload
        '
        Me.chkLogOverload.AutoSize = True
        Me.chkLogOverload.Checked = True
        Me.chkLogOverload.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLogOverload.Location = New System.Drawing.Point(16, 70)
        Me.chkLogOverload.Name = "chkLogOverload"
        Me.chkLogOverload.Size = New System.Drawing.Size(84, 17)
        Me.chkLogOverload.TabIndex = 1
        Me.chkLogOverload.Text = "log overload"
        Me.chkLogOverload.UseVisualStyleBackColor = True
        '
        'lblLogDivider
        '
        Me.lblLogDivider.AutoSize = True
        Me.lblLogDivider.Location = New System.Drawing.Point(13, 20)
        Me.lblLogDivider.Name = "lblLogDivider"
        Me.lblLogDivider.Size = New System.Drawing.Size(106, 13)
        Me.lblLogDivider.TabIndex = 4
        Me.lblLogDivider.Text = "log only 1 of x values"
        '
        'nudLogDivider
        '
        Me.nudLogDivider.Location = New System.Drawing.Point(125, 18)
        Me.nudLogDivider.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudLogDivider.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudLogDivider.Name = "nudLogDivider"
        Me.nudLogDivider.Size = New System.Drawing.Size(69, 20)
        Me.nudLogDivider.TabIndex = 0
        Me.nudLogDivider.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudLogDivider.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'btnLogStop
        '
        Me.btnLogStop.Enabled = False
        Me.btnLogStop.Location = New System.Drawing.Point(105, 96)
        Me.btnLogStop.Name = "btnLogStop"
        Me.btnLogStop.Size = New System.Drawing.Size(75, 23)
        Me.btnLogStop.TabIndex = 3
        Me.btnLogStop.Text = "stop"
        Me.btnLogStop.UseVisualStyleBackColor = True
        '
        'btnLogStart
        '
        Me.btnLogStart.Location = New System.Drawing.Point(16, 98)
        Me.btnLogStart.Name = "btnLogStart"
        Me.btnLogStart.Size = New System.Drawing.Size(75, 23)
        Me.btnLogStart.TabIndex = 2
        Me.btnLogStart.Text = "start"
        Me.btnLogStart.UseVisualStyleBackColor = True
        '
        'txtLog
        '
        Me.txtLog.BackColor = System.Drawing.SystemColors.Window
        Me.txtLog.Location = New System.Drawing.Point(772, 14)
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.txtLog.Size = New System.Drawing.Size(315, 269)
        Me.txtLog.TabIndex = 20
        Me.txtLog.Tag = ""
        '
        'btnClearLog
        '
        Me.btnClearLog.Enabled = False
        Me.btnClearLog.Location = New System.Drawing.Point(772, 293)
        Me.btnClearLog.Name = "btnClearLog"
        Me.btnClearLog.Size = New System.Drawing.Size(75, 23)
        Me.btnClearLog.TabIndex = 19
        Me.btnClearLog.Text = "clear log"
        Me.btnClearLog.UseVisualStyleBackColor = True
        '
        'btnSaveLog
        '
        Me.btnSaveLog.Location = New System.Drawing.Point(897, 293)
        Me.btnSaveLog.Name = "btnSaveLog"
        Me.btnSaveLog.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveLog.TabIndex = 18
        Me.btnSaveLog.Text = "save log"
        Me.btnSaveLog.UseVisualStyleBackColor = True
        '
        'sfdLog
        '
        Me.sfdLog.DefaultExt = "log"
        Me.sfdLog.Filter = "log file (*.log)|*.log|all files (*.*)|*.*"
        Me.sfdLog.Title = "save log file"
        '
        'lblZeroInvalid
        '
        Me.lblZeroInvalid.AutoSize = True
        Me.lblZeroInvalid.ForeColor = System.Drawing.Color.Red
        Me.lblZeroInvalid.Location = New System.Drawing.Point(203, 287)
        Me.lblZeroInvalid.Name = "lblZeroInvalid"
        Me.lblZeroInvalid.Size = New System.Drawing.Size(66, 13)
        Me.lblZeroInvalid.TabIndex = 44
        Me.lblZeroInvalid.Text = "value invalid"
        Me.lblZeroInvalid.Visible = False
        '
        'cmbZero
        '
        Me.cmbZero.Enabled = False
        Me.cmbZero.FormattingEnabled = True
        Me.cmbZero.Items.AddRange(New Object() {"auto", "-10000", "-1000", "-100", "0", "100", "1000", "10000"})
        Me.cmbZero.Location = New System.Drawing.Point(76, 284)
        Me.cmbZero.Name = "cmbZero"
        Me.cmbZero.Size = New System.Drawing.Size(121, 21)
        Me.cmbZero.TabIndex = 11
        '
        'lblZero
        '
        Me.lblZero.AutoSize = True
        Me.lblZero.Location = New System.Drawing.Point(9, 287)
        Me.lblZero.Name = "lblZero"
        Me.lblZero.Size = New System.Drawing.Size(27, 13)
        Me.lblZero.TabIndex = 42
        Me.lblZero.Text = "zero"
        '
        'lblZeroSetting
        '
        Me.lblZeroSetting.AutoSize = True
        Me.lblZeroSetting.ForeColor = System.Drawing.Color.ForestGreen
        Me.lblZeroSetting.Location = New System.Drawing.Point(203, 287)
        Me.lblZeroSetting.Name = "lblZeroSetting"
        Me.lblZeroSetting.Size = New System.Drawing.Size(61, 13)
        Me.lblZeroSetting.TabIndex = 45
        Me.lblZeroSetting.Text = "setting zero"
        Me.lblZeroSetting.Visible = False
        '
        'gpbCompare
        '
        Me.gpbCompare.Controls.Add(Me.lblLimitLower)
        Me.gpbCompare.Controls.Add(Me.chkShowLimitInOszi)
        Me.gpbCompare.Controls.Add(Me.lblLimitOK)
        Me.gpbCompare.Controls.Add(Me.lblLimitInvalid)
        Me.gpbCompare.Controls.Add(Me.lblLimitHigher)
        Me.gpbCompare.Controls.Add(Me.chkIgnorePolarity)
        Me.gpbCompare.Controls.Add(Me.txtLowerLimit)
        Me.gpbCompare.Controls.Add(Me.txtUpperLimit)
        Me.gpbCompare.Controls.Add(Me.lblLowerLimit)
        Me.gpbCompare.Controls.Add(Me.lblUpperLimit)
        Me.gpbCompare.Location = New System.Drawing.Point(557, 363)
        Me.gpbCompare.Name = "gpbCompare"
        Me.gpbCompare.Size = New System.Drawing.Size(200, 278)
        Me.gpbCompare.TabIndex = 21
        Me.gpbCompare.TabStop = False
        Me.gpbCompare.Text = "limit compare"
        '
        'lblLimitLower
        '
        Me.lblLimitLower.BackColor = System.Drawing.Color.DarkRed
        Me.lblLimitLower.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLimitLower.Location = New System.Drawing.Point(12, 230)
        Me.lblLimitLower.Name = "lblLimitLower"
        Me.lblLimitLower.Size = New System.Drawing.Size(120, 35)
        Me.lblLimitLower.TabIndex = 49
        Me.lblLimitLower.Text = "to low"
        Me.lblLimitLower.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkShowLimitInOszi
        '
        Me.chkShowLimitInOszi.AutoSize = True
        Me.chkShowLimitInOszi.Enabled = False
        Me.chkShowLimitInOszi.Location = New System.Drawing.Point(14, 105)
        Me.chkShowLimitInOszi.Name = "chkShowLimitInOszi"
        Me.chkShowLimitInOszi.Size = New System.Drawing.Size(92, 17)
        Me.chkShowLimitInOszi.TabIndex = 3
        Me.chkShowLimitInOszi.Text = "show in graph"
        Me.chkShowLimitInOszi.UseVisualStyleBackColor = True
        '
        'lblLimitOK
        '
        Me.lblLimitOK.BackColor = System.Drawing.Color.DarkGreen
        Me.lblLimitOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLimitOK.Location = New System.Drawing.Point(12, 184)
        Me.lblLimitOK.Name = "lblLimitOK"
        Me.lblLimitOK.Size = New System.Drawing.Size(120, 35)
        Me.lblLimitOK.TabIndex = 48
        Me.lblLimitOK.Text = "OK"
        Me.lblLimitOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLimitInvalid
        '
        Me.lblLimitInvalid.AutoSize = True
        Me.lblLimitInvalid.ForeColor = System.Drawing.Color.Red
        Me.lblLimitInvalid.Location = New System.Drawing.Point(11, 67)
        Me.lblLimitInvalid.Name = "lblLimitInvalid"
        Me.lblLimitInvalid.Size = New System.Drawing.Size(168, 13)
        Me.lblLimitInvalid.TabIndex = 6
        Me.lblLimitInvalid.Text = "lower limit is higher than upper limit"
        Me.lblLimitInvalid.Visible = False
        '
        'lblLimitHigher
        '
        Me.lblLimitHigher.BackColor = System.Drawing.Color.DarkRed
        Me.lblLimitHigher.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLimitHigher.Location = New System.Drawing.Point(12, 140)
        Me.lblLimitHigher.Name = "lblLimitHigher"
        Me.lblLimitHigher.Size = New System.Drawing.Size(120, 35)
        Me.lblLimitHigher.TabIndex = 47
        Me.lblLimitHigher.Text = "to high"
        Me.lblLimitHigher.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkIgnorePolarity
        '
        Me.chkIgnorePolarity.AutoSize = True
        Me.chkIgnorePolarity.Enabled = False
        Me.chkIgnorePolarity.Location = New System.Drawing.Point(14, 83)
        Me.chkIgnorePolarity.Name = "chkIgnorePolarity"
        Me.chkIgnorePolarity.Size = New System.Drawing.Size(91, 17)
        Me.chkIgnorePolarity.TabIndex = 2
        Me.chkIgnorePolarity.Text = "ignore polarity"
        Me.chkIgnorePolarity.UseVisualStyleBackColor = True
        '
        'txtLowerLimit
        '
        Me.txtLowerLimit.Enabled = False
        Me.txtLowerLimit.Location = New System.Drawing.Point(89, 44)
        Me.txtLowerLimit.Name = "txtLowerLimit"
        Me.txtLowerLimit.Size = New System.Drawing.Size(105, 20)
        Me.txtLowerLimit.TabIndex = 1
        Me.txtLowerLimit.Text = "0"
        '
        'txtUpperLimit
        '
        Me.txtUpperLimit.Enabled = False
        Me.txtUpperLimit.Location = New System.Drawing.Point(89, 18)
        Me.txtUpperLimit.Name = "txtUpperLimit"
        Me.txtUpperLimit.Size = New System.Drawing.Size(105, 20)
        Me.txtUpperLimit.TabIndex = 0
        Me.txtUpperLimit.Text = "0"
        '
        'lblLowerLimit
        '
        Me.lblLowerLimit.AutoSize = True
        Me.lblLowerLimit.Location = New System.Drawing.Point(11, 47)
        Me.lblLowerLimit.Name = "lblLowerLimit"
        Me.lblLowerLimit.Size = New System.Drawing.Size(52, 13)
        Me.lblLowerLimit.TabIndex = 1
        Me.lblLowerLimit.Text = "lower limit"
        '
        'lblUpperLimit
        '
        Me.lblUpperLimit.AutoSize = True
        Me.lblUpperLimit.Location = New System.Drawing.Point(11, 21)
        Me.lblUpperLimit.Name = "lblUpperLimit"
        Me.lblUpperLimit.Size = New System.Drawing.Size(54, 13)
        Me.lblUpperLimit.TabIndex = 0
        Me.lblUpperLimit.Text = "upper limit"
        '
        'cmbOsziY
        '
        Me.cmbOsziY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOsziY.Enabled = False
        Me.cmbOsziY.FormattingEnabled = True
        Me.cmbOsziY.Items.AddRange(New Object() {"x1", "x10", "x100", "x1000"})
        Me.cmbOsziY.Location = New System.Drawing.Point(38, 636)
        Me.cmbOsziY.Name = "cmbOsziY"
        Me.cmbOsziY.Size = New System.Drawing.Size(60, 21)
        Me.cmbOsziY.TabIndex = 13
        '
        'frmFM302_Control
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1105, 694)
        Me.Controls.Add(Me.cmbOsziY)
        Me.Controls.Add(Me.gpbCompare)
        Me.Controls.Add(Me.lblZeroSetting)
        Me.Controls.Add(Me.lblZeroInvalid)
        Me.Controls.Add(Me.cmbZero)
        Me.Controls.Add(Me.lblZero)
        Me.Controls.Add(Me.btnSaveLog)
        Me.Controls.Add(Me.btnClearLog)
        Me.Controls.Add(Me.txtLog)
        Me.Controls.Add(Me.gpbContinuousLog)
        Me.Controls.Add(Me.gpbSingleLog)
        Me.Controls.Add(Me.gpbLogging)
        Me.Controls.Add(Me.btnSaveImage)
        Me.Controls.Add(Me.lblTimeDiv)
        Me.Controls.Add(Me.OsziChart)
        Me.Controls.Add(Me.btnDefault)
        Me.Controls.Add(Me.lblRefMinMaxCaption)
        Me.Controls.Add(Me.lblRangeCaption)
        Me.Controls.Add(Me.cmbReference)
        Me.Controls.Add(Me.lblReference)
        Me.Controls.Add(Me.lblRefMinMaxValue)
        Me.Controls.Add(Me.chkKeyboard)
        Me.Controls.Add(Me.chkSound)
        Me.Controls.Add(Me.lblFilterInvalid)
        Me.Controls.Add(Me.lblTimeInvalid)
        Me.Controls.Add(Me.cmbTime)
        Me.Controls.Add(Me.cmbFilter)
        Me.Controls.Add(Me.lblFilter)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.cmbMode)
        Me.Controls.Add(Me.lblMode)
        Me.Controls.Add(Me.cmbUnit)
        Me.Controls.Add(Me.lblUnit)
        Me.Controls.Add(Me.cmbGain)
        Me.Controls.Add(Me.lblGain)
        Me.Controls.Add(Me.lblCoupling)
        Me.Controls.Add(Me.cmbCoupling)
        Me.Controls.Add(Me.lblDisplay)
        Me.Controls.Add(Me.lblRangeValue)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblSerial)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnConnect)
        Me.Controls.Add(Me.cmbPort)
        Me.Name = "frmFM302_Control"
        Me.Text = "FM 302 Control"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.OsziChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbLogging.ResumeLayout(False)
        Me.gpbLogging.PerformLayout()
        Me.gpbSingleLog.ResumeLayout(False)
        Me.gpbContinuousLog.ResumeLayout(False)
        Me.gpbContinuousLog.PerformLayout()
        CType(Me.nudLogDivider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbCompare.ResumeLayout(False)
        Me.gpbCompare.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbPort As System.Windows.Forms.ComboBox
    Friend WithEvents btnConnect As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslVersion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslPE As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblSerial As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblRangeValue As System.Windows.Forms.Label
    Friend WithEvents lblDisplay As System.Windows.Forms.Label
    Friend WithEvents cmbCoupling As System.Windows.Forms.ComboBox
    Friend WithEvents lblCoupling As System.Windows.Forms.Label
    Friend WithEvents lblGain As System.Windows.Forms.Label
    Friend WithEvents cmbGain As System.Windows.Forms.ComboBox
    Friend WithEvents cmbUnit As System.Windows.Forms.ComboBox
    Friend WithEvents lblUnit As System.Windows.Forms.Label
    Friend WithEvents cmbMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents cmbFilter As System.Windows.Forms.ComboBox
    Friend WithEvents lblFilter As System.Windows.Forms.Label
    Friend WithEvents cmbTime As System.Windows.Forms.ComboBox
    Friend WithEvents lblTimeInvalid As System.Windows.Forms.Label
    Friend WithEvents lblFilterInvalid As System.Windows.Forms.Label
    Friend WithEvents chkSound As System.Windows.Forms.CheckBox
    Friend WithEvents chkKeyboard As System.Windows.Forms.CheckBox
    Friend WithEvents lblRefMinMaxValue As System.Windows.Forms.Label
    Friend WithEvents cmbReference As System.Windows.Forms.ComboBox
    Friend WithEvents lblReference As System.Windows.Forms.Label
    Friend WithEvents lblRangeCaption As System.Windows.Forms.Label
    Friend WithEvents lblRefMinMaxCaption As System.Windows.Forms.Label
    Friend WithEvents btnDefault As System.Windows.Forms.Button
    Friend WithEvents OsziChart As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents lblTimeDiv As System.Windows.Forms.Label
    Friend WithEvents btnSaveImage As System.Windows.Forms.Button
    Friend WithEvents sfdImage As System.Windows.Forms.SaveFileDialog
    Friend WithEvents gpbLogging As System.Windows.Forms.GroupBox
    Friend WithEvents rbLogContinuous As System.Windows.Forms.RadioButton
    Friend WithEvents rbLogSingle As System.Windows.Forms.RadioButton
    Friend WithEvents gpbSingleLog As System.Windows.Forms.GroupBox
    Friend WithEvents btnLogSingle As System.Windows.Forms.Button
    Friend WithEvents gpbContinuousLog As System.Windows.Forms.GroupBox
    Friend WithEvents btnLogStop As System.Windows.Forms.Button
    Friend WithEvents btnLogStart As System.Windows.Forms.Button
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents btnClearLog As System.Windows.Forms.Button
    Friend WithEvents btnSaveLog As System.Windows.Forms.Button
    Friend WithEvents sfdLog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lblLogDivider As System.Windows.Forms.Label
    Friend WithEvents nudLogDivider As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkLogOverload As System.Windows.Forms.CheckBox
    Friend WithEvents lblLogInterval As System.Windows.Forms.Label
    Friend WithEvents pgbLoging As System.Windows.Forms.ProgressBar
    Friend WithEvents lblZeroInvalid As System.Windows.Forms.Label
    Friend WithEvents cmbZero As System.Windows.Forms.ComboBox
    Friend WithEvents lblZero As System.Windows.Forms.Label
    Friend WithEvents lblZeroSetting As System.Windows.Forms.Label
    Friend WithEvents lblSeparation As System.Windows.Forms.Label
    Friend WithEvents cmbSeparator As System.Windows.Forms.ComboBox
    Friend WithEvents gpbCompare As System.Windows.Forms.GroupBox
    Friend WithEvents chkIgnorePolarity As System.Windows.Forms.CheckBox
    Friend WithEvents txtLowerLimit As System.Windows.Forms.TextBox
    Friend WithEvents txtUpperLimit As System.Windows.Forms.TextBox
    Friend WithEvents lblLowerLimit As System.Windows.Forms.Label
    Friend WithEvents lblUpperLimit As System.Windows.Forms.Label
    Friend WithEvents lblLimitHigher As System.Windows.Forms.Label
    Friend WithEvents lblLimitOK As System.Windows.Forms.Label
    Friend WithEvents lblLimitLower As System.Windows.Forms.Label
    Friend WithEvents lblLimitInvalid As System.Windows.Forms.Label
    Friend WithEvents chkShowLimitInOszi As System.Windows.Forms.CheckBox
    Friend WithEvents cmbOsziY As System.Windows.Forms.ComboBox
End Class
