Namespace Ui.Controls.Panels
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WeatherSituationPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WeatherSituationPanel))
        Me.picPressure = New System.Windows.Forms.PictureBox
        Me.picTemperature = New System.Windows.Forms.PictureBox
        Me.picVisibility = New System.Windows.Forms.PictureBox
        Me.picWind = New System.Windows.Forms.PictureBox
        Me.picClouds = New System.Windows.Forms.PictureBox
        Me.picPrecipitation = New System.Windows.Forms.PictureBox
        Me.pnlHighAltitude = New System.Windows.Forms.Panel
        Me.lblLayer13 = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblLayer12 = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblLayer11 = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblLayer10 = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblLayer9 = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblLayer4 = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblLayer8 = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblLayer7 = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblLayer6 = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblLayer5 = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblLayer3 = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblLayer2 = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblLayer1 = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblLayer0 = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblLayersHeader = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.picLayers = New System.Windows.Forms.PictureBox
        Me.lblHighAltitudeTitle = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblPressure = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblPressureTitle = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblTemperature = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblTemperatureTitle = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblVisibility = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblVisibilityTitle = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblWind = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblWindTitle = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblClouds = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblCloudsTitle = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblPrecipitation = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblPrecipitationTitle = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblDistance = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblTitle = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        Me.lblNoHighAltitude = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
        CType(Me.picPressure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVisibility, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picWind, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picClouds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPrecipitation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHighAltitude.SuspendLayout()
        CType(Me.picLayers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picPressure
        '
        Me.picPressure.Image = My.Resources.xs
        Me.picPressure.Location = New System.Drawing.Point(533, 128)
        Me.picPressure.Name = "picPressure"
        Me.picPressure.Size = New System.Drawing.Size(32, 32)
        Me.picPressure.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picPressure.TabIndex = 17
        Me.picPressure.TabStop = False
        '
        'picTemperature
        '
        Me.picTemperature.Image = My.Resources.xu
        Me.picTemperature.Location = New System.Drawing.Point(533, 72)
        Me.picTemperature.Name = "picTemperature"
        Me.picTemperature.Size = New System.Drawing.Size(32, 32)
        Me.picTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picTemperature.TabIndex = 14
        Me.picTemperature.TabStop = False
        '
        'picVisibility
        '
        Me.picVisibility.Image = CType(resources.GetObject("zq_iconDewPoint.Image"), System.Drawing.Image)
        Me.picVisibility.Location = New System.Drawing.Point(29, 131)
        Me.picVisibility.Name = "picVisibility"
        Me.picVisibility.Size = New System.Drawing.Size(32, 32)
        Me.picVisibility.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picVisibility.TabIndex = 11
        Me.picVisibility.TabStop = False
        '
        'picWind
        '
        Me.picWind.Image = CType(resources.GetObject("zm_iconTemperature.Image"), System.Drawing.Image)
        Me.picWind.Location = New System.Drawing.Point(29, 74)
        Me.picWind.Name = "picWind"
        Me.picWind.Size = New System.Drawing.Size(32, 32)
        Me.picWind.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picWind.TabIndex = 8
        Me.picWind.TabStop = False
        '
        'picClouds
        '
        Me.picClouds.Image = My.Resources.xt
        Me.picClouds.Location = New System.Drawing.Point(278, 125)
        Me.picClouds.Name = "picClouds"
        Me.picClouds.Size = New System.Drawing.Size(32, 32)
        Me.picClouds.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picClouds.TabIndex = 5
        Me.picClouds.TabStop = False
        '
        'picPrecipitation
        '
        Me.picPrecipitation.Image = My.Resources.xr
        Me.picPrecipitation.Location = New System.Drawing.Point(278, 74)
        Me.picPrecipitation.Name = "picPrecipitation"
        Me.picPrecipitation.Size = New System.Drawing.Size(32, 32)
        Me.picPrecipitation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picPrecipitation.TabIndex = 2
        Me.picPrecipitation.TabStop = False
        '
        'pnlHighAltitude
        '
        Me.pnlHighAltitude.Controls.Add(Me.lblLayer13)
        Me.pnlHighAltitude.Controls.Add(Me.lblLayer12)
        Me.pnlHighAltitude.Controls.Add(Me.lblLayer11)
        Me.pnlHighAltitude.Controls.Add(Me.lblLayer10)
        Me.pnlHighAltitude.Controls.Add(Me.lblLayer9)
        Me.pnlHighAltitude.Controls.Add(Me.lblLayer4)
        Me.pnlHighAltitude.Controls.Add(Me.lblLayer8)
        Me.pnlHighAltitude.Controls.Add(Me.lblLayer7)
        Me.pnlHighAltitude.Controls.Add(Me.lblLayer6)
        Me.pnlHighAltitude.Controls.Add(Me.lblLayer5)
        Me.pnlHighAltitude.Controls.Add(Me.lblLayer3)
        Me.pnlHighAltitude.Controls.Add(Me.lblLayer2)
        Me.pnlHighAltitude.Controls.Add(Me.lblLayer1)
        Me.pnlHighAltitude.Controls.Add(Me.lblLayer0)
        Me.pnlHighAltitude.Controls.Add(Me.lblLayersHeader)
        Me.pnlHighAltitude.Controls.Add(Me.picLayers)
        Me.pnlHighAltitude.Location = New System.Drawing.Point(29, 225)
        Me.pnlHighAltitude.Name = "pnlHighAltitude"
        Me.pnlHighAltitude.Size = New System.Drawing.Size(703, 113)
        Me.pnlHighAltitude.TabIndex = 32
        '
        'lblLayer13
        '
        Me.lblLayer13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayer13.ForeColor = System.Drawing.Color.Gray
        Me.lblLayer13.Location = New System.Drawing.Point(578, 59)
        Me.lblLayer13.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.lblLayer13.Name = "lblLayer13"
        Me.lblLayer13.Size = New System.Drawing.Size(73, 45)
        Me.lblLayer13.TabIndex = 48
        Me.lblLayer13.Text = "-"
        '
        'lblLayer12
        '
        Me.lblLayer12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayer12.ForeColor = System.Drawing.Color.Gray
        Me.lblLayer12.Location = New System.Drawing.Point(503, 59)
        Me.lblLayer12.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.lblLayer12.Name = "lblLayer12"
        Me.lblLayer12.Size = New System.Drawing.Size(73, 45)
        Me.lblLayer12.TabIndex = 47
        Me.lblLayer12.Text = "-"
        '
        'lblLayer11
        '
        Me.lblLayer11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayer11.ForeColor = System.Drawing.Color.Gray
        Me.lblLayer11.Location = New System.Drawing.Point(428, 59)
        Me.lblLayer11.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.lblLayer11.Name = "lblLayer11"
        Me.lblLayer11.Size = New System.Drawing.Size(73, 45)
        Me.lblLayer11.TabIndex = 45
        Me.lblLayer11.Text = "-"
        '
        'lblLayer10
        '
        Me.lblLayer10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayer10.ForeColor = System.Drawing.Color.Gray
        Me.lblLayer10.Location = New System.Drawing.Point(353, 59)
        Me.lblLayer10.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.lblLayer10.Name = "lblLayer10"
        Me.lblLayer10.Size = New System.Drawing.Size(73, 45)
        Me.lblLayer10.TabIndex = 44
        Me.lblLayer10.Text = "-"
        '
        'lblLayer9
        '
        Me.lblLayer9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayer9.ForeColor = System.Drawing.Color.Gray
        Me.lblLayer9.Location = New System.Drawing.Point(278, 59)
        Me.lblLayer9.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.lblLayer9.Name = "lblLayer9"
        Me.lblLayer9.Size = New System.Drawing.Size(73, 45)
        Me.lblLayer9.TabIndex = 43
        Me.lblLayer9.Text = "-"
        '
        'lblLayer4
        '
        Me.lblLayer4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayer4.ForeColor = System.Drawing.Color.Gray
        Me.lblLayer4.Location = New System.Drawing.Point(428, 4)
        Me.lblLayer4.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.lblLayer4.Name = "lblLayer4"
        Me.lblLayer4.Size = New System.Drawing.Size(73, 45)
        Me.lblLayer4.TabIndex = 42
        Me.lblLayer4.Text = "320°"
        '
        'lblLayer8
        '
        Me.lblLayer8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayer8.ForeColor = System.Drawing.Color.Gray
        Me.lblLayer8.Location = New System.Drawing.Point(203, 59)
        Me.lblLayer8.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.lblLayer8.Name = "lblLayer8"
        Me.lblLayer8.Size = New System.Drawing.Size(73, 45)
        Me.lblLayer8.TabIndex = 41
        Me.lblLayer8.Text = "-"
        '
        'lblLayer7
        '
        Me.lblLayer7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayer7.ForeColor = System.Drawing.Color.Gray
        Me.lblLayer7.Location = New System.Drawing.Point(128, 59)
        Me.lblLayer7.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.lblLayer7.Name = "lblLayer7"
        Me.lblLayer7.Size = New System.Drawing.Size(73, 45)
        Me.lblLayer7.TabIndex = 40
        Me.lblLayer7.Text = "-"
        '
        'lblLayer6
        '
        Me.lblLayer6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayer6.ForeColor = System.Drawing.Color.Gray
        Me.lblLayer6.Location = New System.Drawing.Point(578, 4)
        Me.lblLayer6.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.lblLayer6.Name = "lblLayer6"
        Me.lblLayer6.Size = New System.Drawing.Size(73, 45)
        Me.lblLayer6.TabIndex = 39
        Me.lblLayer6.Text = "-"
        '
        'lblLayer5
        '
        Me.lblLayer5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayer5.ForeColor = System.Drawing.Color.Gray
        Me.lblLayer5.Location = New System.Drawing.Point(503, 4)
        Me.lblLayer5.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.lblLayer5.Name = "lblLayer5"
        Me.lblLayer5.Size = New System.Drawing.Size(73, 45)
        Me.lblLayer5.TabIndex = 38
        Me.lblLayer5.Text = "-"
        '
        'lblLayer3
        '
        Me.lblLayer3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayer3.ForeColor = System.Drawing.Color.Gray
        Me.lblLayer3.Location = New System.Drawing.Point(353, 4)
        Me.lblLayer3.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.lblLayer3.Name = "lblLayer3"
        Me.lblLayer3.Size = New System.Drawing.Size(73, 45)
        Me.lblLayer3.TabIndex = 37
        Me.lblLayer3.Text = "-"
        '
        'lblLayer2
        '
        Me.lblLayer2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayer2.ForeColor = System.Drawing.Color.Gray
        Me.lblLayer2.Location = New System.Drawing.Point(278, 4)
        Me.lblLayer2.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.lblLayer2.Name = "lblLayer2"
        Me.lblLayer2.Size = New System.Drawing.Size(73, 45)
        Me.lblLayer2.TabIndex = 36
        Me.lblLayer2.Text = "-"
        '
        'lblLayer1
        '
        Me.lblLayer1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayer1.ForeColor = System.Drawing.Color.Gray
        Me.lblLayer1.Location = New System.Drawing.Point(203, 4)
        Me.lblLayer1.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.lblLayer1.Name = "lblLayer1"
        Me.lblLayer1.Size = New System.Drawing.Size(73, 45)
        Me.lblLayer1.TabIndex = 35
        Me.lblLayer1.Text = "Alt. moy"
        '
        'lblLayer0
        '
        Me.lblLayer0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayer0.ForeColor = System.Drawing.Color.Gray
        Me.lblLayer0.Location = New System.Drawing.Point(128, 4)
        Me.lblLayer0.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.lblLayer0.Name = "lblLayer0"
        Me.lblLayer0.Size = New System.Drawing.Size(73, 45)
        Me.lblLayer0.TabIndex = 34
        Me.lblLayer0.Text = "Tbdf"
        '
        'lblLayersHeader
        '
        Me.lblLayersHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayersHeader.ForeColor = System.Drawing.Color.DimGray
        Me.lblLayersHeader.Location = New System.Drawing.Point(38, 4)
        Me.lblLayersHeader.Name = "lblLayersHeader"
        Me.lblLayersHeader.Size = New System.Drawing.Size(87, 15)
        Me.lblLayersHeader.TabIndex = 33
        Me.lblLayersHeader.Text = "Alt Temp"
        '
        'picLayers
        '
        Me.picLayers.Image = My.Resources.xx
        Me.picLayers.Location = New System.Drawing.Point(0, 0)
        Me.picLayers.Name = "picLayers"
        Me.picLayers.Size = New System.Drawing.Size(32, 32)
        Me.picLayers.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picLayers.TabIndex = 32
        Me.picLayers.TabStop = False
        '
        'lblHighAltitudeTitle
        '
        Me.lblHighAltitudeTitle.AutoSize = True
        Me.lblHighAltitudeTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.lblHighAltitudeTitle.ForeColor = System.Drawing.Color.DimGray
        Me.lblHighAltitudeTitle.Location = New System.Drawing.Point(-4, 24)
        Me.lblHighAltitudeTitle.Name = "lblHighAltitudeTitle"
        Me.lblHighAltitudeTitle.Size = New System.Drawing.Size(17, 19)
        Me.lblHighAltitudeTitle.TabIndex = 34
        Me.lblHighAltitudeTitle.Text = "-"
        '
        'lblPressure
        '
        Me.lblPressure.AutoSize = True
        Me.lblPressure.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPressure.ForeColor = System.Drawing.Color.Gray
        Me.lblPressure.Location = New System.Drawing.Point(571, 143)
        Me.lblPressure.Name = "lblPressure"
        Me.lblPressure.Size = New System.Drawing.Size(14, 15)
        Me.lblPressure.TabIndex = 19
        Me.lblPressure.Text = "-"
        '
        'lblPressureTitle
        '
        Me.lblPressureTitle.AutoSize = True
        Me.lblPressureTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPressureTitle.ForeColor = System.Drawing.Color.DimGray
        Me.lblPressureTitle.Location = New System.Drawing.Point(571, 126)
        Me.lblPressureTitle.Name = "lblPressureTitle"
        Me.lblPressureTitle.Size = New System.Drawing.Size(147, 15)
        Me.lblPressureTitle.TabIndex = 18
        Me.lblPressureTitle.Text = "Temp. au niveau mer"
        '
        'lblTemperature
        '
        Me.lblTemperature.AutoSize = True
        Me.lblTemperature.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTemperature.ForeColor = System.Drawing.Color.Gray
        Me.lblTemperature.Location = New System.Drawing.Point(571, 87)
        Me.lblTemperature.Name = "lblTemperature"
        Me.lblTemperature.Size = New System.Drawing.Size(14, 15)
        Me.lblTemperature.TabIndex = 16
        Me.lblTemperature.Text = "-"
        '
        'lblTemperatureTitle
        '
        Me.lblTemperatureTitle.AutoSize = True
        Me.lblTemperatureTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTemperatureTitle.ForeColor = System.Drawing.Color.DimGray
        Me.lblTemperatureTitle.Location = New System.Drawing.Point(571, 70)
        Me.lblTemperatureTitle.Name = "lblTemperatureTitle"
        Me.lblTemperatureTitle.Size = New System.Drawing.Size(171, 15)
        Me.lblTemperatureTitle.TabIndex = 15
        Me.lblTemperatureTitle.Text = "Direction du vent à 36000ft"
        '
        'lblVisibility
        '
        Me.lblVisibility.AutoSize = True
        Me.lblVisibility.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVisibility.ForeColor = System.Drawing.Color.Gray
        Me.lblVisibility.Location = New System.Drawing.Point(67, 147)
        Me.lblVisibility.Name = "lblVisibility"
        Me.lblVisibility.Size = New System.Drawing.Size(14, 15)
        Me.lblVisibility.TabIndex = 13
        Me.lblVisibility.Text = "-"
        '
        'lblVisibilityTitle
        '
        Me.lblVisibilityTitle.AutoSize = True
        Me.lblVisibilityTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVisibilityTitle.ForeColor = System.Drawing.Color.DimGray
        Me.lblVisibilityTitle.Location = New System.Drawing.Point(67, 130)
        Me.lblVisibilityTitle.Name = "lblVisibilityTitle"
        Me.lblVisibilityTitle.Size = New System.Drawing.Size(148, 15)
        Me.lblVisibilityTitle.TabIndex = 12
        Me.lblVisibilityTitle.Text = "Visibité dominante"
        '
        'lblWind
        '
        Me.lblWind.AutoSize = True
        Me.lblWind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWind.ForeColor = System.Drawing.Color.Gray
        Me.lblWind.Location = New System.Drawing.Point(67, 89)
        Me.lblWind.Name = "lblWind"
        Me.lblWind.Size = New System.Drawing.Size(14, 15)
        Me.lblWind.TabIndex = 10
        Me.lblWind.Text = "-"
        '
        'lblWindTitle
        '
        Me.lblWindTitle.AutoSize = True
        Me.lblWindTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWindTitle.ForeColor = System.Drawing.Color.DimGray
        Me.lblWindTitle.Location = New System.Drawing.Point(67, 72)
        Me.lblWindTitle.Name = "lblWindTitle"
        Me.lblWindTitle.Size = New System.Drawing.Size(132, 15)
        Me.lblWindTitle.TabIndex = 9
        Me.lblWindTitle.Text = "Altitude sol (AMSL)"
        '
        'lblClouds
        '
        Me.lblClouds.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClouds.ForeColor = System.Drawing.Color.Gray
        Me.lblClouds.Location = New System.Drawing.Point(316, 147)
        Me.lblClouds.Name = "lblClouds"
        Me.lblClouds.Size = New System.Drawing.Size(141, 75)
        Me.lblClouds.TabIndex = 7
        Me.lblClouds.Text = "-"
        '
        'lblCloudsTitle
        '
        Me.lblCloudsTitle.AutoSize = True
        Me.lblCloudsTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCloudsTitle.ForeColor = System.Drawing.Color.DimGray
        Me.lblCloudsTitle.Location = New System.Drawing.Point(316, 130)
        Me.lblCloudsTitle.Name = "lblCloudsTitle"
        Me.lblCloudsTitle.Size = New System.Drawing.Size(152, 15)
        Me.lblCloudsTitle.TabIndex = 6
        Me.lblCloudsTitle.Text = "Vitesse et direction"
        '
        'lblPrecipitation
        '
        Me.lblPrecipitation.AutoSize = True
        Me.lblPrecipitation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecipitation.ForeColor = System.Drawing.Color.Gray
        Me.lblPrecipitation.Location = New System.Drawing.Point(316, 89)
        Me.lblPrecipitation.Name = "lblPrecipitation"
        Me.lblPrecipitation.Size = New System.Drawing.Size(14, 15)
        Me.lblPrecipitation.TabIndex = 4
        Me.lblPrecipitation.Text = "-"
        '
        'lblPrecipitationTitle
        '
        Me.lblPrecipitationTitle.AutoSize = True
        Me.lblPrecipitationTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecipitationTitle.ForeColor = System.Drawing.Color.DimGray
        Me.lblPrecipitationTitle.Location = New System.Drawing.Point(316, 72)
        Me.lblPrecipitationTitle.Name = "lblPrecipitationTitle"
        Me.lblPrecipitationTitle.Size = New System.Drawing.Size(170, 15)
        Me.lblPrecipitationTitle.TabIndex = 3
        Me.lblPrecipitationTitle.Text = "Type / Intensité / Altitude"
        '
        'lblDistance
        '
        Me.lblDistance.AutoSize = True
        Me.lblDistance.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Italic)
        Me.lblDistance.ForeColor = System.Drawing.Color.DimGray
        Me.lblDistance.Location = New System.Drawing.Point(-4, 40)
        Me.lblDistance.Name = "lblDistance"
        Me.lblDistance.Size = New System.Drawing.Size(17, 19)
        Me.lblDistance.TabIndex = 1
        Me.lblDistance.Text = "-"
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.DimGray
        Me.lblTitle.Location = New System.Drawing.Point(-5, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(740, 28)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "-"
        '
        'lblNoHighAltitude
        '
        Me.lblNoHighAltitude.ForeColor = System.Drawing.Color.DimGray
        Me.lblNoHighAltitude.Location = New System.Drawing.Point(25, 244)
        Me.lblNoHighAltitude.Name = "lblNoHighAltitude"
        Me.lblNoHighAltitude.Size = New System.Drawing.Size(603, 54)
        Me.lblNoHighAltitude.TabIndex = 33
        Me.lblNoHighAltitude.Text = "Profiles par altitudes et par type de couches la meteo et visibilité par couche e" & _
            "tc...."
        Me.lblNoHighAltitude.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'WeatherSituationPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lblHighAltitudeTitle)
        Me.Controls.Add(Me.pnlHighAltitude)
        Me.Controls.Add(Me.lblPressure)
        Me.Controls.Add(Me.lblPressureTitle)
        Me.Controls.Add(Me.picPressure)
        Me.Controls.Add(Me.lblTemperature)
        Me.Controls.Add(Me.lblTemperatureTitle)
        Me.Controls.Add(Me.picTemperature)
        Me.Controls.Add(Me.lblVisibility)
        Me.Controls.Add(Me.lblVisibilityTitle)
        Me.Controls.Add(Me.picVisibility)
        Me.Controls.Add(Me.lblWind)
        Me.Controls.Add(Me.lblWindTitle)
        Me.Controls.Add(Me.picWind)
        Me.Controls.Add(Me.lblClouds)
        Me.Controls.Add(Me.lblCloudsTitle)
        Me.Controls.Add(Me.picClouds)
        Me.Controls.Add(Me.lblPrecipitation)
        Me.Controls.Add(Me.lblPrecipitationTitle)
        Me.Controls.Add(Me.picPrecipitation)
        Me.Controls.Add(Me.lblDistance)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblNoHighAltitude)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "WeatherSituationPanel"
        Me.Size = New System.Drawing.Size(735, 330)
        CType(Me.picPressure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVisibility, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picWind, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picClouds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPrecipitation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHighAltitude.ResumeLayout(False)
        Me.pnlHighAltitude.PerformLayout()
        CType(Me.picLayers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents lblDistance As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents picPrecipitation As System.Windows.Forms.PictureBox
    Friend WithEvents lblPrecipitationTitle As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents lblPrecipitation As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents lblClouds As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents lblCloudsTitle As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents picClouds As System.Windows.Forms.PictureBox
    Friend WithEvents lblWind As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents lblWindTitle As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents picWind As System.Windows.Forms.PictureBox
    Friend WithEvents lblVisibility As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents lblVisibilityTitle As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents picVisibility As System.Windows.Forms.PictureBox
    Friend WithEvents lblTemperature As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents lblTemperatureTitle As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents picTemperature As System.Windows.Forms.PictureBox
    Friend WithEvents lblPressure As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents lblPressureTitle As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents picPressure As System.Windows.Forms.PictureBox
    Friend WithEvents pnlHighAltitude As System.Windows.Forms.Panel
    Friend WithEvents lblLayer9 As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents lblLayer4 As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents lblLayer8 As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents lblLayer7 As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents lblLayer6 As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents lblLayer5 As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents lblLayer3 As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents lblLayer2 As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents lblLayer1 As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents lblLayer0 As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents lblLayersHeader As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents picLayers As System.Windows.Forms.PictureBox
    Friend WithEvents lblNoHighAltitude As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents lblLayer11 As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents lblLayer10 As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents lblLayer12 As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents lblLayer13 As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents lblHighAltitudeTitle As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
End Class
End Namespace
