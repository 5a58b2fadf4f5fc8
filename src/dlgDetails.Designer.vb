<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class dlgDetails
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
        Me.btnResume = New System.Windows.Forms.Button()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblVisibility = New System.Windows.Forms.Label()
        Me.lblVisibilityLabel = New System.Windows.Forms.Label()
        Me.lblWindChill = New System.Windows.Forms.Label()
        Me.lblWindChillLabel = New System.Windows.Forms.Label()
        Me.lblHeatIndex = New System.Windows.Forms.Label()
        Me.lblHeatIndexLabel = New System.Windows.Forms.Label()
        Me.lblDewPoint = New System.Windows.Forms.Label()
        Me.lblDewPointLabel = New System.Windows.Forms.Label()
        Me.lblPressure = New System.Windows.Forms.Label()
        Me.lblPressureLabel = New System.Windows.Forms.Label()
        Me.lblWind = New System.Windows.Forms.Label()
        Me.lblHumidity = New System.Windows.Forms.Label()
        Me.lblHumidityLabel = New System.Windows.Forms.Label()
        Me.lblTemperature = New System.Windows.Forms.Label()
        Me.lblTemperatureLabel = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.lblObservationTime = New System.Windows.Forms.Label()
        Me.lblLocation = New System.Windows.Forms.Label()
        Me.imgWeather = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tabDetails = New System.Windows.Forms.TabControl()
        Me.pgDetails = New System.Windows.Forms.TabPage()
        Me.pgRawData = New System.Windows.Forms.TabPage()
        Me.rtbRawData = New System.Windows.Forms.RichTextBox()
        CType(Me.imgWeather, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDetails.SuspendLayout()
        Me.pgDetails.SuspendLayout()
        Me.pgRawData.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnResume
        '
        Me.btnResume.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnResume.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnResume.Location = New System.Drawing.Point(22, 417)
        Me.btnResume.Name = "btnResume"
        Me.btnResume.Size = New System.Drawing.Size(705, 30)
        Me.btnResume.TabIndex = 8
        Me.btnResume.Text = "Close Window"
        Me.btnResume.UseVisualStyleBackColor = False
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.DarkBlue
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(748, 46)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Current Observation"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVisibility
        '
        Me.lblVisibility.BackColor = System.Drawing.SystemColors.Control
        Me.lblVisibility.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVisibility.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVisibility.Location = New System.Drawing.Point(547, 150)
        Me.lblVisibility.Name = "lblVisibility"
        Me.lblVisibility.Size = New System.Drawing.Size(128, 30)
        Me.lblVisibility.TabIndex = 45
        Me.lblVisibility.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVisibilityLabel
        '
        Me.lblVisibilityLabel.AutoSize = True
        Me.lblVisibilityLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVisibilityLabel.Location = New System.Drawing.Point(544, 134)
        Me.lblVisibilityLabel.Name = "lblVisibilityLabel"
        Me.lblVisibilityLabel.Size = New System.Drawing.Size(61, 16)
        Me.lblVisibilityLabel.TabIndex = 44
        Me.lblVisibilityLabel.Text = "Visibility"
        Me.lblVisibilityLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWindChill
        '
        Me.lblWindChill.BackColor = System.Drawing.SystemColors.Control
        Me.lblWindChill.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblWindChill.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWindChill.Location = New System.Drawing.Point(229, 150)
        Me.lblWindChill.Name = "lblWindChill"
        Me.lblWindChill.Size = New System.Drawing.Size(98, 30)
        Me.lblWindChill.TabIndex = 43
        Me.lblWindChill.Text = "Not Reported"
        Me.lblWindChill.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblWindChillLabel
        '
        Me.lblWindChillLabel.AutoSize = True
        Me.lblWindChillLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWindChillLabel.Location = New System.Drawing.Point(226, 134)
        Me.lblWindChillLabel.Name = "lblWindChillLabel"
        Me.lblWindChillLabel.Size = New System.Drawing.Size(73, 16)
        Me.lblWindChillLabel.TabIndex = 42
        Me.lblWindChillLabel.Text = "Wind Chill"
        Me.lblWindChillLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHeatIndex
        '
        Me.lblHeatIndex.BackColor = System.Drawing.SystemColors.Control
        Me.lblHeatIndex.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHeatIndex.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeatIndex.Location = New System.Drawing.Point(123, 150)
        Me.lblHeatIndex.Name = "lblHeatIndex"
        Me.lblHeatIndex.Size = New System.Drawing.Size(98, 30)
        Me.lblHeatIndex.TabIndex = 41
        Me.lblHeatIndex.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHeatIndexLabel
        '
        Me.lblHeatIndexLabel.AutoSize = True
        Me.lblHeatIndexLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeatIndexLabel.Location = New System.Drawing.Point(120, 134)
        Me.lblHeatIndexLabel.Name = "lblHeatIndexLabel"
        Me.lblHeatIndexLabel.Size = New System.Drawing.Size(76, 16)
        Me.lblHeatIndexLabel.TabIndex = 40
        Me.lblHeatIndexLabel.Text = "Heat Index"
        Me.lblHeatIndexLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDewPoint
        '
        Me.lblDewPoint.BackColor = System.Drawing.SystemColors.Control
        Me.lblDewPoint.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDewPoint.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDewPoint.Location = New System.Drawing.Point(441, 150)
        Me.lblDewPoint.Name = "lblDewPoint"
        Me.lblDewPoint.Size = New System.Drawing.Size(98, 30)
        Me.lblDewPoint.TabIndex = 39
        Me.lblDewPoint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDewPointLabel
        '
        Me.lblDewPointLabel.AutoSize = True
        Me.lblDewPointLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDewPointLabel.Location = New System.Drawing.Point(438, 134)
        Me.lblDewPointLabel.Name = "lblDewPointLabel"
        Me.lblDewPointLabel.Size = New System.Drawing.Size(72, 16)
        Me.lblDewPointLabel.TabIndex = 38
        Me.lblDewPointLabel.Text = "Dew Point"
        Me.lblDewPointLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPressure
        '
        Me.lblPressure.BackColor = System.Drawing.SystemColors.Control
        Me.lblPressure.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPressure.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPressure.Location = New System.Drawing.Point(17, 266)
        Me.lblPressure.Name = "lblPressure"
        Me.lblPressure.Size = New System.Drawing.Size(140, 30)
        Me.lblPressure.TabIndex = 37
        Me.lblPressure.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPressureLabel
        '
        Me.lblPressureLabel.AutoSize = True
        Me.lblPressureLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPressureLabel.Location = New System.Drawing.Point(17, 250)
        Me.lblPressureLabel.Name = "lblPressureLabel"
        Me.lblPressureLabel.Size = New System.Drawing.Size(62, 16)
        Me.lblPressureLabel.TabIndex = 36
        Me.lblPressureLabel.Text = "Pressure"
        Me.lblPressureLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWind
        '
        Me.lblWind.BackColor = System.Drawing.SystemColors.Control
        Me.lblWind.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblWind.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWind.Location = New System.Drawing.Point(17, 208)
        Me.lblWind.Name = "lblWind"
        Me.lblWind.Size = New System.Drawing.Size(658, 30)
        Me.lblWind.TabIndex = 35
        Me.lblWind.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHumidity
        '
        Me.lblHumidity.BackColor = System.Drawing.SystemColors.Control
        Me.lblHumidity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHumidity.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHumidity.Location = New System.Drawing.Point(335, 150)
        Me.lblHumidity.Name = "lblHumidity"
        Me.lblHumidity.Size = New System.Drawing.Size(98, 30)
        Me.lblHumidity.TabIndex = 34
        Me.lblHumidity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHumidityLabel
        '
        Me.lblHumidityLabel.AutoSize = True
        Me.lblHumidityLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHumidityLabel.Location = New System.Drawing.Point(332, 134)
        Me.lblHumidityLabel.Name = "lblHumidityLabel"
        Me.lblHumidityLabel.Size = New System.Drawing.Size(63, 16)
        Me.lblHumidityLabel.TabIndex = 33
        Me.lblHumidityLabel.Text = "Humidity"
        Me.lblHumidityLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTemperature
        '
        Me.lblTemperature.BackColor = System.Drawing.SystemColors.Control
        Me.lblTemperature.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTemperature.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTemperature.Location = New System.Drawing.Point(17, 150)
        Me.lblTemperature.Name = "lblTemperature"
        Me.lblTemperature.Size = New System.Drawing.Size(98, 30)
        Me.lblTemperature.TabIndex = 32
        Me.lblTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTemperatureLabel
        '
        Me.lblTemperatureLabel.AutoSize = True
        Me.lblTemperatureLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTemperatureLabel.Location = New System.Drawing.Point(17, 134)
        Me.lblTemperatureLabel.Name = "lblTemperatureLabel"
        Me.lblTemperatureLabel.Size = New System.Drawing.Size(88, 16)
        Me.lblTemperatureLabel.TabIndex = 31
        Me.lblTemperatureLabel.Text = "Temperature"
        Me.lblTemperatureLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDescription.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.ForeColor = System.Drawing.Color.Blue
        Me.lblDescription.Location = New System.Drawing.Point(392, 92)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(284, 30)
        Me.lblDescription.TabIndex = 30
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblObservationTime
        '
        Me.lblObservationTime.BackColor = System.Drawing.SystemColors.Control
        Me.lblObservationTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblObservationTime.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblObservationTime.Location = New System.Drawing.Point(17, 92)
        Me.lblObservationTime.Name = "lblObservationTime"
        Me.lblObservationTime.Size = New System.Drawing.Size(365, 30)
        Me.lblObservationTime.TabIndex = 29
        Me.lblObservationTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLocation
        '
        Me.lblLocation.BackColor = System.Drawing.SystemColors.Control
        Me.lblLocation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLocation.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocation.ForeColor = System.Drawing.Color.Blue
        Me.lblLocation.Location = New System.Drawing.Point(79, 16)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(596, 56)
        Me.lblLocation.TabIndex = 28
        Me.lblLocation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'imgWeather
        '
        Me.imgWeather.BackColor = System.Drawing.SystemColors.Control
        Me.imgWeather.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.imgWeather.Location = New System.Drawing.Point(17, 16)
        Me.imgWeather.Name = "imgWeather"
        Me.imgWeather.Size = New System.Drawing.Size(56, 56)
        Me.imgWeather.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgWeather.TabIndex = 27
        Me.imgWeather.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(17, 192)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 16)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "Winds"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabDetails
        '
        Me.tabDetails.Controls.Add(Me.pgDetails)
        Me.tabDetails.Controls.Add(Me.pgRawData)
        Me.tabDetails.Location = New System.Drawing.Point(22, 63)
        Me.tabDetails.Name = "tabDetails"
        Me.tabDetails.SelectedIndex = 0
        Me.tabDetails.Size = New System.Drawing.Size(705, 348)
        Me.tabDetails.TabIndex = 47
        '
        'pgDetails
        '
        Me.pgDetails.BackColor = System.Drawing.Color.LightGray
        Me.pgDetails.Controls.Add(Me.imgWeather)
        Me.pgDetails.Controls.Add(Me.Label1)
        Me.pgDetails.Controls.Add(Me.lblHumidity)
        Me.pgDetails.Controls.Add(Me.lblWind)
        Me.pgDetails.Controls.Add(Me.lblVisibility)
        Me.pgDetails.Controls.Add(Me.lblHumidityLabel)
        Me.pgDetails.Controls.Add(Me.lblVisibilityLabel)
        Me.pgDetails.Controls.Add(Me.lblPressureLabel)
        Me.pgDetails.Controls.Add(Me.lblTemperature)
        Me.pgDetails.Controls.Add(Me.lblWindChill)
        Me.pgDetails.Controls.Add(Me.lblPressure)
        Me.pgDetails.Controls.Add(Me.lblWindChillLabel)
        Me.pgDetails.Controls.Add(Me.lblTemperatureLabel)
        Me.pgDetails.Controls.Add(Me.lblDewPointLabel)
        Me.pgDetails.Controls.Add(Me.lblHeatIndex)
        Me.pgDetails.Controls.Add(Me.lblDescription)
        Me.pgDetails.Controls.Add(Me.lblLocation)
        Me.pgDetails.Controls.Add(Me.lblDewPoint)
        Me.pgDetails.Controls.Add(Me.lblHeatIndexLabel)
        Me.pgDetails.Controls.Add(Me.lblObservationTime)
        Me.pgDetails.Location = New System.Drawing.Point(4, 27)
        Me.pgDetails.Name = "pgDetails"
        Me.pgDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.pgDetails.Size = New System.Drawing.Size(697, 317)
        Me.pgDetails.TabIndex = 0
        Me.pgDetails.Text = "Details"
        '
        'pgRawData
        '
        Me.pgRawData.BackColor = System.Drawing.Color.Khaki
        Me.pgRawData.Controls.Add(Me.rtbRawData)
        Me.pgRawData.Location = New System.Drawing.Point(4, 27)
        Me.pgRawData.Name = "pgRawData"
        Me.pgRawData.Padding = New System.Windows.Forms.Padding(3)
        Me.pgRawData.Size = New System.Drawing.Size(697, 317)
        Me.pgRawData.TabIndex = 1
        Me.pgRawData.Text = "Raw Data"
        '
        'rtbRawData
        '
        Me.rtbRawData.Location = New System.Drawing.Point(19, 21)
        Me.rtbRawData.Name = "rtbRawData"
        Me.rtbRawData.ReadOnly = True
        Me.rtbRawData.Size = New System.Drawing.Size(658, 275)
        Me.rtbRawData.TabIndex = 0
        Me.rtbRawData.Text = ""
        '
        'dlgDetails
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(8, 19)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(748, 462)
        Me.ControlBox = False
        Me.Controls.Add(Me.tabDetails)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.btnResume)
        Me.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "dlgDetails"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.imgWeather, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDetails.ResumeLayout(False)
        Me.pgDetails.ResumeLayout(False)
        Me.pgDetails.PerformLayout()
        Me.pgRawData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnResume As Button
    Friend WithEvents lblVisibility As Label
    Friend WithEvents lblVisibilityLabel As Label
    Friend WithEvents lblWindChill As Label
    Friend WithEvents lblWindChillLabel As Label
    Friend WithEvents lblHeatIndex As Label
    Friend WithEvents lblHeatIndexLabel As Label
    Friend WithEvents lblDewPoint As Label
    Friend WithEvents lblDewPointLabel As Label
    Friend WithEvents lblPressure As Label
    Friend WithEvents lblPressureLabel As Label
    Friend WithEvents lblWind As Label
    Friend WithEvents lblHumidity As Label
    Friend WithEvents lblHumidityLabel As Label
    Friend WithEvents lblTemperature As Label
    Friend WithEvents lblTemperatureLabel As Label
    Friend WithEvents lblDescription As Label
    Friend WithEvents lblObservationTime As Label
    Friend WithEvents lblLocation As Label
    Friend WithEvents imgWeather As PictureBox
    Friend WithEvents Label1 As Label
    Friend WithEvents tabDetails As TabControl
    Friend WithEvents pgDetails As TabPage
    Friend WithEvents pgRawData As TabPage
    Friend WithEvents rtbRawData As RichTextBox
    Friend WithEvents lblTitle As Label
End Class
