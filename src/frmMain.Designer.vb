Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabHome = New System.Windows.Forms.TabPage()
        Me.lblMainTitle = New System.Windows.Forms.Label()
        Me.btnWebsite = New System.Windows.Forms.Button()
        Me.pnlAdmin = New System.Windows.Forms.Panel()
        Me.pctSynchronize = New System.Windows.Forms.PictureBox()
        Me.pctExportData = New System.Windows.Forms.PictureBox()
        Me.pctUnitOfMeasure = New System.Windows.Forms.PictureBox()
        Me.pctLicensing = New System.Windows.Forms.PictureBox()
        Me.pctStates = New System.Windows.Forms.PictureBox()
        Me.pctSpecies = New System.Windows.Forms.PictureBox()
        Me.pctSlopes = New System.Windows.Forms.PictureBox()
        Me.pctPrisms = New System.Windows.Forms.PictureBox()
        Me.pctTreeClasses = New System.Windows.Forms.PictureBox()
        Me.lblMainAdmin = New System.Windows.Forms.Label()
        Me.pctPractices = New System.Windows.Forms.PictureBox()
        Me.pnlSurveying = New System.Windows.Forms.Panel()
        Me.pctPlots = New System.Windows.Forms.PictureBox()
        Me.pctStands = New System.Windows.Forms.PictureBox()
        Me.pctProperties = New System.Windows.Forms.PictureBox()
        Me.pctReport = New System.Windows.Forms.PictureBox()
        Me.pctTrees = New System.Windows.Forms.PictureBox()
        Me.pctRightArrow3 = New System.Windows.Forms.PictureBox()
        Me.pctRightArrow2 = New System.Windows.Forms.PictureBox()
        Me.pctRightArrow1 = New System.Windows.Forms.PictureBox()
        Me.pctSurveyor = New System.Windows.Forms.PictureBox()
        Me.pctDownArrow2 = New System.Windows.Forms.PictureBox()
        Me.pctDownArrow1 = New System.Windows.Forms.PictureBox()
        Me.pctLandOwners = New System.Windows.Forms.PictureBox()
        Me.lblMainSurveying = New System.Windows.Forms.Label()
        Me.tabLandOwners = New System.Windows.Forms.TabPage()
        Me.grdLandOwners = New System.Windows.Forms.DataGrid()
        Me.lstLOUSA = New System.Windows.Forms.ListBox()
        Me.txtLOLastUpdate = New System.Windows.Forms.TextBox()
        Me.txtLOCreated = New System.Windows.Forms.TextBox()
        Me.btnLOProp = New System.Windows.Forms.Button()
        Me.btnLOSearch = New System.Windows.Forms.Button()
        Me.lblLOLastUpdate = New System.Windows.Forms.Label()
        Me.lblLOCreated = New System.Windows.Forms.Label()
        Me.txtLOEMail = New System.Windows.Forms.TextBox()
        Me.lblLOEMail = New System.Windows.Forms.Label()
        Me.txtLOPhone = New System.Windows.Forms.TextBox()
        Me.lblLOPhone = New System.Windows.Forms.Label()
        Me.txtLOPostalCode = New System.Windows.Forms.TextBox()
        Me.lblLOPostalCode = New System.Windows.Forms.Label()
        Me.txtLOState = New System.Windows.Forms.TextBox()
        Me.cmbLOStates = New System.Windows.Forms.ComboBox()
        Me.lblLOState = New System.Windows.Forms.Label()
        Me.txtLOCity = New System.Windows.Forms.TextBox()
        Me.lblLOCity = New System.Windows.Forms.Label()
        Me.txtLOAddr2 = New System.Windows.Forms.TextBox()
        Me.txtLOAddr1 = New System.Windows.Forms.TextBox()
        Me.txtLOName = New System.Windows.Forms.TextBox()
        Me.lblLOAddress = New System.Windows.Forms.Label()
        Me.lblLOName = New System.Windows.Forms.Label()
        Me.tabProperties = New System.Windows.Forms.TabPage()
        Me.lstPropUSA = New System.Windows.Forms.ListBox()
        Me.cmbPropRange = New System.Windows.Forms.ComboBox()
        Me.cmbPropTownship = New System.Windows.Forms.ComboBox()
        Me.cmbPropCounty = New System.Windows.Forms.ComboBox()
        Me.grdProperties = New System.Windows.Forms.DataGrid()
        Me.txtPropLastUpdate = New System.Windows.Forms.TextBox()
        Me.txtPropCreated = New System.Windows.Forms.TextBox()
        Me.lblPropLastUpdate = New System.Windows.Forms.Label()
        Me.lblPropCreated = New System.Windows.Forms.Label()
        Me.btnPropLO = New System.Windows.Forms.Button()
        Me.btnPropStand = New System.Windows.Forms.Button()
        Me.lblPropTimber = New System.Windows.Forms.Label()
        Me.chkPropTimber = New System.Windows.Forms.CheckBox()
        Me.txtPropDescription = New System.Windows.Forms.TextBox()
        Me.lblPropDescription = New System.Windows.Forms.Label()
        Me.txtPropSection = New System.Windows.Forms.TextBox()
        Me.lblPropSection = New System.Windows.Forms.Label()
        Me.lblPropRange = New System.Windows.Forms.Label()
        Me.lblPropTownship = New System.Windows.Forms.Label()
        Me.lblPropCounty = New System.Windows.Forms.Label()
        Me.txtPropState = New System.Windows.Forms.TextBox()
        Me.cmbPropStates = New System.Windows.Forms.ComboBox()
        Me.lblPropState = New System.Windows.Forms.Label()
        Me.txtPropLOName = New System.Windows.Forms.TextBox()
        Me.lblPropLOName = New System.Windows.Forms.Label()
        Me.tabStands = New System.Windows.Forms.TabPage()
        Me.grdStands = New System.Windows.Forms.DataGrid()
        Me.btnStandProp = New System.Windows.Forms.Button()
        Me.btnStandPlot = New System.Windows.Forms.Button()
        Me.txtStandLastUpdate = New System.Windows.Forms.TextBox()
        Me.lblStandLastUpdate = New System.Windows.Forms.Label()
        Me.txtStandCreated = New System.Windows.Forms.TextBox()
        Me.lblStandCreated = New System.Windows.Forms.Label()
        Me.txtStandYear = New System.Windows.Forms.TextBox()
        Me.lblStandYear = New System.Windows.Forms.Label()
        Me.cmbPractice = New System.Windows.Forms.ComboBox()
        Me.lblStandPractice = New System.Windows.Forms.Label()
        Me.txtStandDesc = New System.Windows.Forms.TextBox()
        Me.lblStandDesc = New System.Windows.Forms.Label()
        Me.txtStandGPS = New System.Windows.Forms.TextBox()
        Me.lblStandGPS = New System.Windows.Forms.Label()
        Me.cmbSlope = New System.Windows.Forms.ComboBox()
        Me.lblStandSlope = New System.Windows.Forms.Label()
        Me.cmbPrismFactor = New System.Windows.Forms.ComboBox()
        Me.lblStandPrismFactor = New System.Windows.Forms.Label()
        Me.cmbStandingTree = New System.Windows.Forms.ComboBox()
        Me.txtStandAcreage = New System.Windows.Forms.TextBox()
        Me.lblStandAcreage = New System.Windows.Forms.Label()
        Me.calStandReadingDate = New System.Windows.Forms.DateTimePicker()
        Me.lblStandReadingDate = New System.Windows.Forms.Label()
        Me.txtStandName = New System.Windows.Forms.TextBox()
        Me.lblStandName = New System.Windows.Forms.Label()
        Me.txtStandProperty = New System.Windows.Forms.TextBox()
        Me.lblStandPropDescription = New System.Windows.Forms.Label()
        Me.tabPlots = New System.Windows.Forms.TabPage()
        Me.txtPlotProperty = New System.Windows.Forms.TextBox()
        Me.lblPlotProperty = New System.Windows.Forms.Label()
        Me.grdPlots = New System.Windows.Forms.DataGrid()
        Me.grdTrees = New System.Windows.Forms.DataGrid()
        Me.btnPlotStand = New System.Windows.Forms.Button()
        Me.btnPlotTree = New System.Windows.Forms.Button()
        Me.txtPlotLastUpdate = New System.Windows.Forms.TextBox()
        Me.lblPlotLastUpdate = New System.Windows.Forms.Label()
        Me.txtPlotCreated = New System.Windows.Forms.TextBox()
        Me.lblPlotCreated = New System.Windows.Forms.Label()
        Me.txtPlotNotes = New System.Windows.Forms.TextBox()
        Me.lblPlotNote = New System.Windows.Forms.Label()
        Me.txtPlotStandName = New System.Windows.Forms.TextBox()
        Me.lblPlotStandName = New System.Windows.Forms.Label()
        Me.tabTrees = New System.Windows.Forms.TabPage()
        Me.btnTreeNewPlot = New System.Windows.Forms.Button()
        Me.btnTreeNextPlot = New System.Windows.Forms.Button()
        Me.btnTreePrevPlot = New System.Windows.Forms.Button()
        Me.btnTreePlot = New System.Windows.Forms.Button()
        Me.lblTreeHeight = New System.Windows.Forms.Label()
        Me.lblTreeSpecie = New System.Windows.Forms.Label()
        Me.lblTreeClass = New System.Windows.Forms.Label()
        Me.lblTreeLength = New System.Windows.Forms.Label()
        Me.lblTreeTenYear1 = New System.Windows.Forms.Label()
        Me.lblTreeTenYear2 = New System.Windows.Forms.Label()
        Me.lblTreeDBH = New System.Windows.Forms.Label()
        Me.lblTreeQuantity3 = New System.Windows.Forms.Label()
        Me.lblTreeQuantity2 = New System.Windows.Forms.Label()
        Me.lblTreequantity1 = New System.Windows.Forms.Label()
        Me.lblTreeDiameter = New System.Windows.Forms.Label()
        Me.lblTreesPlot = New System.Windows.Forms.Label()
        Me.txtTreesPlot = New System.Windows.Forms.TextBox()
        Me.pnlTrees = New System.Windows.Forms.Panel()
        Me.tabReports = New System.Windows.Forms.TabPage()
        Me.vwrReports = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.cmbReports = New System.Windows.Forms.ComboBox()
        Me.lblRptWaiting = New System.Windows.Forms.Label()
        Me.lblReports = New System.Windows.Forms.Label()
        Me.btnReports = New System.Windows.Forms.Button()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.itmScreens = New System.Windows.Forms.ToolStripMenuItem()
        Me.itmScrnSurveyor = New System.Windows.Forms.ToolStripMenuItem()
        Me.itmScrnLandOwners = New System.Windows.Forms.ToolStripMenuItem()
        Me.itmScrnProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.itmScrnStands = New System.Windows.Forms.ToolStripMenuItem()
        Me.itmScrnPlots = New System.Windows.Forms.ToolStripMenuItem()
        Me.itmScrnTrees = New System.Windows.Forms.ToolStripMenuItem()
        Me.itmScrnReports = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.itmScrnPractices = New System.Windows.Forms.ToolStripMenuItem()
        Me.itmScrnPrisms = New System.Windows.Forms.ToolStripMenuItem()
        Me.itmScrnSlopes = New System.Windows.Forms.ToolStripMenuItem()
        Me.itmScrnSpecies = New System.Windows.Forms.ToolStripMenuItem()
        Me.itmScrnStates = New System.Windows.Forms.ToolStripMenuItem()
        Me.itmScrnTreeClasses = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.itmScrnLicensing = New System.Windows.Forms.ToolStripMenuItem()
        Me.itmScrnUnitOfMeasure = New System.Windows.Forms.ToolStripMenuItem()
        Me.itmScrnExportData = New System.Windows.Forms.ToolStripMenuItem()
        Me.itmScrnSynchronize = New System.Windows.Forms.ToolStripMenuItem()
        Me.itmSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.itmCancel = New System.Windows.Forms.ToolStripMenuItem()
        Me.itmDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.itmReset = New System.Windows.Forms.ToolStripMenuItem()
        Me.itmHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.itmEULA = New System.Windows.Forms.ToolStripMenuItem()
        Me.itmContact = New System.Windows.Forms.ToolStripMenuItem()
        Me.itmAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.itmExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabMain.SuspendLayout()
        Me.tabHome.SuspendLayout()
        Me.pnlAdmin.SuspendLayout()
        CType(Me.pctSynchronize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctExportData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctUnitOfMeasure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctLicensing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctStates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctSpecies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctSlopes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctPrisms, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctTreeClasses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctPractices, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSurveying.SuspendLayout()
        CType(Me.pctPlots, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctStands, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctTrees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctRightArrow3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctRightArrow2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctRightArrow1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctSurveyor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctDownArrow2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctDownArrow1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctLandOwners, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLandOwners.SuspendLayout()
        CType(Me.grdLandOwners, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabProperties.SuspendLayout()
        CType(Me.grdProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabStands.SuspendLayout()
        CType(Me.grdStands, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPlots.SuspendLayout()
        CType(Me.grdPlots, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdTrees, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTrees.SuspendLayout()
        Me.tabReports.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tabHome)
        Me.tabMain.Controls.Add(Me.tabLandOwners)
        Me.tabMain.Controls.Add(Me.tabProperties)
        Me.tabMain.Controls.Add(Me.tabStands)
        Me.tabMain.Controls.Add(Me.tabPlots)
        Me.tabMain.Controls.Add(Me.tabTrees)
        Me.tabMain.Controls.Add(Me.tabReports)
        Me.tabMain.Location = New System.Drawing.Point(-2, 27)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(788, 540)
        Me.tabMain.TabIndex = 0
        '
        'tabHome
        '
        Me.tabHome.BackColor = System.Drawing.Color.LimeGreen
        Me.tabHome.Controls.Add(Me.lblMainTitle)
        Me.tabHome.Controls.Add(Me.btnWebsite)
        Me.tabHome.Controls.Add(Me.pnlAdmin)
        Me.tabHome.Controls.Add(Me.pnlSurveying)
        Me.tabHome.Location = New System.Drawing.Point(4, 22)
        Me.tabHome.Name = "tabHome"
        Me.tabHome.Padding = New System.Windows.Forms.Padding(3)
        Me.tabHome.Size = New System.Drawing.Size(780, 514)
        Me.tabHome.TabIndex = 0
        Me.tabHome.Text = "Home"
        '
        'lblMainTitle
        '
        Me.lblMainTitle.AutoSize = True
        Me.lblMainTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMainTitle.Location = New System.Drawing.Point(11, 482)
        Me.lblMainTitle.Name = "lblMainTitle"
        Me.lblMainTitle.Size = New System.Drawing.Size(150, 13)
        Me.lblMainTitle.TabIndex = 3
        Me.lblMainTitle.Text = "RD Concepts ForestStats"
        '
        'btnWebsite
        '
        Me.btnWebsite.Location = New System.Drawing.Point(612, 481)
        Me.btnWebsite.Name = "btnWebsite"
        Me.btnWebsite.Size = New System.Drawing.Size(118, 23)
        Me.btnWebsite.TabIndex = 2
        Me.btnWebsite.Text = "ObvoDor.net"
        Me.btnWebsite.UseVisualStyleBackColor = True
        '
        'pnlAdmin
        '
        Me.pnlAdmin.BackColor = System.Drawing.Color.White
        Me.pnlAdmin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAdmin.Controls.Add(Me.pctSynchronize)
        Me.pnlAdmin.Controls.Add(Me.pctExportData)
        Me.pnlAdmin.Controls.Add(Me.pctUnitOfMeasure)
        Me.pnlAdmin.Controls.Add(Me.pctLicensing)
        Me.pnlAdmin.Controls.Add(Me.pctStates)
        Me.pnlAdmin.Controls.Add(Me.pctSpecies)
        Me.pnlAdmin.Controls.Add(Me.pctSlopes)
        Me.pnlAdmin.Controls.Add(Me.pctPrisms)
        Me.pnlAdmin.Controls.Add(Me.pctTreeClasses)
        Me.pnlAdmin.Controls.Add(Me.lblMainAdmin)
        Me.pnlAdmin.Controls.Add(Me.pctPractices)
        Me.pnlAdmin.Location = New System.Drawing.Point(530, 47)
        Me.pnlAdmin.Name = "pnlAdmin"
        Me.pnlAdmin.Size = New System.Drawing.Size(223, 428)
        Me.pnlAdmin.TabIndex = 1
        '
        'pctSynchronize
        '
        Me.pctSynchronize.Image = My.Resources.Resources.Synch
        Me.pctSynchronize.Location = New System.Drawing.Point(132, 342)
        Me.pctSynchronize.Name = "pctSynchronize"
        Me.pctSynchronize.Size = New System.Drawing.Size(67, 67)
        Me.pctSynchronize.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctSynchronize.TabIndex = 10
        Me.pctSynchronize.TabStop = False
        '
        'pctExportData
        '
        Me.pctExportData.Image = My.Resources.Resources.Export
        Me.pctExportData.Location = New System.Drawing.Point(132, 269)
        Me.pctExportData.Name = "pctExportData"
        Me.pctExportData.Size = New System.Drawing.Size(67, 67)
        Me.pctExportData.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctExportData.TabIndex = 9
        Me.pctExportData.TabStop = False
        '
        'pctUnitOfMeasure
        '
        Me.pctUnitOfMeasure.Image = My.Resources.Resources.UnitsOfMeasure
        Me.pctUnitOfMeasure.Location = New System.Drawing.Point(132, 196)
        Me.pctUnitOfMeasure.Name = "pctUnitOfMeasure"
        Me.pctUnitOfMeasure.Size = New System.Drawing.Size(67, 67)
        Me.pctUnitOfMeasure.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctUnitOfMeasure.TabIndex = 8
        Me.pctUnitOfMeasure.TabStop = False
        '
        'pctLicensing
        '
        Me.pctLicensing.Image = My.Resources.Resources.Licenses
        Me.pctLicensing.Location = New System.Drawing.Point(132, 123)
        Me.pctLicensing.Name = "pctLicensing"
        Me.pctLicensing.Size = New System.Drawing.Size(67, 67)
        Me.pctLicensing.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctLicensing.TabIndex = 7
        Me.pctLicensing.TabStop = False
        '
        'pctStates
        '
        Me.pctStates.Image = My.Resources.Resources.States
        Me.pctStates.Location = New System.Drawing.Point(8, 342)
        Me.pctStates.Name = "pctStates"
        Me.pctStates.Size = New System.Drawing.Size(67, 67)
        Me.pctStates.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctStates.TabIndex = 6
        Me.pctStates.TabStop = False
        '
        'pctSpecies
        '
        Me.pctSpecies.Image = My.Resources.Resources.Species
        Me.pctSpecies.Location = New System.Drawing.Point(8, 269)
        Me.pctSpecies.Name = "pctSpecies"
        Me.pctSpecies.Size = New System.Drawing.Size(67, 67)
        Me.pctSpecies.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctSpecies.TabIndex = 5
        Me.pctSpecies.TabStop = False
        '
        'pctSlopes
        '
        Me.pctSlopes.Image = My.Resources.Resources.Slopes
        Me.pctSlopes.Location = New System.Drawing.Point(8, 196)
        Me.pctSlopes.Name = "pctSlopes"
        Me.pctSlopes.Size = New System.Drawing.Size(67, 67)
        Me.pctSlopes.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctSlopes.TabIndex = 4
        Me.pctSlopes.TabStop = False
        '
        'pctPrisms
        '
        Me.pctPrisms.Image = My.Resources.Resources.Prisms
        Me.pctPrisms.Location = New System.Drawing.Point(8, 123)
        Me.pctPrisms.Name = "pctPrisms"
        Me.pctPrisms.Size = New System.Drawing.Size(67, 67)
        Me.pctPrisms.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctPrisms.TabIndex = 3
        Me.pctPrisms.TabStop = False
        '
        'pctTreeClasses
        '
        Me.pctTreeClasses.Image = My.Resources.Resources.Classes
        Me.pctTreeClasses.Location = New System.Drawing.Point(132, 50)
        Me.pctTreeClasses.Name = "pctTreeClasses"
        Me.pctTreeClasses.Size = New System.Drawing.Size(67, 67)
        Me.pctTreeClasses.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctTreeClasses.TabIndex = 2
        Me.pctTreeClasses.TabStop = False
        '
        'lblMainAdmin
        '
        Me.lblMainAdmin.AutoSize = True
        Me.lblMainAdmin.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMainAdmin.Location = New System.Drawing.Point(3, 11)
        Me.lblMainAdmin.Name = "lblMainAdmin"
        Me.lblMainAdmin.Size = New System.Drawing.Size(154, 26)
        Me.lblMainAdmin.TabIndex = 1
        Me.lblMainAdmin.Text = "Administrator"
        '
        'pctPractices
        '
        Me.pctPractices.Image = My.Resources.Resources.Practices
        Me.pctPractices.InitialImage = CType(resources.GetObject("pctPractices.InitialImage"), System.Drawing.Image)
        Me.pctPractices.Location = New System.Drawing.Point(8, 50)
        Me.pctPractices.Name = "pctPractices"
        Me.pctPractices.Size = New System.Drawing.Size(67, 67)
        Me.pctPractices.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctPractices.TabIndex = 0
        Me.pctPractices.TabStop = False
        '
        'pnlSurveying
        '
        Me.pnlSurveying.BackColor = System.Drawing.Color.White
        Me.pnlSurveying.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSurveying.Controls.Add(Me.pctPlots)
        Me.pnlSurveying.Controls.Add(Me.pctStands)
        Me.pnlSurveying.Controls.Add(Me.pctProperties)
        Me.pnlSurveying.Controls.Add(Me.pctReport)
        Me.pnlSurveying.Controls.Add(Me.pctTrees)
        Me.pnlSurveying.Controls.Add(Me.pctRightArrow3)
        Me.pnlSurveying.Controls.Add(Me.pctRightArrow2)
        Me.pnlSurveying.Controls.Add(Me.pctRightArrow1)
        Me.pnlSurveying.Controls.Add(Me.pctSurveyor)
        Me.pnlSurveying.Controls.Add(Me.pctDownArrow2)
        Me.pnlSurveying.Controls.Add(Me.pctDownArrow1)
        Me.pnlSurveying.Controls.Add(Me.pctLandOwners)
        Me.pnlSurveying.Controls.Add(Me.lblMainSurveying)
        Me.pnlSurveying.Location = New System.Drawing.Point(10, 47)
        Me.pnlSurveying.Name = "pnlSurveying"
        Me.pnlSurveying.Size = New System.Drawing.Size(514, 428)
        Me.pnlSurveying.TabIndex = 0
        '
        'pctPlots
        '
        Me.pctPlots.Image = My.Resources.Resources.TreePlots
        Me.pctPlots.Location = New System.Drawing.Point(295, 196)
        Me.pctPlots.Name = "pctPlots"
        Me.pctPlots.Size = New System.Drawing.Size(67, 67)
        Me.pctPlots.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctPlots.TabIndex = 12
        Me.pctPlots.TabStop = False
        '
        'pctStands
        '
        Me.pctStands.Image = My.Resources.Resources.TreeStands
        Me.pctStands.Location = New System.Drawing.Point(149, 196)
        Me.pctStands.Name = "pctStands"
        Me.pctStands.Size = New System.Drawing.Size(67, 67)
        Me.pctStands.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctStands.TabIndex = 11
        Me.pctStands.TabStop = False
        '
        'pctProperties
        '
        Me.pctProperties.Image = My.Resources.Resources._Property
        Me.pctProperties.Location = New System.Drawing.Point(3, 196)
        Me.pctProperties.Name = "pctProperties"
        Me.pctProperties.Size = New System.Drawing.Size(67, 67)
        Me.pctProperties.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctProperties.TabIndex = 10
        Me.pctProperties.TabStop = False
        '
        'pctReport
        '
        Me.pctReport.Image = My.Resources.Resources.Reports
        Me.pctReport.Location = New System.Drawing.Point(8, 342)
        Me.pctReport.Name = "pctReport"
        Me.pctReport.Size = New System.Drawing.Size(67, 67)
        Me.pctReport.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctReport.TabIndex = 9
        Me.pctReport.TabStop = False
        '
        'pctTrees
        '
        Me.pctTrees.Image = My.Resources.Resources.Trees
        Me.pctTrees.Location = New System.Drawing.Point(441, 196)
        Me.pctTrees.Name = "pctTrees"
        Me.pctTrees.Size = New System.Drawing.Size(67, 67)
        Me.pctTrees.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctTrees.TabIndex = 8
        Me.pctTrees.TabStop = False
        '
        'pctRightArrow3
        '
        Me.pctRightArrow3.Image = My.Resources.Resources.RArrow
        Me.pctRightArrow3.Location = New System.Drawing.Point(368, 196)
        Me.pctRightArrow3.Name = "pctRightArrow3"
        Me.pctRightArrow3.Size = New System.Drawing.Size(67, 67)
        Me.pctRightArrow3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctRightArrow3.TabIndex = 7
        Me.pctRightArrow3.TabStop = False
        '
        'pctRightArrow2
        '
        Me.pctRightArrow2.Image = My.Resources.Resources.RArrow
        Me.pctRightArrow2.Location = New System.Drawing.Point(222, 196)
        Me.pctRightArrow2.Name = "pctRightArrow2"
        Me.pctRightArrow2.Size = New System.Drawing.Size(67, 67)
        Me.pctRightArrow2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctRightArrow2.TabIndex = 6
        Me.pctRightArrow2.TabStop = False
        '
        'pctRightArrow1
        '
        Me.pctRightArrow1.Image = My.Resources.Resources.RArrow
        Me.pctRightArrow1.Location = New System.Drawing.Point(76, 196)
        Me.pctRightArrow1.Name = "pctRightArrow1"
        Me.pctRightArrow1.Size = New System.Drawing.Size(67, 67)
        Me.pctRightArrow1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctRightArrow1.TabIndex = 5
        Me.pctRightArrow1.TabStop = False
        '
        'pctSurveyor
        '
        Me.pctSurveyor.Image = My.Resources.Resources.Surveyor
        Me.pctSurveyor.Location = New System.Drawing.Point(441, 50)
        Me.pctSurveyor.Name = "pctSurveyor"
        Me.pctSurveyor.Size = New System.Drawing.Size(67, 67)
        Me.pctSurveyor.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctSurveyor.TabIndex = 4
        Me.pctSurveyor.TabStop = False
        '
        'pctDownArrow2
        '
        Me.pctDownArrow2.Image = My.Resources.Resources.DArrow
        Me.pctDownArrow2.Location = New System.Drawing.Point(8, 269)
        Me.pctDownArrow2.Name = "pctDownArrow2"
        Me.pctDownArrow2.Size = New System.Drawing.Size(67, 67)
        Me.pctDownArrow2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctDownArrow2.TabIndex = 3
        Me.pctDownArrow2.TabStop = False
        '
        'pctDownArrow1
        '
        Me.pctDownArrow1.Image = My.Resources.Resources.DArrow
        Me.pctDownArrow1.Location = New System.Drawing.Point(8, 123)
        Me.pctDownArrow1.Name = "pctDownArrow1"
        Me.pctDownArrow1.Size = New System.Drawing.Size(67, 67)
        Me.pctDownArrow1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctDownArrow1.TabIndex = 2
        Me.pctDownArrow1.TabStop = False
        '
        'pctLandOwners
        '
        Me.pctLandOwners.Image = My.Resources.Resources.LandOwners
        Me.pctLandOwners.Location = New System.Drawing.Point(8, 50)
        Me.pctLandOwners.Name = "pctLandOwners"
        Me.pctLandOwners.Size = New System.Drawing.Size(67, 67)
        Me.pctLandOwners.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctLandOwners.TabIndex = 1
        Me.pctLandOwners.TabStop = False
        '
        'lblMainSurveying
        '
        Me.lblMainSurveying.AutoSize = True
        Me.lblMainSurveying.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMainSurveying.Location = New System.Drawing.Point(3, 11)
        Me.lblMainSurveying.Name = "lblMainSurveying"
        Me.lblMainSurveying.Size = New System.Drawing.Size(118, 26)
        Me.lblMainSurveying.TabIndex = 0
        Me.lblMainSurveying.Text = "Surveying"
        '
        'tabLandOwners
        '
        Me.tabLandOwners.BackColor = System.Drawing.Color.LimeGreen
        Me.tabLandOwners.Controls.Add(Me.grdLandOwners)
        Me.tabLandOwners.Controls.Add(Me.lstLOUSA)
        Me.tabLandOwners.Controls.Add(Me.txtLOLastUpdate)
        Me.tabLandOwners.Controls.Add(Me.txtLOCreated)
        Me.tabLandOwners.Controls.Add(Me.btnLOProp)
        Me.tabLandOwners.Controls.Add(Me.btnLOSearch)
        Me.tabLandOwners.Controls.Add(Me.lblLOLastUpdate)
        Me.tabLandOwners.Controls.Add(Me.lblLOCreated)
        Me.tabLandOwners.Controls.Add(Me.txtLOEMail)
        Me.tabLandOwners.Controls.Add(Me.lblLOEMail)
        Me.tabLandOwners.Controls.Add(Me.txtLOPhone)
        Me.tabLandOwners.Controls.Add(Me.lblLOPhone)
        Me.tabLandOwners.Controls.Add(Me.txtLOPostalCode)
        Me.tabLandOwners.Controls.Add(Me.lblLOPostalCode)
        Me.tabLandOwners.Controls.Add(Me.txtLOState)
        Me.tabLandOwners.Controls.Add(Me.cmbLOStates)
        Me.tabLandOwners.Controls.Add(Me.lblLOState)
        Me.tabLandOwners.Controls.Add(Me.txtLOCity)
        Me.tabLandOwners.Controls.Add(Me.lblLOCity)
        Me.tabLandOwners.Controls.Add(Me.txtLOAddr2)
        Me.tabLandOwners.Controls.Add(Me.txtLOAddr1)
        Me.tabLandOwners.Controls.Add(Me.txtLOName)
        Me.tabLandOwners.Controls.Add(Me.lblLOAddress)
        Me.tabLandOwners.Controls.Add(Me.lblLOName)
        Me.tabLandOwners.Location = New System.Drawing.Point(4, 22)
        Me.tabLandOwners.Name = "tabLandOwners"
        Me.tabLandOwners.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLandOwners.Size = New System.Drawing.Size(780, 514)
        Me.tabLandOwners.TabIndex = 1
        Me.tabLandOwners.Text = "LandOwners"
        '
        'grdLandOwners
        '
        Me.grdLandOwners.DataMember = ""
        Me.grdLandOwners.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdLandOwners.Location = New System.Drawing.Point(16, 223)
        Me.grdLandOwners.Name = "grdLandOwners"
        Me.grdLandOwners.PreferredColumnWidth = 162
        Me.grdLandOwners.ReadOnly = True
        Me.grdLandOwners.Size = New System.Drawing.Size(752, 288)
        Me.grdLandOwners.TabIndex = 9
        '
        'lstLOUSA
        '
        Me.lstLOUSA.FormattingEnabled = True
        Me.lstLOUSA.Location = New System.Drawing.Point(448, 96)
        Me.lstLOUSA.Name = "lstLOUSA"
        Me.lstLOUSA.Size = New System.Drawing.Size(120, 4)
        Me.lstLOUSA.TabIndex = 88
        Me.lstLOUSA.Visible = False
        '
        'txtLOLastUpdate
        '
        Me.txtLOLastUpdate.Location = New System.Drawing.Point(400, 192)
        Me.txtLOLastUpdate.MaxLength = 30
        Me.txtLOLastUpdate.Name = "txtLOLastUpdate"
        Me.txtLOLastUpdate.ReadOnly = True
        Me.txtLOLastUpdate.Size = New System.Drawing.Size(196, 20)
        Me.txtLOLastUpdate.TabIndex = 93
        Me.txtLOLastUpdate.TabStop = False
        '
        'txtLOCreated
        '
        Me.txtLOCreated.Location = New System.Drawing.Point(120, 192)
        Me.txtLOCreated.MaxLength = 30
        Me.txtLOCreated.Name = "txtLOCreated"
        Me.txtLOCreated.ReadOnly = True
        Me.txtLOCreated.Size = New System.Drawing.Size(196, 20)
        Me.txtLOCreated.TabIndex = 90
        Me.txtLOCreated.TabStop = False
        '
        'btnLOProp
        '
        Me.btnLOProp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLOProp.Location = New System.Drawing.Point(672, 184)
        Me.btnLOProp.Name = "btnLOProp"
        Me.btnLOProp.Size = New System.Drawing.Size(96, 32)
        Me.btnLOProp.TabIndex = 11
        Me.btnLOProp.Text = "Next"
        Me.btnLOProp.UseVisualStyleBackColor = True
        '
        'btnLOSearch
        '
        Me.btnLOSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLOSearch.Location = New System.Drawing.Point(672, 120)
        Me.btnLOSearch.Name = "btnLOSearch"
        Me.btnLOSearch.Size = New System.Drawing.Size(96, 32)
        Me.btnLOSearch.TabIndex = 10
        Me.btnLOSearch.Text = "Search"
        Me.btnLOSearch.UseVisualStyleBackColor = True
        '
        'lblLOLastUpdate
        '
        Me.lblLOLastUpdate.AutoSize = True
        Me.lblLOLastUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLOLastUpdate.Location = New System.Drawing.Point(320, 200)
        Me.lblLOLastUpdate.Name = "lblLOLastUpdate"
        Me.lblLOLastUpdate.Size = New System.Drawing.Size(76, 13)
        Me.lblLOLastUpdate.TabIndex = 92
        Me.lblLOLastUpdate.Text = "Last Update"
        Me.lblLOLastUpdate.Visible = False
        '
        'lblLOCreated
        '
        Me.lblLOCreated.AutoSize = True
        Me.lblLOCreated.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLOCreated.Location = New System.Drawing.Point(24, 200)
        Me.lblLOCreated.Name = "lblLOCreated"
        Me.lblLOCreated.Size = New System.Drawing.Size(51, 13)
        Me.lblLOCreated.TabIndex = 89
        Me.lblLOCreated.Text = "Created"
        Me.lblLOCreated.Visible = False
        '
        'txtLOEMail
        '
        Me.txtLOEMail.Location = New System.Drawing.Point(296, 160)
        Me.txtLOEMail.MaxLength = 50
        Me.txtLOEMail.Name = "txtLOEMail"
        Me.txtLOEMail.Size = New System.Drawing.Size(304, 20)
        Me.txtLOEMail.TabIndex = 8
        '
        'lblLOEMail
        '
        Me.lblLOEMail.AutoSize = True
        Me.lblLOEMail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLOEMail.Location = New System.Drawing.Point(240, 168)
        Me.lblLOEMail.Name = "lblLOEMail"
        Me.lblLOEMail.Size = New System.Drawing.Size(42, 13)
        Me.lblLOEMail.TabIndex = 87
        Me.lblLOEMail.Text = "E-Mail"
        '
        'txtLOPhone
        '
        Me.txtLOPhone.Location = New System.Drawing.Point(120, 160)
        Me.txtLOPhone.MaxLength = 12
        Me.txtLOPhone.Name = "txtLOPhone"
        Me.txtLOPhone.Size = New System.Drawing.Size(80, 20)
        Me.txtLOPhone.TabIndex = 7
        '
        'lblLOPhone
        '
        Me.lblLOPhone.AutoSize = True
        Me.lblLOPhone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLOPhone.Location = New System.Drawing.Point(32, 168)
        Me.lblLOPhone.Name = "lblLOPhone"
        Me.lblLOPhone.Size = New System.Drawing.Size(43, 13)
        Me.lblLOPhone.TabIndex = 86
        Me.lblLOPhone.Text = "Phone"
        '
        'txtLOPostalCode
        '
        Me.txtLOPostalCode.Location = New System.Drawing.Point(528, 128)
        Me.txtLOPostalCode.MaxLength = 10
        Me.txtLOPostalCode.Name = "txtLOPostalCode"
        Me.txtLOPostalCode.Size = New System.Drawing.Size(72, 20)
        Me.txtLOPostalCode.TabIndex = 6
        '
        'lblLOPostalCode
        '
        Me.lblLOPostalCode.AutoSize = True
        Me.lblLOPostalCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLOPostalCode.Location = New System.Drawing.Point(440, 136)
        Me.lblLOPostalCode.Name = "lblLOPostalCode"
        Me.lblLOPostalCode.Size = New System.Drawing.Size(58, 13)
        Me.lblLOPostalCode.TabIndex = 85
        Me.lblLOPostalCode.Text = "Zip Code"
        '
        'txtLOState
        '
        Me.txtLOState.Location = New System.Drawing.Point(376, 128)
        Me.txtLOState.MaxLength = 2
        Me.txtLOState.Name = "txtLOState"
        Me.txtLOState.Size = New System.Drawing.Size(32, 20)
        Me.txtLOState.TabIndex = 5
        '
        'cmbLOStates
        '
        Me.cmbLOStates.FormattingEnabled = True
        Me.cmbLOStates.Location = New System.Drawing.Point(376, 128)
        Me.cmbLOStates.Name = "cmbLOStates"
        Me.cmbLOStates.Size = New System.Drawing.Size(48, 21)
        Me.cmbLOStates.TabIndex = 5
        '
        'lblLOState
        '
        Me.lblLOState.AutoSize = True
        Me.lblLOState.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLOState.Location = New System.Drawing.Point(312, 136)
        Me.lblLOState.Name = "lblLOState"
        Me.lblLOState.Size = New System.Drawing.Size(37, 13)
        Me.lblLOState.TabIndex = 84
        Me.lblLOState.Text = "State"
        '
        'txtLOCity
        '
        Me.txtLOCity.Location = New System.Drawing.Point(120, 128)
        Me.txtLOCity.MaxLength = 30
        Me.txtLOCity.Name = "txtLOCity"
        Me.txtLOCity.Size = New System.Drawing.Size(192, 20)
        Me.txtLOCity.TabIndex = 4
        '
        'lblLOCity
        '
        Me.lblLOCity.AutoSize = True
        Me.lblLOCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLOCity.Location = New System.Drawing.Point(32, 128)
        Me.lblLOCity.Name = "lblLOCity"
        Me.lblLOCity.Size = New System.Drawing.Size(28, 13)
        Me.lblLOCity.TabIndex = 81
        Me.lblLOCity.Text = "City"
        '
        'txtLOAddr2
        '
        Me.txtLOAddr2.Location = New System.Drawing.Point(120, 96)
        Me.txtLOAddr2.MaxLength = 50
        Me.txtLOAddr2.Name = "txtLOAddr2"
        Me.txtLOAddr2.Size = New System.Drawing.Size(192, 20)
        Me.txtLOAddr2.TabIndex = 3
        '
        'txtLOAddr1
        '
        Me.txtLOAddr1.Location = New System.Drawing.Point(120, 64)
        Me.txtLOAddr1.MaxLength = 50
        Me.txtLOAddr1.Name = "txtLOAddr1"
        Me.txtLOAddr1.Size = New System.Drawing.Size(192, 20)
        Me.txtLOAddr1.TabIndex = 2
        '
        'txtLOName
        '
        Me.txtLOName.Location = New System.Drawing.Point(120, 32)
        Me.txtLOName.MaxLength = 50
        Me.txtLOName.Name = "txtLOName"
        Me.txtLOName.Size = New System.Drawing.Size(192, 20)
        Me.txtLOName.TabIndex = 1
        '
        'lblLOAddress
        '
        Me.lblLOAddress.AutoSize = True
        Me.lblLOAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLOAddress.Location = New System.Drawing.Point(32, 64)
        Me.lblLOAddress.Name = "lblLOAddress"
        Me.lblLOAddress.Size = New System.Drawing.Size(52, 13)
        Me.lblLOAddress.TabIndex = 78
        Me.lblLOAddress.Text = "Address"
        '
        'lblLOName
        '
        Me.lblLOName.AutoSize = True
        Me.lblLOName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLOName.Location = New System.Drawing.Point(32, 40)
        Me.lblLOName.Name = "lblLOName"
        Me.lblLOName.Size = New System.Drawing.Size(39, 13)
        Me.lblLOName.TabIndex = 0
        Me.lblLOName.Text = "Name"
        '
        'tabProperties
        '
        Me.tabProperties.BackColor = System.Drawing.Color.LimeGreen
        Me.tabProperties.Controls.Add(Me.lstPropUSA)
        Me.tabProperties.Controls.Add(Me.cmbPropRange)
        Me.tabProperties.Controls.Add(Me.cmbPropTownship)
        Me.tabProperties.Controls.Add(Me.cmbPropCounty)
        Me.tabProperties.Controls.Add(Me.grdProperties)
        Me.tabProperties.Controls.Add(Me.txtPropLastUpdate)
        Me.tabProperties.Controls.Add(Me.txtPropCreated)
        Me.tabProperties.Controls.Add(Me.lblPropLastUpdate)
        Me.tabProperties.Controls.Add(Me.lblPropCreated)
        Me.tabProperties.Controls.Add(Me.btnPropLO)
        Me.tabProperties.Controls.Add(Me.btnPropStand)
        Me.tabProperties.Controls.Add(Me.lblPropTimber)
        Me.tabProperties.Controls.Add(Me.chkPropTimber)
        Me.tabProperties.Controls.Add(Me.txtPropDescription)
        Me.tabProperties.Controls.Add(Me.lblPropDescription)
        Me.tabProperties.Controls.Add(Me.txtPropSection)
        Me.tabProperties.Controls.Add(Me.lblPropSection)
        Me.tabProperties.Controls.Add(Me.lblPropRange)
        Me.tabProperties.Controls.Add(Me.lblPropTownship)
        Me.tabProperties.Controls.Add(Me.lblPropCounty)
        Me.tabProperties.Controls.Add(Me.txtPropState)
        Me.tabProperties.Controls.Add(Me.cmbPropStates)
        Me.tabProperties.Controls.Add(Me.lblPropState)
        Me.tabProperties.Controls.Add(Me.txtPropLOName)
        Me.tabProperties.Controls.Add(Me.lblPropLOName)
        Me.tabProperties.Location = New System.Drawing.Point(4, 22)
        Me.tabProperties.Name = "tabProperties"
        Me.tabProperties.Size = New System.Drawing.Size(780, 514)
        Me.tabProperties.TabIndex = 2
        Me.tabProperties.Text = "Properties"
        '
        'lstPropUSA
        '
        Me.lstPropUSA.FormattingEnabled = True
        Me.lstPropUSA.Location = New System.Drawing.Point(479, 40)
        Me.lstPropUSA.Name = "lstPropUSA"
        Me.lstPropUSA.Size = New System.Drawing.Size(120, 4)
        Me.lstPropUSA.TabIndex = 89
        Me.lstPropUSA.Visible = False
        '
        'cmbPropRange
        '
        Me.cmbPropRange.FormattingEnabled = True
        Me.cmbPropRange.Location = New System.Drawing.Point(280, 81)
        Me.cmbPropRange.MaxLength = 50
        Me.cmbPropRange.Name = "cmbPropRange"
        Me.cmbPropRange.Size = New System.Drawing.Size(136, 21)
        Me.cmbPropRange.TabIndex = 4
        '
        'cmbPropTownship
        '
        Me.cmbPropTownship.FormattingEnabled = True
        Me.cmbPropTownship.Location = New System.Drawing.Point(80, 81)
        Me.cmbPropTownship.MaxLength = 50
        Me.cmbPropTownship.Name = "cmbPropTownship"
        Me.cmbPropTownship.Size = New System.Drawing.Size(136, 21)
        Me.cmbPropTownship.TabIndex = 3
        '
        'cmbPropCounty
        '
        Me.cmbPropCounty.FormattingEnabled = True
        Me.cmbPropCounty.Location = New System.Drawing.Point(280, 49)
        Me.cmbPropCounty.MaxLength = 50
        Me.cmbPropCounty.Name = "cmbPropCounty"
        Me.cmbPropCounty.Size = New System.Drawing.Size(138, 21)
        Me.cmbPropCounty.TabIndex = 2
        '
        'grdProperties
        '
        Me.grdProperties.DataMember = ""
        Me.grdProperties.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdProperties.Location = New System.Drawing.Point(16, 176)
        Me.grdProperties.Name = "grdProperties"
        Me.grdProperties.ReadOnly = True
        Me.grdProperties.Size = New System.Drawing.Size(752, 328)
        Me.grdProperties.TabIndex = 8
        '
        'txtPropLastUpdate
        '
        Me.txtPropLastUpdate.Location = New System.Drawing.Point(376, 144)
        Me.txtPropLastUpdate.MaxLength = 30
        Me.txtPropLastUpdate.Name = "txtPropLastUpdate"
        Me.txtPropLastUpdate.ReadOnly = True
        Me.txtPropLastUpdate.Size = New System.Drawing.Size(196, 20)
        Me.txtPropLastUpdate.TabIndex = 89
        Me.txtPropLastUpdate.TabStop = False
        '
        'txtPropCreated
        '
        Me.txtPropCreated.Location = New System.Drawing.Point(80, 144)
        Me.txtPropCreated.MaxLength = 30
        Me.txtPropCreated.Name = "txtPropCreated"
        Me.txtPropCreated.ReadOnly = True
        Me.txtPropCreated.Size = New System.Drawing.Size(196, 20)
        Me.txtPropCreated.TabIndex = 94
        Me.txtPropCreated.TabStop = False
        '
        'lblPropLastUpdate
        '
        Me.lblPropLastUpdate.AutoSize = True
        Me.lblPropLastUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropLastUpdate.Location = New System.Drawing.Point(288, 152)
        Me.lblPropLastUpdate.Name = "lblPropLastUpdate"
        Me.lblPropLastUpdate.Size = New System.Drawing.Size(76, 13)
        Me.lblPropLastUpdate.TabIndex = 88
        Me.lblPropLastUpdate.Text = "Last Update"
        '
        'lblPropCreated
        '
        Me.lblPropCreated.AutoSize = True
        Me.lblPropCreated.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropCreated.Location = New System.Drawing.Point(8, 152)
        Me.lblPropCreated.Name = "lblPropCreated"
        Me.lblPropCreated.Size = New System.Drawing.Size(51, 13)
        Me.lblPropCreated.TabIndex = 95
        Me.lblPropCreated.Text = "Created"
        '
        'btnPropLO
        '
        Me.btnPropLO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPropLO.Location = New System.Drawing.Point(584, 136)
        Me.btnPropLO.Name = "btnPropLO"
        Me.btnPropLO.Size = New System.Drawing.Size(96, 32)
        Me.btnPropLO.TabIndex = 9
        Me.btnPropLO.Text = "Previous"
        Me.btnPropLO.UseVisualStyleBackColor = True
        '
        'btnPropStand
        '
        Me.btnPropStand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPropStand.Location = New System.Drawing.Point(683, 136)
        Me.btnPropStand.Name = "btnPropStand"
        Me.btnPropStand.Size = New System.Drawing.Size(96, 32)
        Me.btnPropStand.TabIndex = 10
        Me.btnPropStand.Text = "Next"
        Me.btnPropStand.UseVisualStyleBackColor = True
        '
        'lblPropTimber
        '
        Me.lblPropTimber.AutoSize = True
        Me.lblPropTimber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropTimber.Location = New System.Drawing.Point(696, 116)
        Me.lblPropTimber.Name = "lblPropTimber"
        Me.lblPropTimber.Size = New System.Drawing.Size(45, 13)
        Me.lblPropTimber.TabIndex = 106
        Me.lblPropTimber.Text = "Timber"
        '
        'chkPropTimber
        '
        Me.chkPropTimber.AutoSize = True
        Me.chkPropTimber.Location = New System.Drawing.Point(747, 116)
        Me.chkPropTimber.Name = "chkPropTimber"
        Me.chkPropTimber.Size = New System.Drawing.Size(15, 14)
        Me.chkPropTimber.TabIndex = 7
        Me.chkPropTimber.UseVisualStyleBackColor = True
        '
        'txtPropDescription
        '
        Me.txtPropDescription.Location = New System.Drawing.Point(416, 112)
        Me.txtPropDescription.MaxLength = 50
        Me.txtPropDescription.Name = "txtPropDescription"
        Me.txtPropDescription.Size = New System.Drawing.Size(240, 20)
        Me.txtPropDescription.TabIndex = 6
        '
        'lblPropDescription
        '
        Me.lblPropDescription.AutoSize = True
        Me.lblPropDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropDescription.Location = New System.Drawing.Point(344, 117)
        Me.lblPropDescription.Name = "lblPropDescription"
        Me.lblPropDescription.Size = New System.Drawing.Size(71, 13)
        Me.lblPropDescription.TabIndex = 84
        Me.lblPropDescription.Text = "Description"
        '
        'txtPropSection
        '
        Me.txtPropSection.Location = New System.Drawing.Point(80, 112)
        Me.txtPropSection.MaxLength = 50
        Me.txtPropSection.Name = "txtPropSection"
        Me.txtPropSection.Size = New System.Drawing.Size(240, 20)
        Me.txtPropSection.TabIndex = 5
        '
        'lblPropSection
        '
        Me.lblPropSection.AutoSize = True
        Me.lblPropSection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropSection.Location = New System.Drawing.Point(8, 115)
        Me.lblPropSection.Name = "lblPropSection"
        Me.lblPropSection.Size = New System.Drawing.Size(50, 13)
        Me.lblPropSection.TabIndex = 85
        Me.lblPropSection.Text = "Section"
        '
        'lblPropRange
        '
        Me.lblPropRange.AutoSize = True
        Me.lblPropRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropRange.Location = New System.Drawing.Point(224, 85)
        Me.lblPropRange.Name = "lblPropRange"
        Me.lblPropRange.Size = New System.Drawing.Size(44, 13)
        Me.lblPropRange.TabIndex = 103
        Me.lblPropRange.Text = "Range"
        '
        'lblPropTownship
        '
        Me.lblPropTownship.AutoSize = True
        Me.lblPropTownship.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropTownship.Location = New System.Drawing.Point(8, 88)
        Me.lblPropTownship.Name = "lblPropTownship"
        Me.lblPropTownship.Size = New System.Drawing.Size(61, 13)
        Me.lblPropTownship.TabIndex = 86
        Me.lblPropTownship.Text = "Township"
        '
        'lblPropCounty
        '
        Me.lblPropCounty.AutoSize = True
        Me.lblPropCounty.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropCounty.Location = New System.Drawing.Point(176, 56)
        Me.lblPropCounty.Name = "lblPropCounty"
        Me.lblPropCounty.Size = New System.Drawing.Size(101, 13)
        Me.lblPropCounty.TabIndex = 87
        Me.lblPropCounty.Text = "County/Principal"
        '
        'txtPropState
        '
        Me.txtPropState.Location = New System.Drawing.Point(80, 49)
        Me.txtPropState.MaxLength = 2
        Me.txtPropState.Name = "txtPropState"
        Me.txtPropState.Size = New System.Drawing.Size(32, 20)
        Me.txtPropState.TabIndex = 1
        '
        'cmbPropStates
        '
        Me.cmbPropStates.FormattingEnabled = True
        Me.cmbPropStates.Location = New System.Drawing.Point(80, 48)
        Me.cmbPropStates.Name = "cmbPropStates"
        Me.cmbPropStates.Size = New System.Drawing.Size(48, 21)
        Me.cmbPropStates.TabIndex = 1
        '
        'lblPropState
        '
        Me.lblPropState.AutoSize = True
        Me.lblPropState.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropState.Location = New System.Drawing.Point(32, 56)
        Me.lblPropState.Name = "lblPropState"
        Me.lblPropState.Size = New System.Drawing.Size(37, 13)
        Me.lblPropState.TabIndex = 99
        Me.lblPropState.Text = "State"
        '
        'txtPropLOName
        '
        Me.txtPropLOName.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtPropLOName.Enabled = False
        Me.txtPropLOName.Location = New System.Drawing.Point(78, 16)
        Me.txtPropLOName.Name = "txtPropLOName"
        Me.txtPropLOName.ReadOnly = True
        Me.txtPropLOName.Size = New System.Drawing.Size(338, 20)
        Me.txtPropLOName.TabIndex = 97
        Me.txtPropLOName.TabStop = False
        '
        'lblPropLOName
        '
        Me.lblPropLOName.AutoSize = True
        Me.lblPropLOName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropLOName.Location = New System.Drawing.Point(6, 20)
        Me.lblPropLOName.Name = "lblPropLOName"
        Me.lblPropLOName.Size = New System.Drawing.Size(71, 13)
        Me.lblPropLOName.TabIndex = 98
        Me.lblPropLOName.Text = "LandOwner"
        '
        'tabStands
        '
        Me.tabStands.BackColor = System.Drawing.Color.LimeGreen
        Me.tabStands.Controls.Add(Me.grdStands)
        Me.tabStands.Controls.Add(Me.btnStandProp)
        Me.tabStands.Controls.Add(Me.btnStandPlot)
        Me.tabStands.Controls.Add(Me.txtStandLastUpdate)
        Me.tabStands.Controls.Add(Me.lblStandLastUpdate)
        Me.tabStands.Controls.Add(Me.txtStandCreated)
        Me.tabStands.Controls.Add(Me.lblStandCreated)
        Me.tabStands.Controls.Add(Me.txtStandYear)
        Me.tabStands.Controls.Add(Me.lblStandYear)
        Me.tabStands.Controls.Add(Me.cmbPractice)
        Me.tabStands.Controls.Add(Me.lblStandPractice)
        Me.tabStands.Controls.Add(Me.txtStandDesc)
        Me.tabStands.Controls.Add(Me.lblStandDesc)
        Me.tabStands.Controls.Add(Me.txtStandGPS)
        Me.tabStands.Controls.Add(Me.lblStandGPS)
        Me.tabStands.Controls.Add(Me.cmbSlope)
        Me.tabStands.Controls.Add(Me.lblStandSlope)
        Me.tabStands.Controls.Add(Me.cmbPrismFactor)
        Me.tabStands.Controls.Add(Me.lblStandPrismFactor)
        Me.tabStands.Controls.Add(Me.cmbStandingTree)
        Me.tabStands.Controls.Add(Me.txtStandAcreage)
        Me.tabStands.Controls.Add(Me.lblStandAcreage)
        Me.tabStands.Controls.Add(Me.calStandReadingDate)
        Me.tabStands.Controls.Add(Me.lblStandReadingDate)
        Me.tabStands.Controls.Add(Me.txtStandName)
        Me.tabStands.Controls.Add(Me.lblStandName)
        Me.tabStands.Controls.Add(Me.txtStandProperty)
        Me.tabStands.Controls.Add(Me.lblStandPropDescription)
        Me.tabStands.Location = New System.Drawing.Point(4, 22)
        Me.tabStands.Name = "tabStands"
        Me.tabStands.Size = New System.Drawing.Size(780, 514)
        Me.tabStands.TabIndex = 3
        Me.tabStands.Text = "Stands"
        '
        'grdStands
        '
        Me.grdStands.DataMember = ""
        Me.grdStands.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdStands.Location = New System.Drawing.Point(24, 238)
        Me.grdStands.Name = "grdStands"
        Me.grdStands.PreferredColumnWidth = 176
        Me.grdStands.ReadOnly = True
        Me.grdStands.Size = New System.Drawing.Size(744, 272)
        Me.grdStands.TabIndex = 11
        '
        'btnStandProp
        '
        Me.btnStandProp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStandProp.Location = New System.Drawing.Point(530, 168)
        Me.btnStandProp.Name = "btnStandProp"
        Me.btnStandProp.Size = New System.Drawing.Size(96, 32)
        Me.btnStandProp.TabIndex = 12
        Me.btnStandProp.Text = "Previous"
        Me.btnStandProp.UseVisualStyleBackColor = True
        '
        'btnStandPlot
        '
        Me.btnStandPlot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStandPlot.Location = New System.Drawing.Point(642, 168)
        Me.btnStandPlot.Name = "btnStandPlot"
        Me.btnStandPlot.Size = New System.Drawing.Size(96, 32)
        Me.btnStandPlot.TabIndex = 13
        Me.btnStandPlot.Text = "Next"
        Me.btnStandPlot.UseVisualStyleBackColor = True
        '
        'txtStandLastUpdate
        '
        Me.txtStandLastUpdate.Location = New System.Drawing.Point(392, 208)
        Me.txtStandLastUpdate.Name = "txtStandLastUpdate"
        Me.txtStandLastUpdate.ReadOnly = True
        Me.txtStandLastUpdate.Size = New System.Drawing.Size(196, 20)
        Me.txtStandLastUpdate.TabIndex = 97
        Me.txtStandLastUpdate.TabStop = False
        '
        'lblStandLastUpdate
        '
        Me.lblStandLastUpdate.AutoSize = True
        Me.lblStandLastUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandLastUpdate.Location = New System.Drawing.Point(312, 216)
        Me.lblStandLastUpdate.Name = "lblStandLastUpdate"
        Me.lblStandLastUpdate.Size = New System.Drawing.Size(76, 13)
        Me.lblStandLastUpdate.TabIndex = 96
        Me.lblStandLastUpdate.Text = "Last Update"
        Me.lblStandLastUpdate.Visible = False
        '
        'txtStandCreated
        '
        Me.txtStandCreated.Location = New System.Drawing.Point(112, 208)
        Me.txtStandCreated.MaxLength = 30
        Me.txtStandCreated.Name = "txtStandCreated"
        Me.txtStandCreated.ReadOnly = True
        Me.txtStandCreated.Size = New System.Drawing.Size(196, 20)
        Me.txtStandCreated.TabIndex = 95
        Me.txtStandCreated.Visible = False
        '
        'lblStandCreated
        '
        Me.lblStandCreated.AutoSize = True
        Me.lblStandCreated.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandCreated.Location = New System.Drawing.Point(16, 216)
        Me.lblStandCreated.Name = "lblStandCreated"
        Me.lblStandCreated.Size = New System.Drawing.Size(51, 13)
        Me.lblStandCreated.TabIndex = 94
        Me.lblStandCreated.Text = "Created"
        '
        'txtStandYear
        '
        Me.txtStandYear.Location = New System.Drawing.Point(452, 180)
        Me.txtStandYear.MaxLength = 4
        Me.txtStandYear.Name = "txtStandYear"
        Me.txtStandYear.Size = New System.Drawing.Size(52, 20)
        Me.txtStandYear.TabIndex = 10
        '
        'lblStandYear
        '
        Me.lblStandYear.AutoSize = True
        Me.lblStandYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandYear.Location = New System.Drawing.Point(400, 184)
        Me.lblStandYear.Name = "lblStandYear"
        Me.lblStandYear.Size = New System.Drawing.Size(33, 13)
        Me.lblStandYear.TabIndex = 104
        Me.lblStandYear.Text = "Year"
        '
        'cmbPractice
        '
        Me.cmbPractice.FormattingEnabled = True
        Me.cmbPractice.Location = New System.Drawing.Point(88, 179)
        Me.cmbPractice.Name = "cmbPractice"
        Me.cmbPractice.Size = New System.Drawing.Size(304, 21)
        Me.cmbPractice.TabIndex = 9
        '
        'lblStandPractice
        '
        Me.lblStandPractice.AutoSize = True
        Me.lblStandPractice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandPractice.Location = New System.Drawing.Point(8, 184)
        Me.lblStandPractice.Name = "lblStandPractice"
        Me.lblStandPractice.Size = New System.Drawing.Size(54, 13)
        Me.lblStandPractice.TabIndex = 103
        Me.lblStandPractice.Text = "Practice"
        '
        'txtStandDesc
        '
        Me.txtStandDesc.Location = New System.Drawing.Point(88, 128)
        Me.txtStandDesc.MaxLength = 255
        Me.txtStandDesc.Multiline = True
        Me.txtStandDesc.Name = "txtStandDesc"
        Me.txtStandDesc.Size = New System.Drawing.Size(416, 40)
        Me.txtStandDesc.TabIndex = 8
        '
        'lblStandDesc
        '
        Me.lblStandDesc.AutoSize = True
        Me.lblStandDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandDesc.Location = New System.Drawing.Point(8, 128)
        Me.lblStandDesc.Name = "lblStandDesc"
        Me.lblStandDesc.Size = New System.Drawing.Size(71, 13)
        Me.lblStandDesc.TabIndex = 43
        Me.lblStandDesc.Text = "Description"
        '
        'txtStandGPS
        '
        Me.txtStandGPS.Location = New System.Drawing.Point(272, 96)
        Me.txtStandGPS.MaxLength = 50
        Me.txtStandGPS.Name = "txtStandGPS"
        Me.txtStandGPS.Size = New System.Drawing.Size(232, 20)
        Me.txtStandGPS.TabIndex = 7
        '
        'lblStandGPS
        '
        Me.lblStandGPS.AutoSize = True
        Me.lblStandGPS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandGPS.Location = New System.Drawing.Point(232, 100)
        Me.lblStandGPS.Name = "lblStandGPS"
        Me.lblStandGPS.Size = New System.Drawing.Size(32, 13)
        Me.lblStandGPS.TabIndex = 13
        Me.lblStandGPS.Text = "GPS"
        '
        'cmbSlope
        '
        Me.cmbSlope.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSlope.FormattingEnabled = True
        Me.cmbSlope.Location = New System.Drawing.Point(96, 95)
        Me.cmbSlope.Name = "cmbSlope"
        Me.cmbSlope.Size = New System.Drawing.Size(48, 21)
        Me.cmbSlope.TabIndex = 6
        '
        'lblStandSlope
        '
        Me.lblStandSlope.AutoSize = True
        Me.lblStandSlope.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandSlope.Location = New System.Drawing.Point(8, 100)
        Me.lblStandSlope.Name = "lblStandSlope"
        Me.lblStandSlope.Size = New System.Drawing.Size(39, 13)
        Me.lblStandSlope.TabIndex = 47
        Me.lblStandSlope.Text = "Slope"
        '
        'cmbPrismFactor
        '
        Me.cmbPrismFactor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrismFactor.FormattingEnabled = True
        Me.cmbPrismFactor.Location = New System.Drawing.Point(456, 64)
        Me.cmbPrismFactor.Name = "cmbPrismFactor"
        Me.cmbPrismFactor.Size = New System.Drawing.Size(48, 21)
        Me.cmbPrismFactor.TabIndex = 5
        '
        'lblStandPrismFactor
        '
        Me.lblStandPrismFactor.AutoSize = True
        Me.lblStandPrismFactor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandPrismFactor.Location = New System.Drawing.Point(360, 69)
        Me.lblStandPrismFactor.Name = "lblStandPrismFactor"
        Me.lblStandPrismFactor.Size = New System.Drawing.Size(77, 13)
        Me.lblStandPrismFactor.TabIndex = 45
        Me.lblStandPrismFactor.Text = "Prism Factor"
        '
        'cmbStandingTree
        '
        Me.cmbStandingTree.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStandingTree.FormattingEnabled = True
        Me.cmbStandingTree.Items.AddRange(New Object() {"Standing Tree", "Log"})
        Me.cmbStandingTree.Location = New System.Drawing.Point(184, 64)
        Me.cmbStandingTree.Name = "cmbStandingTree"
        Me.cmbStandingTree.Size = New System.Drawing.Size(144, 21)
        Me.cmbStandingTree.TabIndex = 4
        '
        'txtStandAcreage
        '
        Me.txtStandAcreage.Location = New System.Drawing.Point(96, 64)
        Me.txtStandAcreage.MaxLength = 7
        Me.txtStandAcreage.Name = "txtStandAcreage"
        Me.txtStandAcreage.Size = New System.Drawing.Size(52, 20)
        Me.txtStandAcreage.TabIndex = 3
        '
        'lblStandAcreage
        '
        Me.lblStandAcreage.AutoSize = True
        Me.lblStandAcreage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandAcreage.Location = New System.Drawing.Point(8, 72)
        Me.lblStandAcreage.Name = "lblStandAcreage"
        Me.lblStandAcreage.Size = New System.Drawing.Size(54, 13)
        Me.lblStandAcreage.TabIndex = 44
        Me.lblStandAcreage.Text = "Acreage"
        '
        'calStandReadingDate
        '
        Me.calStandReadingDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.calStandReadingDate.Location = New System.Drawing.Point(634, 32)
        Me.calStandReadingDate.Name = "calStandReadingDate"
        Me.calStandReadingDate.Size = New System.Drawing.Size(104, 20)
        Me.calStandReadingDate.TabIndex = 2
        '
        'lblStandReadingDate
        '
        Me.lblStandReadingDate.AutoSize = True
        Me.lblStandReadingDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandReadingDate.Location = New System.Drawing.Point(514, 32)
        Me.lblStandReadingDate.Name = "lblStandReadingDate"
        Me.lblStandReadingDate.Size = New System.Drawing.Size(100, 13)
        Me.lblStandReadingDate.TabIndex = 38
        Me.lblStandReadingDate.Text = "Date of Reading"
        '
        'txtStandName
        '
        Me.txtStandName.Location = New System.Drawing.Point(88, 32)
        Me.txtStandName.MaxLength = 50
        Me.txtStandName.Name = "txtStandName"
        Me.txtStandName.Size = New System.Drawing.Size(416, 20)
        Me.txtStandName.TabIndex = 1
        '
        'lblStandName
        '
        Me.lblStandName.AutoSize = True
        Me.lblStandName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandName.Location = New System.Drawing.Point(8, 32)
        Me.lblStandName.Name = "lblStandName"
        Me.lblStandName.Size = New System.Drawing.Size(39, 13)
        Me.lblStandName.TabIndex = 99
        Me.lblStandName.Text = "Name"
        '
        'txtStandProperty
        '
        Me.txtStandProperty.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtStandProperty.Location = New System.Drawing.Point(88, 4)
        Me.txtStandProperty.Name = "txtStandProperty"
        Me.txtStandProperty.ReadOnly = True
        Me.txtStandProperty.Size = New System.Drawing.Size(416, 20)
        Me.txtStandProperty.TabIndex = 102
        Me.txtStandProperty.TabStop = False
        '
        'lblStandPropDescription
        '
        Me.lblStandPropDescription.AutoSize = True
        Me.lblStandPropDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandPropDescription.Location = New System.Drawing.Point(8, 8)
        Me.lblStandPropDescription.Name = "lblStandPropDescription"
        Me.lblStandPropDescription.Size = New System.Drawing.Size(54, 13)
        Me.lblStandPropDescription.TabIndex = 101
        Me.lblStandPropDescription.Text = "Property"
        '
        'tabPlots
        '
        Me.tabPlots.BackColor = System.Drawing.Color.LimeGreen
        Me.tabPlots.Controls.Add(Me.txtPlotProperty)
        Me.tabPlots.Controls.Add(Me.lblPlotProperty)
        Me.tabPlots.Controls.Add(Me.grdPlots)
        Me.tabPlots.Controls.Add(Me.grdTrees)
        Me.tabPlots.Controls.Add(Me.btnPlotStand)
        Me.tabPlots.Controls.Add(Me.btnPlotTree)
        Me.tabPlots.Controls.Add(Me.txtPlotLastUpdate)
        Me.tabPlots.Controls.Add(Me.lblPlotLastUpdate)
        Me.tabPlots.Controls.Add(Me.txtPlotCreated)
        Me.tabPlots.Controls.Add(Me.lblPlotCreated)
        Me.tabPlots.Controls.Add(Me.txtPlotNotes)
        Me.tabPlots.Controls.Add(Me.lblPlotNote)
        Me.tabPlots.Controls.Add(Me.txtPlotStandName)
        Me.tabPlots.Controls.Add(Me.lblPlotStandName)
        Me.tabPlots.Location = New System.Drawing.Point(4, 22)
        Me.tabPlots.Name = "tabPlots"
        Me.tabPlots.Size = New System.Drawing.Size(780, 514)
        Me.tabPlots.TabIndex = 4
        Me.tabPlots.Text = "Plots"
        '
        'txtPlotProperty
        '
        Me.txtPlotProperty.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtPlotProperty.Location = New System.Drawing.Point(590, 3)
        Me.txtPlotProperty.Name = "txtPlotProperty"
        Me.txtPlotProperty.ReadOnly = True
        Me.txtPlotProperty.Size = New System.Drawing.Size(180, 20)
        Me.txtPlotProperty.TabIndex = 92
        Me.txtPlotProperty.TabStop = False
        Me.txtPlotProperty.Visible = False
        '
        'lblPlotProperty
        '
        Me.lblPlotProperty.AutoSize = True
        Me.lblPlotProperty.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlotProperty.Location = New System.Drawing.Point(453, 11)
        Me.lblPlotProperty.Name = "lblPlotProperty"
        Me.lblPlotProperty.Size = New System.Drawing.Size(54, 13)
        Me.lblPlotProperty.TabIndex = 91
        Me.lblPlotProperty.Text = "Property"
        Me.lblPlotProperty.Visible = False
        '
        'grdPlots
        '
        Me.grdPlots.DataMember = ""
        Me.grdPlots.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdPlots.Location = New System.Drawing.Point(16, 272)
        Me.grdPlots.Name = "grdPlots"
        Me.grdPlots.PreferredColumnWidth = 219
        Me.grdPlots.ReadOnly = True
        Me.grdPlots.Size = New System.Drawing.Size(760, 232)
        Me.grdPlots.TabIndex = 3
        '
        'grdTrees
        '
        Me.grdTrees.DataMember = ""
        Me.grdTrees.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdTrees.Location = New System.Drawing.Point(16, 120)
        Me.grdTrees.Name = "grdTrees"
        Me.grdTrees.PreferredColumnWidth = 100
        Me.grdTrees.ReadOnly = True
        Me.grdTrees.Size = New System.Drawing.Size(760, 128)
        Me.grdTrees.TabIndex = 2
        '
        'btnPlotStand
        '
        Me.btnPlotStand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPlotStand.Location = New System.Drawing.Point(648, 32)
        Me.btnPlotStand.Name = "btnPlotStand"
        Me.btnPlotStand.Size = New System.Drawing.Size(96, 32)
        Me.btnPlotStand.TabIndex = 4
        Me.btnPlotStand.Text = "Previous"
        Me.btnPlotStand.UseVisualStyleBackColor = True
        '
        'btnPlotTree
        '
        Me.btnPlotTree.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPlotTree.Location = New System.Drawing.Point(650, 75)
        Me.btnPlotTree.Name = "btnPlotTree"
        Me.btnPlotTree.Size = New System.Drawing.Size(96, 32)
        Me.btnPlotTree.TabIndex = 5
        Me.btnPlotTree.Text = "Next"
        Me.btnPlotTree.UseVisualStyleBackColor = True
        '
        'txtPlotLastUpdate
        '
        Me.txtPlotLastUpdate.Location = New System.Drawing.Point(392, 88)
        Me.txtPlotLastUpdate.MaxLength = 30
        Me.txtPlotLastUpdate.Name = "txtPlotLastUpdate"
        Me.txtPlotLastUpdate.ReadOnly = True
        Me.txtPlotLastUpdate.Size = New System.Drawing.Size(196, 20)
        Me.txtPlotLastUpdate.TabIndex = 101
        Me.txtPlotLastUpdate.Visible = False
        '
        'lblPlotLastUpdate
        '
        Me.lblPlotLastUpdate.AutoSize = True
        Me.lblPlotLastUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlotLastUpdate.Location = New System.Drawing.Point(312, 96)
        Me.lblPlotLastUpdate.Name = "lblPlotLastUpdate"
        Me.lblPlotLastUpdate.Size = New System.Drawing.Size(76, 13)
        Me.lblPlotLastUpdate.TabIndex = 100
        Me.lblPlotLastUpdate.Text = "Last Update"
        '
        'txtPlotCreated
        '
        Me.txtPlotCreated.Location = New System.Drawing.Point(80, 88)
        Me.txtPlotCreated.MaxLength = 30
        Me.txtPlotCreated.Name = "txtPlotCreated"
        Me.txtPlotCreated.ReadOnly = True
        Me.txtPlotCreated.Size = New System.Drawing.Size(196, 20)
        Me.txtPlotCreated.TabIndex = 99
        Me.txtPlotCreated.TabStop = False
        '
        'lblPlotCreated
        '
        Me.lblPlotCreated.AutoSize = True
        Me.lblPlotCreated.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlotCreated.Location = New System.Drawing.Point(16, 96)
        Me.lblPlotCreated.Name = "lblPlotCreated"
        Me.lblPlotCreated.Size = New System.Drawing.Size(51, 13)
        Me.lblPlotCreated.TabIndex = 98
        Me.lblPlotCreated.Text = "Created"
        '
        'txtPlotNotes
        '
        Me.txtPlotNotes.Location = New System.Drawing.Point(56, 40)
        Me.txtPlotNotes.MaxLength = 255
        Me.txtPlotNotes.Multiline = True
        Me.txtPlotNotes.Name = "txtPlotNotes"
        Me.txtPlotNotes.Size = New System.Drawing.Size(528, 32)
        Me.txtPlotNotes.TabIndex = 1
        '
        'lblPlotNote
        '
        Me.lblPlotNote.AutoSize = True
        Me.lblPlotNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlotNote.Location = New System.Drawing.Point(16, 40)
        Me.lblPlotNote.Name = "lblPlotNote"
        Me.lblPlotNote.Size = New System.Drawing.Size(34, 13)
        Me.lblPlotNote.TabIndex = 85
        Me.lblPlotNote.Text = "Note"
        '
        'txtPlotStandName
        '
        Me.txtPlotStandName.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtPlotStandName.Location = New System.Drawing.Point(56, 8)
        Me.txtPlotStandName.Name = "txtPlotStandName"
        Me.txtPlotStandName.ReadOnly = True
        Me.txtPlotStandName.Size = New System.Drawing.Size(352, 20)
        Me.txtPlotStandName.TabIndex = 103
        Me.txtPlotStandName.TabStop = False
        '
        'lblPlotStandName
        '
        Me.lblPlotStandName.AutoSize = True
        Me.lblPlotStandName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlotStandName.Location = New System.Drawing.Point(16, 12)
        Me.lblPlotStandName.Name = "lblPlotStandName"
        Me.lblPlotStandName.Size = New System.Drawing.Size(40, 13)
        Me.lblPlotStandName.TabIndex = 102
        Me.lblPlotStandName.Text = "Stand"
        '
        'tabTrees
        '
        Me.tabTrees.BackColor = System.Drawing.Color.LimeGreen
        Me.tabTrees.Controls.Add(Me.btnTreeNewPlot)
        Me.tabTrees.Controls.Add(Me.btnTreeNextPlot)
        Me.tabTrees.Controls.Add(Me.btnTreePrevPlot)
        Me.tabTrees.Controls.Add(Me.btnTreePlot)
        Me.tabTrees.Controls.Add(Me.lblTreeHeight)
        Me.tabTrees.Controls.Add(Me.lblTreeSpecie)
        Me.tabTrees.Controls.Add(Me.lblTreeClass)
        Me.tabTrees.Controls.Add(Me.lblTreeLength)
        Me.tabTrees.Controls.Add(Me.lblTreeTenYear1)
        Me.tabTrees.Controls.Add(Me.lblTreeTenYear2)
        Me.tabTrees.Controls.Add(Me.lblTreeDBH)
        Me.tabTrees.Controls.Add(Me.lblTreeQuantity3)
        Me.tabTrees.Controls.Add(Me.lblTreeQuantity2)
        Me.tabTrees.Controls.Add(Me.lblTreequantity1)
        Me.tabTrees.Controls.Add(Me.lblTreeDiameter)
        Me.tabTrees.Controls.Add(Me.lblTreesPlot)
        Me.tabTrees.Controls.Add(Me.txtTreesPlot)
        Me.tabTrees.Controls.Add(Me.pnlTrees)
        Me.tabTrees.Location = New System.Drawing.Point(4, 22)
        Me.tabTrees.Name = "tabTrees"
        Me.tabTrees.Size = New System.Drawing.Size(780, 514)
        Me.tabTrees.TabIndex = 5
        Me.tabTrees.Text = "Trees"
        '
        'btnTreeNewPlot
        '
        Me.btnTreeNewPlot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTreeNewPlot.Location = New System.Drawing.Point(120, 48)
        Me.btnTreeNewPlot.Name = "btnTreeNewPlot"
        Me.btnTreeNewPlot.Size = New System.Drawing.Size(41, 34)
        Me.btnTreeNewPlot.TabIndex = 3
        Me.btnTreeNewPlot.Text = "New Plot"
        Me.btnTreeNewPlot.UseVisualStyleBackColor = True
        '
        'btnTreeNextPlot
        '
        Me.btnTreeNextPlot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTreeNextPlot.Location = New System.Drawing.Point(56, 48)
        Me.btnTreeNextPlot.Name = "btnTreeNextPlot"
        Me.btnTreeNextPlot.Size = New System.Drawing.Size(41, 34)
        Me.btnTreeNextPlot.TabIndex = 97
        Me.btnTreeNextPlot.Text = "Next Plot"
        Me.btnTreeNextPlot.UseVisualStyleBackColor = True
        '
        'btnTreePrevPlot
        '
        Me.btnTreePrevPlot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTreePrevPlot.Location = New System.Drawing.Point(8, 48)
        Me.btnTreePrevPlot.Name = "btnTreePrevPlot"
        Me.btnTreePrevPlot.Size = New System.Drawing.Size(41, 34)
        Me.btnTreePrevPlot.TabIndex = 1
        Me.btnTreePrevPlot.Text = "Prev Plot"
        Me.btnTreePrevPlot.UseVisualStyleBackColor = True
        '
        'btnTreePlot
        '
        Me.btnTreePlot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTreePlot.Location = New System.Drawing.Point(656, 48)
        Me.btnTreePlot.Name = "btnTreePlot"
        Me.btnTreePlot.Size = New System.Drawing.Size(96, 32)
        Me.btnTreePlot.TabIndex = 4
        Me.btnTreePlot.Text = "Previous"
        Me.btnTreePlot.UseVisualStyleBackColor = True
        '
        'lblTreeHeight
        '
        Me.lblTreeHeight.AutoSize = True
        Me.lblTreeHeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTreeHeight.Location = New System.Drawing.Point(360, 55)
        Me.lblTreeHeight.Name = "lblTreeHeight"
        Me.lblTreeHeight.Size = New System.Drawing.Size(50, 13)
        Me.lblTreeHeight.TabIndex = 87
        Me.lblTreeHeight.Text = "Height/"
        '
        'lblTreeSpecie
        '
        Me.lblTreeSpecie.AutoSize = True
        Me.lblTreeSpecie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTreeSpecie.Location = New System.Drawing.Point(192, 63)
        Me.lblTreeSpecie.Name = "lblTreeSpecie"
        Me.lblTreeSpecie.Size = New System.Drawing.Size(52, 13)
        Me.lblTreeSpecie.TabIndex = 83
        Me.lblTreeSpecie.Text = "Species"
        '
        'lblTreeClass
        '
        Me.lblTreeClass.AutoSize = True
        Me.lblTreeClass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTreeClass.Location = New System.Drawing.Point(432, 63)
        Me.lblTreeClass.Name = "lblTreeClass"
        Me.lblTreeClass.Size = New System.Drawing.Size(37, 13)
        Me.lblTreeClass.TabIndex = 85
        Me.lblTreeClass.Text = "Class"
        '
        'lblTreeLength
        '
        Me.lblTreeLength.AutoSize = True
        Me.lblTreeLength.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTreeLength.Location = New System.Drawing.Point(360, 71)
        Me.lblTreeLength.Name = "lblTreeLength"
        Me.lblTreeLength.Size = New System.Drawing.Size(46, 13)
        Me.lblTreeLength.TabIndex = 86
        Me.lblTreeLength.Text = "Length"
        '
        'lblTreeTenYear1
        '
        Me.lblTreeTenYear1.AutoSize = True
        Me.lblTreeTenYear1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTreeTenYear1.Location = New System.Drawing.Point(570, 55)
        Me.lblTreeTenYear1.Name = "lblTreeTenYear1"
        Me.lblTreeTenYear1.Size = New System.Drawing.Size(51, 13)
        Me.lblTreeTenYear1.TabIndex = 96
        Me.lblTreeTenYear1.Text = "10 Year"
        '
        'lblTreeTenYear2
        '
        Me.lblTreeTenYear2.AutoSize = True
        Me.lblTreeTenYear2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTreeTenYear2.Location = New System.Drawing.Point(570, 71)
        Me.lblTreeTenYear2.Name = "lblTreeTenYear2"
        Me.lblTreeTenYear2.Size = New System.Drawing.Size(47, 13)
        Me.lblTreeTenYear2.TabIndex = 88
        Me.lblTreeTenYear2.Text = "Growth"
        '
        'lblTreeDBH
        '
        Me.lblTreeDBH.AutoSize = True
        Me.lblTreeDBH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTreeDBH.Location = New System.Drawing.Point(304, 55)
        Me.lblTreeDBH.Name = "lblTreeDBH"
        Me.lblTreeDBH.Size = New System.Drawing.Size(39, 13)
        Me.lblTreeDBH.TabIndex = 84
        Me.lblTreeDBH.Text = "DBH/"
        '
        'lblTreeQuantity3
        '
        Me.lblTreeQuantity3.AutoSize = True
        Me.lblTreeQuantity3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTreeQuantity3.Location = New System.Drawing.Point(504, 71)
        Me.lblTreeQuantity3.Name = "lblTreeQuantity3"
        Me.lblTreeQuantity3.Size = New System.Drawing.Size(34, 13)
        Me.lblTreeQuantity3.TabIndex = 95
        Me.lblTreeQuantity3.Text = "Logs"
        '
        'lblTreeQuantity2
        '
        Me.lblTreeQuantity2.AutoSize = True
        Me.lblTreeQuantity2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTreeQuantity2.Location = New System.Drawing.Point(504, 55)
        Me.lblTreeQuantity2.Name = "lblTreeQuantity2"
        Me.lblTreeQuantity2.Size = New System.Drawing.Size(60, 13)
        Me.lblTreeQuantity2.TabIndex = 94
        Me.lblTreeQuantity2.Text = "of Trees/"
        '
        'lblTreequantity1
        '
        Me.lblTreequantity1.AutoSize = True
        Me.lblTreequantity1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTreequantity1.Location = New System.Drawing.Point(504, 42)
        Me.lblTreequantity1.Name = "lblTreequantity1"
        Me.lblTreequantity1.Size = New System.Drawing.Size(50, 13)
        Me.lblTreequantity1.TabIndex = 89
        Me.lblTreequantity1.Text = "Number"
        '
        'lblTreeDiameter
        '
        Me.lblTreeDiameter.AutoSize = True
        Me.lblTreeDiameter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTreeDiameter.Location = New System.Drawing.Point(296, 71)
        Me.lblTreeDiameter.Name = "lblTreeDiameter"
        Me.lblTreeDiameter.Size = New System.Drawing.Size(57, 13)
        Me.lblTreeDiameter.TabIndex = 93
        Me.lblTreeDiameter.Text = "Diameter"
        '
        'lblTreesPlot
        '
        Me.lblTreesPlot.AutoSize = True
        Me.lblTreesPlot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTreesPlot.Location = New System.Drawing.Point(40, 8)
        Me.lblTreesPlot.Name = "lblTreesPlot"
        Me.lblTreesPlot.Size = New System.Drawing.Size(29, 13)
        Me.lblTreesPlot.TabIndex = 91
        Me.lblTreesPlot.Text = "Plot"
        '
        'txtTreesPlot
        '
        Me.txtTreesPlot.Location = New System.Drawing.Point(80, 8)
        Me.txtTreesPlot.MaxLength = 255
        Me.txtTreesPlot.Multiline = True
        Me.txtTreesPlot.Name = "txtTreesPlot"
        Me.txtTreesPlot.ReadOnly = True
        Me.txtTreesPlot.Size = New System.Drawing.Size(672, 32)
        Me.txtTreesPlot.TabIndex = 92
        Me.txtTreesPlot.TabStop = False
        '
        'pnlTrees
        '
        Me.pnlTrees.Location = New System.Drawing.Point(40, 87)
        Me.pnlTrees.Name = "pnlTrees"
        Me.pnlTrees.Size = New System.Drawing.Size(712, 392)
        Me.pnlTrees.TabIndex = 82
        '
        'tabReports
        '
        Me.tabReports.BackColor = System.Drawing.Color.LimeGreen
        Me.tabReports.Controls.Add(Me.vwrReports)
        Me.tabReports.Controls.Add(Me.cmbReports)
        Me.tabReports.Controls.Add(Me.lblRptWaiting)
        Me.tabReports.Controls.Add(Me.lblReports)
        Me.tabReports.Controls.Add(Me.btnReports)
        Me.tabReports.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabReports.Location = New System.Drawing.Point(4, 22)
        Me.tabReports.Name = "tabReports"
        Me.tabReports.Size = New System.Drawing.Size(780, 514)
        Me.tabReports.TabIndex = 6
        Me.tabReports.Text = "Reports"
        '
        'vwrReports
        '
        Me.vwrReports.ActiveViewIndex = -1
        Me.vwrReports.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.vwrReports.Cursor = System.Windows.Forms.Cursors.Default
        Me.vwrReports.Location = New System.Drawing.Point(6, 52)
        Me.vwrReports.Name = "vwrReports"
        Me.vwrReports.ShowCloseButton = False
        Me.vwrReports.ShowRefreshButton = False
        Me.vwrReports.Size = New System.Drawing.Size(769, 460)
        Me.vwrReports.TabIndex = 3
        '
        'cmbReports
        '
        Me.cmbReports.FormattingEnabled = True
        Me.cmbReports.Location = New System.Drawing.Point(72, 16)
        Me.cmbReports.Name = "cmbReports"
        Me.cmbReports.Size = New System.Drawing.Size(488, 21)
        Me.cmbReports.Sorted = True
        Me.cmbReports.TabIndex = 1
        '
        'lblRptWaiting
        '
        Me.lblRptWaiting.AutoSize = True
        Me.lblRptWaiting.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRptWaiting.Location = New System.Drawing.Point(178, 245)
        Me.lblRptWaiting.Name = "lblRptWaiting"
        Me.lblRptWaiting.Size = New System.Drawing.Size(377, 25)
        Me.lblRptWaiting.TabIndex = 19
        Me.lblRptWaiting.Text = "Please wait while generating report....."
        Me.lblRptWaiting.Visible = False
        '
        'lblReports
        '
        Me.lblReports.AutoSize = True
        Me.lblReports.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReports.Location = New System.Drawing.Point(8, 24)
        Me.lblReports.Name = "lblReports"
        Me.lblReports.Size = New System.Drawing.Size(51, 13)
        Me.lblReports.TabIndex = 22
        Me.lblReports.Text = "Reports"
        '
        'btnReports
        '
        Me.btnReports.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReports.Location = New System.Drawing.Point(600, 16)
        Me.btnReports.Name = "btnReports"
        Me.btnReports.Size = New System.Drawing.Size(177, 24)
        Me.btnReports.TabIndex = 2
        Me.btnReports.Text = "Retrieve Report"
        Me.btnReports.UseVisualStyleBackColor = True
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.itmScreens, Me.itmSave, Me.itmCancel, Me.itmDelete, Me.itmReset, Me.itmHelp, Me.itmExit})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(784, 24)
        Me.mnuMain.TabIndex = 1
        Me.mnuMain.Text = "Main"
        '
        'itmScreens
        '
        Me.itmScreens.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.itmScrnSurveyor, Me.itmScrnLandOwners, Me.itmScrnProperties, Me.itmScrnStands, Me.itmScrnPlots, Me.itmScrnTrees, Me.itmScrnReports, Me.ToolStripSeparator1, Me.itmScrnPractices, Me.itmScrnPrisms, Me.itmScrnSlopes, Me.itmScrnSpecies, Me.itmScrnStates, Me.itmScrnTreeClasses, Me.ToolStripSeparator2, Me.itmScrnLicensing, Me.itmScrnUnitOfMeasure, Me.itmScrnExportData, Me.itmScrnSynchronize})
        Me.itmScreens.Name = "itmScreens"
        Me.itmScreens.Size = New System.Drawing.Size(59, 20)
        Me.itmScreens.Text = "&Screens"
        '
        'itmScrnSurveyor
        '
        Me.itmScrnSurveyor.Name = "itmScrnSurveyor"
        Me.itmScrnSurveyor.Size = New System.Drawing.Size(184, 22)
        Me.itmScrnSurveyor.Text = "Surveyor"
        '
        'itmScrnLandOwners
        '
        Me.itmScrnLandOwners.Name = "itmScrnLandOwners"
        Me.itmScrnLandOwners.Size = New System.Drawing.Size(184, 22)
        Me.itmScrnLandOwners.Text = "LandOwners"
        '
        'itmScrnProperties
        '
        Me.itmScrnProperties.Name = "itmScrnProperties"
        Me.itmScrnProperties.Size = New System.Drawing.Size(184, 22)
        Me.itmScrnProperties.Text = "Properties"
        '
        'itmScrnStands
        '
        Me.itmScrnStands.Name = "itmScrnStands"
        Me.itmScrnStands.Size = New System.Drawing.Size(184, 22)
        Me.itmScrnStands.Text = "Tree Stands"
        '
        'itmScrnPlots
        '
        Me.itmScrnPlots.Name = "itmScrnPlots"
        Me.itmScrnPlots.Size = New System.Drawing.Size(184, 22)
        Me.itmScrnPlots.Text = "Tree Plots"
        '
        'itmScrnTrees
        '
        Me.itmScrnTrees.Name = "itmScrnTrees"
        Me.itmScrnTrees.Size = New System.Drawing.Size(184, 22)
        Me.itmScrnTrees.Text = "Trees"
        '
        'itmScrnReports
        '
        Me.itmScrnReports.Name = "itmScrnReports"
        Me.itmScrnReports.Size = New System.Drawing.Size(184, 22)
        Me.itmScrnReports.Text = "Reports"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(181, 6)
        '
        'itmScrnPractices
        '
        Me.itmScrnPractices.Name = "itmScrnPractices"
        Me.itmScrnPractices.Size = New System.Drawing.Size(184, 22)
        Me.itmScrnPractices.Text = "Practices"
        '
        'itmScrnPrisms
        '
        Me.itmScrnPrisms.Name = "itmScrnPrisms"
        Me.itmScrnPrisms.Size = New System.Drawing.Size(184, 22)
        Me.itmScrnPrisms.Text = "Prisms"
        '
        'itmScrnSlopes
        '
        Me.itmScrnSlopes.Name = "itmScrnSlopes"
        Me.itmScrnSlopes.Size = New System.Drawing.Size(184, 22)
        Me.itmScrnSlopes.Text = "Slopes"
        '
        'itmScrnSpecies
        '
        Me.itmScrnSpecies.Name = "itmScrnSpecies"
        Me.itmScrnSpecies.Size = New System.Drawing.Size(184, 22)
        Me.itmScrnSpecies.Text = "Species"
        '
        'itmScrnStates
        '
        Me.itmScrnStates.Name = "itmScrnStates"
        Me.itmScrnStates.Size = New System.Drawing.Size(184, 22)
        Me.itmScrnStates.Text = "States and Territories"
        '
        'itmScrnTreeClasses
        '
        Me.itmScrnTreeClasses.Name = "itmScrnTreeClasses"
        Me.itmScrnTreeClasses.Size = New System.Drawing.Size(184, 22)
        Me.itmScrnTreeClasses.Text = "Tree Classes"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(181, 6)
        '
        'itmScrnLicensing
        '
        Me.itmScrnLicensing.Name = "itmScrnLicensing"
        Me.itmScrnLicensing.Size = New System.Drawing.Size(184, 22)
        Me.itmScrnLicensing.Text = "Licenses"
        '
        'itmScrnUnitOfMeasure
        '
        Me.itmScrnUnitOfMeasure.Name = "itmScrnUnitOfMeasure"
        Me.itmScrnUnitOfMeasure.Size = New System.Drawing.Size(184, 22)
        Me.itmScrnUnitOfMeasure.Text = "Units of Measure"
        '
        'itmScrnExportData
        '
        Me.itmScrnExportData.Name = "itmScrnExportData"
        Me.itmScrnExportData.Size = New System.Drawing.Size(184, 22)
        Me.itmScrnExportData.Text = "Export"
        '
        'itmScrnSynchronize
        '
        Me.itmScrnSynchronize.Name = "itmScrnSynchronize"
        Me.itmScrnSynchronize.Size = New System.Drawing.Size(184, 22)
        Me.itmScrnSynchronize.Text = "Sync"
        '
        'itmSave
        '
        Me.itmSave.Name = "itmSave"
        Me.itmSave.Size = New System.Drawing.Size(43, 20)
        Me.itmSave.Text = "&Save"
        Me.itmSave.Visible = False
        '
        'itmCancel
        '
        Me.itmCancel.Name = "itmCancel"
        Me.itmCancel.Size = New System.Drawing.Size(43, 20)
        Me.itmCancel.Text = "&New"
        Me.itmCancel.Visible = False
        '
        'itmDelete
        '
        Me.itmDelete.Name = "itmDelete"
        Me.itmDelete.Size = New System.Drawing.Size(52, 20)
        Me.itmDelete.Text = "&Delete"
        Me.itmDelete.Visible = False
        '
        'itmReset
        '
        Me.itmReset.Name = "itmReset"
        Me.itmReset.Size = New System.Drawing.Size(47, 20)
        Me.itmReset.Text = "&Reset"
        Me.itmReset.Visible = False
        '
        'itmHelp
        '
        Me.itmHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.itmEULA, Me.itmContact, Me.itmAbout})
        Me.itmHelp.Name = "itmHelp"
        Me.itmHelp.Size = New System.Drawing.Size(44, 20)
        Me.itmHelp.Text = "Help"
        '
        'itmEULA
        '
        Me.itmEULA.Name = "itmEULA"
        Me.itmEULA.Size = New System.Drawing.Size(187, 22)
        Me.itmEULA.Text = "EULA"
        '
        'itmContact
        '
        Me.itmContact.Name = "itmContact"
        Me.itmContact.Size = New System.Drawing.Size(187, 22)
        Me.itmContact.Text = "Contact RD Concepts"
        '
        'itmAbout
        '
        Me.itmAbout.Name = "itmAbout"
        Me.itmAbout.Size = New System.Drawing.Size(187, 22)
        Me.itmAbout.Text = "About"
        '
        'itmExit
        '
        Me.itmExit.Name = "itmExit"
        Me.itmExit.Size = New System.Drawing.Size(37, 20)
        Me.itmExit.Text = "E&xit"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.mnuMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "frmMain"
        Me.Text = "ForestStats"
        Me.tabMain.ResumeLayout(False)
        Me.tabHome.ResumeLayout(False)
        Me.tabHome.PerformLayout()
        Me.pnlAdmin.ResumeLayout(False)
        Me.pnlAdmin.PerformLayout()
        CType(Me.pctSynchronize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctExportData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctUnitOfMeasure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctLicensing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctStates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctSpecies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctSlopes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctPrisms, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctTreeClasses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctPractices, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSurveying.ResumeLayout(False)
        Me.pnlSurveying.PerformLayout()
        CType(Me.pctPlots, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctStands, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctTrees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctRightArrow3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctRightArrow2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctRightArrow1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctSurveyor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctDownArrow2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctDownArrow1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctLandOwners, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLandOwners.ResumeLayout(False)
        Me.tabLandOwners.PerformLayout()
        CType(Me.grdLandOwners, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabProperties.ResumeLayout(False)
        Me.tabProperties.PerformLayout()
        CType(Me.grdProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabStands.ResumeLayout(False)
        Me.tabStands.PerformLayout()
        CType(Me.grdStands, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPlots.ResumeLayout(False)
        Me.tabPlots.PerformLayout()
        CType(Me.grdPlots, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdTrees, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTrees.ResumeLayout(False)
        Me.tabTrees.PerformLayout()
        Me.tabReports.ResumeLayout(False)
        Me.tabReports.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
