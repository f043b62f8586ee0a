' Declares the designer-managed half of the main window and the form's private state. The controls
' are a tab control with pages for home, land owners, properties, stands, plots, trees and
' reports; a menu strip of screen items; two panels of picture-box icons; one DataGrid per record
' level; and a Crystal Reports viewer. Every control field is Friend WithEvents, so handlers
' elsewhere in the partial class can bind to them with Handles clauses. The private region adds a
' change flag, one Date per record level and integer layout constants. With Strict On and Infer
' Off, every local needs an explicit type and every narrowing conversion needs an explicit cast.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SQLite
Imports CrystalDecisions.CrystalReports.Engine
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new object to any WithEvents field at runtime detaches its Handles-bound
    ''' handlers from the old control and attaches them to the new one. On screen, tab order follows
    ''' the TabPages collection, not the order of these declarations.
    ''' </summary>
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tabHome As System.Windows.Forms.TabPage
    Friend WithEvents pnlSurveying As System.Windows.Forms.Panel
    Friend WithEvents tabLandOwners As System.Windows.Forms.TabPage
    Friend WithEvents tabProperties As System.Windows.Forms.TabPage
    Friend WithEvents tabStands As System.Windows.Forms.TabPage
    Friend WithEvents tabPlots As System.Windows.Forms.TabPage
    Friend WithEvents tabTrees As System.Windows.Forms.TabPage
    Friend WithEvents tabReports As System.Windows.Forms.TabPage
    ''' <summary>
    ''' The itmScrn items and the two separators declared below are only fields here. Whether they
    ''' sit under itmScreens, and in what order, depends on how they are added to a DropDownItems
    ''' collection.
    ''' </summary>
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents itmScreens As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents itmHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents itmExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlAdmin As System.Windows.Forms.Panel
    Friend WithEvents pctPractices As System.Windows.Forms.PictureBox
    Friend WithEvents pctTreeClasses As System.Windows.Forms.PictureBox
    Friend WithEvents lblMainAdmin As System.Windows.Forms.Label
    Friend WithEvents pctPrisms As System.Windows.Forms.PictureBox
    Friend WithEvents pctSlopes As System.Windows.Forms.PictureBox
    Friend WithEvents pctSpecies As System.Windows.Forms.PictureBox
    Friend WithEvents pctStates As System.Windows.Forms.PictureBox
    Friend WithEvents pctLicensing As System.Windows.Forms.PictureBox
    Friend WithEvents pctUnitOfMeasure As System.Windows.Forms.PictureBox
    Friend WithEvents pctExportData As System.Windows.Forms.PictureBox
    Friend WithEvents pctSynchronize As System.Windows.Forms.PictureBox
    Friend WithEvents pctLandOwners As System.Windows.Forms.PictureBox
    Friend WithEvents lblMainSurveying As System.Windows.Forms.Label
    ''' <summary>
    ''' The arrow PictureBoxes are declared like the icon boxes and can raise Click through
    ''' WithEvents in the same way.
    ''' </summary>
    Friend WithEvents pctDownArrow1 As System.Windows.Forms.PictureBox
    Friend WithEvents pctSurveyor As System.Windows.Forms.PictureBox
    Friend WithEvents pctDownArrow2 As System.Windows.Forms.PictureBox
    Friend WithEvents pctRightArrow1 As System.Windows.Forms.PictureBox
    Friend WithEvents pctTrees As System.Windows.Forms.PictureBox
    Friend WithEvents pctRightArrow3 As System.Windows.Forms.PictureBox
    Friend WithEvents pctRightArrow2 As System.Windows.Forms.PictureBox
    Friend WithEvents pctReport As System.Windows.Forms.PictureBox
    Friend WithEvents pctProperties As System.Windows.Forms.PictureBox
    Friend WithEvents pctStands As System.Windows.Forms.PictureBox
    Friend WithEvents pctPlots As System.Windows.Forms.PictureBox
    Friend WithEvents lblMainTitle As System.Windows.Forms.Label
    Friend WithEvents btnWebsite As System.Windows.Forms.Button
    Friend WithEvents itmScrnSurveyor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents itmScrnLandOwners As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents itmScrnProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents itmScrnStands As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents itmScrnPlots As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents itmScrnTrees As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents itmScrnReports As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents itmScrnPractices As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents itmScrnPrisms As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents itmScrnSlopes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents itmScrnSpecies As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents itmScrnStates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents itmScrnTreeClasses As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents itmScrnLicensing As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents itmScrnUnitOfMeasure As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents itmScrnExportData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents itmScrnSynchronize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents itmContact As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents itmAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblLOState As System.Windows.Forms.Label
    Friend WithEvents txtLOCity As System.Windows.Forms.TextBox
    Friend WithEvents lblLOCity As System.Windows.Forms.Label
    Friend WithEvents txtLOAddr2 As System.Windows.Forms.TextBox
    Friend WithEvents txtLOAddr1 As System.Windows.Forms.TextBox
    Friend WithEvents txtLOName As System.Windows.Forms.TextBox
    Friend WithEvents lblLOAddress As System.Windows.Forms.Label
    Friend WithEvents btnPlotTree As System.Windows.Forms.Button
    Friend WithEvents txtPlotLastUpdate As System.Windows.Forms.TextBox
    Friend WithEvents lblPlotLastUpdate As System.Windows.Forms.Label
    Friend WithEvents txtPlotCreated As System.Windows.Forms.TextBox
    Friend WithEvents lblPlotCreated As System.Windows.Forms.Label
    Friend WithEvents txtPlotNotes As System.Windows.Forms.TextBox
    Friend WithEvents lblPlotNote As System.Windows.Forms.Label
    Friend WithEvents txtPlotStandName As System.Windows.Forms.TextBox
    Friend WithEvents lblPlotStandName As System.Windows.Forms.Label
    ''' <summary>
    ''' lstLOUSA and lstPropUSA are plain ListBox fields. What they list and how a selection reaches
    ''' the record depends on how their Items or DataSource are filled.
    ''' </summary>
    Friend WithEvents lstLOUSA As System.Windows.Forms.ListBox
    Friend WithEvents itmEULA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlTrees As System.Windows.Forms.Panel
    ''' <summary>
    ''' These are the legacy DataGrid, not DataGridView. Column layout comes from DataGridTableStyle
    ''' objects matched by MappingName. The current row is tracked by the CurrencyManager that the
    ''' form's BindingContext holds for the bound source, so moving the selection in code goes
    ''' through that manager.
    ''' </summary>
    Friend WithEvents grdLandOwners As System.Windows.Forms.DataGrid
    Friend WithEvents grdProperties As System.Windows.Forms.DataGrid
    Friend WithEvents grdStands As System.Windows.Forms.DataGrid
    Friend WithEvents grdPlots As System.Windows.Forms.DataGrid
    Friend WithEvents grdTrees As System.Windows.Forms.DataGrid
    Friend WithEvents cmbPropRange As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPropTownship As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPropCounty As System.Windows.Forms.ComboBox
    Friend WithEvents txtPlotProperty As System.Windows.Forms.TextBox
    Friend WithEvents lblPlotProperty As System.Windows.Forms.Label
    Friend WithEvents lstPropUSA As System.Windows.Forms.ListBox
    Friend WithEvents lblTreequantity1 As System.Windows.Forms.Label
    Friend WithEvents lblTreeDiameter As System.Windows.Forms.Label
    Friend WithEvents lblTreesPlot As System.Windows.Forms.Label
    Friend WithEvents txtTreesPlot As System.Windows.Forms.TextBox
    Friend WithEvents lblTreeClass As System.Windows.Forms.Label
    Friend WithEvents lblTreeLength As System.Windows.Forms.Label
    Friend WithEvents lblTreeTenYear1 As System.Windows.Forms.Label
    Friend WithEvents lblTreeTenYear2 As System.Windows.Forms.Label
    Friend WithEvents lblTreeDBH As System.Windows.Forms.Label
    Friend WithEvents lblTreeQuantity3 As System.Windows.Forms.Label
    Friend WithEvents lblTreeQuantity2 As System.Windows.Forms.Label
    ''' <summary>
    ''' The four tree-page buttons are separate fields, and each needs its own handler or a shared
    ''' Handles list to respond.
    ''' </summary>
    Friend WithEvents btnTreeNewPlot As System.Windows.Forms.Button
    Friend WithEvents btnTreeNextPlot As System.Windows.Forms.Button
    Friend WithEvents btnTreePrevPlot As System.Windows.Forms.Button
    Friend WithEvents btnTreePlot As System.Windows.Forms.Button
    Friend WithEvents lblTreeHeight As System.Windows.Forms.Label
    Friend WithEvents lblTreeSpecie As System.Windows.Forms.Label
    Friend WithEvents cmbReports As System.Windows.Forms.ComboBox
    Friend WithEvents lblRptWaiting As System.Windows.Forms.Label
    Friend WithEvents lblReports As System.Windows.Forms.Label
    Friend WithEvents btnReports As System.Windows.Forms.Button
    ''' <summary>
    ''' The viewer's namespace, CrystalDecisions.Windows.Forms, is not imported, hence the full
    ''' name. The imported Engine namespace supplies ReportDocument, a type that the viewer's
    ''' ReportSource can accept.
    ''' </summary>
    Friend WithEvents vwrReports As CrystalDecisions.Windows.Forms.CrystalReportViewer
    ''' <summary>
    ''' This file imports neither System.Windows.Forms nor System.Drawing, so the unqualified
    ''' ToolStripSeparator declaration depends on project-level imports.
    ''' </summary>
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator

#Region "Variable Declarations"
    ''' <summary>
    ''' As a Const, this is fixed at compile time and shared by every instance. It is not the value
    ''' an unassigned Date field holds, so code testing the fields below for "not yet set" must pick
    ''' one sentinel and use it consistently.
    ''' </summary>
    Private Const dtInitial As DateTime = #1/1/1900#            'Date variable which is used by the databinding
    ''' <summary>
    ''' A Boolean field starts as False, so a newly created form begins with no pending changes
    ''' until some code sets it.
    ''' </summary>
    Private bChange As Boolean                                  'Determines if records have been changes since last save or cancel

    ''' <summary>
    ''' These five Date fields, one per record level, each hold #1/1/0001# (Date.MinValue) until
    ''' assigned, not dtInitial's 1900 value. A comparison against dtInitial therefore will not
    ''' match an untouched field.
    ''' </summary>
    Private dtLOSelect As Date
    Private dtPropSelect As Date
    Private dtStandSelect As Date
    Private dtPlotSelect As Date
    Private dtTreeSelect As Date

    'Forms being called by front navigation screen

    'Data tables to hold the LO, Property, Stand, Plot, Tree data grids

    Private Const iColumns As Integer = 9                       'Holds number of fields on a tree record
    ''' <summary>
    ''' Private Const members are implicitly Shared, and the compiler substitutes their values at
    ''' each use. Changing one needs a rebuild and cannot be done per instance or at runtime.
    ''' </summary>
    Private Const iInitRow As Integer = 0                       'Initial row of values used
    ''' <summary>
    ''' Declared as Integer, so any arithmetic that combines it with control sizes under Option
    ''' Strict stays Integer unless a wider type enters the expression.
    ''' </summary>
    Private Const iInitYLoc As Integer = 8                      'Initial Y location for first row of values
    ''' <summary>
    ''' This is a starting value only. If other controls on the same container already use tab
    ''' indexes at or above 5, ties are resolved by z-order, so focus order may not follow creation
    ''' order.
    ''' </summary>
    Private Const iInitTabIndex As Integer = 5                  'Initial tab index used

    'Indicates seperate conditions
#End Region
End Class
