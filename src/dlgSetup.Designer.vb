<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class dlgSetup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblStateLabel = New System.Windows.Forms.Label()
        Me.cboState = New System.Windows.Forms.ComboBox()
        Me.lblStationLabel = New System.Windows.Forms.Label()
        Me.cboStation = New System.Windows.Forms.ComboBox()
        Me.lblCountyLabel = New System.Windows.Forms.Label()
        Me.lblCounty = New System.Windows.Forms.Label()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.lblTemperatureLabel = New System.Windows.Forms.Label()
        Me.cboTemperature = New System.Windows.Forms.ComboBox()
        Me.lblSpeedLabel = New System.Windows.Forms.Label()
        Me.cboSpeed = New System.Windows.Forms.ComboBox()
        Me.lblDistanceLabel = New System.Windows.Forms.Label()
        Me.cboDistance = New System.Windows.Forms.ComboBox()
        Me.lblPressureLabel = New System.Windows.Forms.Label()
        Me.cboPressure = New System.Windows.Forms.ComboBox()
        Me.chkAlwaysOnTop = New System.Windows.Forms.CheckBox()
        Me.lblAuxiliaryProgramLabel = New System.Windows.Forms.Label()
        Me.txtAuxiliaryProgram = New System.Windows.Forms.TextBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.lblUpdateIntervalLabel = New System.Windows.Forms.Label()
        Me.nudUpdateInterval = New System.Windows.Forms.NumericUpDown()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.dlgOpenFile = New System.Windows.Forms.OpenFileDialog()
        CType(Me.nudUpdateInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblStateLabel
        '
        Me.lblStateLabel.Location = New System.Drawing.Point(12, 12)
        Me.lblStateLabel.Name = "lblStateLabel"
        Me.lblStateLabel.Size = New System.Drawing.Size(112, 21)
        Me.lblStateLabel.Text = "State"
        Me.lblStateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblStateLabel.TabIndex = 0
        '
        'cboState
        '
        Me.cboState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboState.Location = New System.Drawing.Point(130, 12)
        Me.cboState.Name = "cboState"
        Me.cboState.Size = New System.Drawing.Size(270, 21)
        Me.cboState.TabIndex = 1
        '
        'lblStationLabel
        '
        Me.lblStationLabel.Location = New System.Drawing.Point(12, 42)
        Me.lblStationLabel.Name = "lblStationLabel"
        Me.lblStationLabel.Size = New System.Drawing.Size(112, 21)
        Me.lblStationLabel.Text = "Station"
        Me.lblStationLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblStationLabel.TabIndex = 2
        '
        'cboStation
        '
        Me.cboStation.DisplayMember = "DisplayString"
        Me.cboStation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStation.Location = New System.Drawing.Point(130, 42)
        Me.cboStation.Name = "cboStation"
        Me.cboStation.Size = New System.Drawing.Size(270, 21)
        Me.cboStation.TabIndex = 3
        '
        'lblCountyLabel
        '
        Me.lblCountyLabel.Location = New System.Drawing.Point(12, 72)
        Me.lblCountyLabel.Name = "lblCountyLabel"
        Me.lblCountyLabel.Size = New System.Drawing.Size(112, 21)
        Me.lblCountyLabel.Text = "County"
        Me.lblCountyLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCountyLabel.TabIndex = 4
        '
        'lblCounty
        '
        Me.lblCounty.Location = New System.Drawing.Point(130, 72)
        Me.lblCounty.Name = "lblCounty"
        Me.lblCounty.Size = New System.Drawing.Size(270, 21)
        Me.lblCounty.Text = ""
        Me.lblCounty.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCounty.TabIndex = 5
        '
        'lblMessage
        '
        Me.lblMessage.ForeColor = System.Drawing.Color.Red
        Me.lblMessage.Location = New System.Drawing.Point(12, 98)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(388, 34)
        Me.lblMessage.TabIndex = 6
        '
        'lblTemperatureLabel
        '
        Me.lblTemperatureLabel.Location = New System.Drawing.Point(12, 140)
        Me.lblTemperatureLabel.Name = "lblTemperatureLabel"
        Me.lblTemperatureLabel.Size = New System.Drawing.Size(112, 21)
        Me.lblTemperatureLabel.Text = "Temperature"
        Me.lblTemperatureLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTemperatureLabel.TabIndex = 7
        '
        'cboTemperature
        '
        Me.cboTemperature.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTemperature.Location = New System.Drawing.Point(130, 140)
        Me.cboTemperature.Name = "cboTemperature"
        Me.cboTemperature.Size = New System.Drawing.Size(200, 21)
        Me.cboTemperature.TabIndex = 8
        '
        'lblSpeedLabel
        '
        Me.lblSpeedLabel.Location = New System.Drawing.Point(12, 170)
        Me.lblSpeedLabel.Name = "lblSpeedLabel"
        Me.lblSpeedLabel.Size = New System.Drawing.Size(112, 21)
        Me.lblSpeedLabel.Text = "Speed"
        Me.lblSpeedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSpeedLabel.TabIndex = 9
        '
        'cboSpeed
        '
        Me.cboSpeed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSpeed.Location = New System.Drawing.Point(130, 170)
        Me.cboSpeed.Name = "cboSpeed"
        Me.cboSpeed.Size = New System.Drawing.Size(200, 21)
        Me.cboSpeed.TabIndex = 10
        '
        'lblDistanceLabel
        '
        Me.lblDistanceLabel.Location = New System.Drawing.Point(12, 200)
        Me.lblDistanceLabel.Name = "lblDistanceLabel"
        Me.lblDistanceLabel.Size = New System.Drawing.Size(112, 21)
        Me.lblDistanceLabel.Text = "Distance"
        Me.lblDistanceLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDistanceLabel.TabIndex = 11
        '
        'cboDistance
        '
        Me.cboDistance.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDistance.Location = New System.Drawing.Point(130, 200)
        Me.cboDistance.Name = "cboDistance"
        Me.cboDistance.Size = New System.Drawing.Size(200, 21)
        Me.cboDistance.TabIndex = 12
        '
        'lblPressureLabel
        '
        Me.lblPressureLabel.Location = New System.Drawing.Point(12, 230)
        Me.lblPressureLabel.Name = "lblPressureLabel"
        Me.lblPressureLabel.Size = New System.Drawing.Size(112, 21)
        Me.lblPressureLabel.Text = "Pressure"
        Me.lblPressureLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPressureLabel.TabIndex = 13
        '
        'cboPressure
        '
        Me.cboPressure.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPressure.Location = New System.Drawing.Point(130, 230)
        Me.cboPressure.Name = "cboPressure"
        Me.cboPressure.Size = New System.Drawing.Size(200, 21)
        Me.cboPressure.TabIndex = 14
        '
        'chkAlwaysOnTop
        '
        Me.chkAlwaysOnTop.Location = New System.Drawing.Point(130, 260)
        Me.chkAlwaysOnTop.Name = "chkAlwaysOnTop"
        Me.chkAlwaysOnTop.Size = New System.Drawing.Size(200, 21)
        Me.chkAlwaysOnTop.Text = "Always on top"
        Me.chkAlwaysOnTop.TabIndex = 15
        '
        'lblAuxiliaryProgramLabel
        '
        Me.lblAuxiliaryProgramLabel.Location = New System.Drawing.Point(12, 290)
        Me.lblAuxiliaryProgramLabel.Name = "lblAuxiliaryProgramLabel"
        Me.lblAuxiliaryProgramLabel.Size = New System.Drawing.Size(112, 21)
        Me.lblAuxiliaryProgramLabel.Text = "Auxiliary program"
        Me.lblAuxiliaryProgramLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAuxiliaryProgramLabel.TabIndex = 16
        '
        'txtAuxiliaryProgram
        '
        Me.txtAuxiliaryProgram.Location = New System.Drawing.Point(130, 290)
        Me.txtAuxiliaryProgram.Name = "txtAuxiliaryProgram"
        Me.txtAuxiliaryProgram.Size = New System.Drawing.Size(189, 20)
        Me.txtAuxiliaryProgram.TabIndex = 17
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(325, 287)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(75, 27)
        Me.btnBrowse.Text = "Browse..."
        Me.btnBrowse.TabIndex = 18
        '
        'lblUpdateIntervalLabel
        '
        Me.lblUpdateIntervalLabel.Location = New System.Drawing.Point(12, 320)
        Me.lblUpdateIntervalLabel.Name = "lblUpdateIntervalLabel"
        Me.lblUpdateIntervalLabel.Size = New System.Drawing.Size(112, 21)
        Me.lblUpdateIntervalLabel.Text = "Update (minutes)"
        Me.lblUpdateIntervalLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblUpdateIntervalLabel.TabIndex = 19
        '
        'nudUpdateInterval
        '
        Me.nudUpdateInterval.Location = New System.Drawing.Point(130, 320)
        Me.nudUpdateInterval.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        Me.nudUpdateInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudUpdateInterval.Name = "nudUpdateInterval"
        Me.nudUpdateInterval.Size = New System.Drawing.Size(60, 20)
        Me.nudUpdateInterval.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudUpdateInterval.TabIndex = 20
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(159, 355)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 27)
        Me.btnOK.Text = "OK"
        Me.btnOK.TabIndex = 21
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(242, 355)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 27)
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TabIndex = 22
        '
        'btnExit
        '
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.btnExit.Location = New System.Drawing.Point(325, 355)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(75, 27)
        Me.btnExit.Text = "Exit"
        Me.btnExit.TabIndex = 23
        '
        'dlgOpenFile
        '
        Me.dlgOpenFile.Filter = "Programs (*.exe)|*.exe|All files (*.*)|*.*"
        '
        'dlgSetup
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(412, 394)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblStateLabel)
        Me.Controls.Add(Me.cboState)
        Me.Controls.Add(Me.lblStationLabel)
        Me.Controls.Add(Me.cboStation)
        Me.Controls.Add(Me.lblCountyLabel)
        Me.Controls.Add(Me.lblCounty)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.lblTemperatureLabel)
        Me.Controls.Add(Me.cboTemperature)
        Me.Controls.Add(Me.lblSpeedLabel)
        Me.Controls.Add(Me.cboSpeed)
        Me.Controls.Add(Me.lblDistanceLabel)
        Me.Controls.Add(Me.cboDistance)
        Me.Controls.Add(Me.lblPressureLabel)
        Me.Controls.Add(Me.cboPressure)
        Me.Controls.Add(Me.chkAlwaysOnTop)
        Me.Controls.Add(Me.lblAuxiliaryProgramLabel)
        Me.Controls.Add(Me.txtAuxiliaryProgram)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.lblUpdateIntervalLabel)
        Me.Controls.Add(Me.nudUpdateInterval)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnExit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "dlgSetup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "WeatherWatcher Settings"
        CType(Me.nudUpdateInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblStateLabel As Label
    Friend WithEvents cboState As ComboBox
    Friend WithEvents lblStationLabel As Label
    Friend WithEvents cboStation As ComboBox
    Friend WithEvents lblCountyLabel As Label
    Friend WithEvents lblCounty As Label
    Friend WithEvents lblMessage As Label
    Friend WithEvents lblTemperatureLabel As Label
    Friend WithEvents cboTemperature As ComboBox
    Friend WithEvents lblSpeedLabel As Label
    Friend WithEvents cboSpeed As ComboBox
    Friend WithEvents lblDistanceLabel As Label
    Friend WithEvents cboDistance As ComboBox
    Friend WithEvents lblPressureLabel As Label
    Friend WithEvents cboPressure As ComboBox
    Friend WithEvents chkAlwaysOnTop As CheckBox
    Friend WithEvents lblAuxiliaryProgramLabel As Label
    Friend WithEvents txtAuxiliaryProgram As TextBox
    Friend WithEvents btnBrowse As Button
    Friend WithEvents lblUpdateIntervalLabel As Label
    Friend WithEvents nudUpdateInterval As NumericUpDown
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnExit As Button
    Friend WithEvents dlgOpenFile As OpenFileDialog
End Class
