#Region "Imports directives"

Imports System.ComponentModel

#End Region

#Region "frmWeatherWatcher class"

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmWeatherWatcher
    Inherits System.Windows.Forms.Form
#Region "Public Methods"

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWeatherWatcher))
        Me.lblWind = New System.Windows.Forms.Label()
        Me.lblTemp = New System.Windows.Forms.Label()
        Me.imgWeather = New System.Windows.Forms.PictureBox()
        Me.tmrMain = New System.Windows.Forms.Timer(Me.components)
        Me.iconSystemTray = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.mnuSystemTray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSettings_Tray = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp_Tray = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAbout_Tray = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit_Tray = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContext = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlObservation = New System.Windows.Forms.Panel()
        Me.lblError = New System.Windows.Forms.Label()
        Me.ErrorToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlError = New System.Windows.Forms.Panel()
        CType(Me.imgWeather, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuSystemTray.SuspendLayout()
        Me.mnuContext.SuspendLayout()
        Me.pnlObservation.SuspendLayout()
        Me.pnlError.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblWind
        '
        Me.lblWind.BackColor = System.Drawing.Color.Transparent
        Me.lblWind.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWind.Location = New System.Drawing.Point(1, 28)
        Me.lblWind.Name = "lblWind"
        Me.lblWind.Size = New System.Drawing.Size(106, 28)
        Me.lblWind.TabIndex = 9
        Me.lblWind.Text = "## ###"
        Me.lblWind.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTemp
        '
        Me.lblTemp.BackColor = System.Drawing.Color.Transparent
        Me.lblTemp.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTemp.Location = New System.Drawing.Point(1, 0)
        Me.lblTemp.Name = "lblTemp"
        Me.lblTemp.Size = New System.Drawing.Size(106, 28)
        Me.lblTemp.TabIndex = 6
        Me.lblTemp.Text = "###.# ##"
        Me.lblTemp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'imgWeather
        '
        Me.imgWeather.BackColor = System.Drawing.Color.Transparent
        Me.imgWeather.Image = Global.WeatherWatcher.My.Resources.Resources._Error
        Me.imgWeather.Location = New System.Drawing.Point(2, 2)
        Me.imgWeather.Name = "imgWeather"
        Me.imgWeather.Size = New System.Drawing.Size(56, 56)
        Me.imgWeather.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgWeather.TabIndex = 5
        Me.imgWeather.TabStop = False
        '
        'tmrMain
        '
        '
        'iconSystemTray
        '
        Me.iconSystemTray.ContextMenuStrip = Me.mnuSystemTray
        Me.iconSystemTray.Icon = CType(resources.GetObject("iconSystemTray.Icon"), System.Drawing.Icon)
        Me.iconSystemTray.Text = "WeatherWatcher"
        Me.iconSystemTray.Visible = True
        '
        'mnuSystemTray
        '
        Me.mnuSystemTray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSettings_Tray, Me.mnuHelp_Tray, Me.mnuAbout_Tray, Me.mnuSeparator2, Me.mnuExit_Tray})
        Me.mnuSystemTray.Name = "mnuExit"
        Me.mnuSystemTray.Size = New System.Drawing.Size(199, 98)
        Me.mnuSystemTray.Text = "Exit"
        '
        'mnuSettings_Tray
        '
        Me.mnuSettings_Tray.Name = "mnuSettings_Tray"
        Me.mnuSettings_Tray.Size = New System.Drawing.Size(198, 22)
        Me.mnuSettings_Tray.Text = "Change Settings"
        '
        'mnuHelp_Tray
        '
        Me.mnuHelp_Tray.Name = "mnuHelp_Tray"
        Me.mnuHelp_Tray.Size = New System.Drawing.Size(198, 22)
        Me.mnuHelp_Tray.Text = "Display Help"
        '
        'mnuAbout_Tray
        '
        Me.mnuAbout_Tray.Name = "mnuAbout_Tray"
        Me.mnuAbout_Tray.Size = New System.Drawing.Size(198, 22)
        Me.mnuAbout_Tray.Text = "About WeatherWatcher"
        '
        'mnuSeparator2
        '
        Me.mnuSeparator2.Name = "mnuSeparator2"
        Me.mnuSeparator2.Size = New System.Drawing.Size(195, 6)
        '
        'mnuExit_Tray
        '
        Me.mnuExit_Tray.Name = "mnuExit_Tray"
        Me.mnuExit_Tray.Size = New System.Drawing.Size(198, 22)
        Me.mnuExit_Tray.Text = "Close WeatherWatcher"
        '
        'mnuContext
        '
        Me.mnuContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSettings, Me.mnuHelp, Me.mnuAbout, Me.ToolStripSeparator2, Me.mnuExit})
        Me.mnuContext.Name = "mnuContext"
        Me.mnuContext.Size = New System.Drawing.Size(199, 98)
        '
        'mnuSettings
        '
        Me.mnuSettings.Name = "mnuSettings"
        Me.mnuSettings.Size = New System.Drawing.Size(198, 22)
        Me.mnuSettings.Text = "Change Settings"
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(198, 22)
        Me.mnuHelp.Text = "Display Documentation"
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(198, 22)
        Me.mnuAbout.Text = "About WeatherWatcher"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(195, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(198, 22)
        Me.mnuExit.Text = "Close WeatherWatcher"
        '
        'pnlObservation
        '
        Me.pnlObservation.Controls.Add(Me.lblTemp)
        Me.pnlObservation.Controls.Add(Me.lblWind)
        Me.pnlObservation.Location = New System.Drawing.Point(60, 2)
        Me.pnlObservation.Name = "pnlObservation"
        Me.pnlObservation.Size = New System.Drawing.Size(108, 56)
        Me.pnlObservation.TabIndex = 10
        '
        'lblError
        '
        Me.lblError.BackColor = System.Drawing.Color.LemonChiffon
        Me.lblError.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(3, 0)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(106, 56)
        Me.lblError.TabIndex = 9
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlError
        '
        Me.pnlError.Controls.Add(Me.lblError)
        Me.pnlError.Location = New System.Drawing.Point(170, 2)
        Me.pnlError.Name = "pnlError"
        Me.pnlError.Size = New System.Drawing.Size(108, 56)
        Me.pnlError.TabIndex = 11
        '
        'frmWeatherWatcher
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(311, 60)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlError)
        Me.Controls.Add(Me.pnlObservation)
        Me.Controls.Add(Me.imgWeather)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWeatherWatcher"
        Me.ShowInTaskbar = False
        CType(Me.imgWeather, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuSystemTray.ResumeLayout(False)
        Me.mnuContext.ResumeLayout(False)
        Me.pnlObservation.ResumeLayout(False)
        Me.pnlError.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblWind As Label
    Friend WithEvents lblTemp As Label
    Friend WithEvents imgWeather As PictureBox
    Friend WithEvents tmrMain As Timer
    Friend WithEvents iconSystemTray As NotifyIcon
    Friend WithEvents mnuSystemTray As ContextMenuStrip
    Friend WithEvents mnuExit_Tray As ToolStripMenuItem
    Friend WithEvents mnuHelp_Tray As ToolStripMenuItem
    Friend WithEvents mnuAbout_Tray As ToolStripMenuItem
    Friend WithEvents mnuSeparator2 As ToolStripSeparator
    Friend WithEvents mnuContext As ContextMenuStrip
    Friend WithEvents mnuSettings As ToolStripMenuItem
    Friend WithEvents mnuHelp As ToolStripMenuItem
    Friend WithEvents mnuAbout As ToolStripMenuItem
    Friend WithEvents mnuExit As ToolStripMenuItem
    Friend WithEvents mnuSettings_Tray As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents pnlObservation As Panel
    Friend WithEvents lblError As Label
    Friend WithEvents ErrorToolTip As ToolTip
    Friend WithEvents pnlError As Panel

#End Region

End Class

#End Region
