Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Imports System.Data.SQLite

Imports System.IO			'Directory Information
Imports System.Drawing.Color		'Initial Background
Imports System.Math			'Use Math Functions
Imports System.Drawing.Text

Imports System.Net			'Internet access
Imports System.Security.Cryptography


Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

	'Whole module variables
	Private oIO As New MainIO	'This for almost all file input/output

	'Previous selection times
	Private dtLOSelectPrev As Date = dtInitial
	Private dtPropSelectPrev As Date = dtInitial
	Private dtStandSelectPrev As Date = dtInitial
	Private dtPlotSelectPrev As Date = dtInitial
	Private dtTreeSelectPrev As Date = dtInitial

	'Declared to avoid multiple launches of forms
	Private frmAbout As New frmAbout
	Private frmSurveyor As New frmSurveyor
	Private frmStates As New frmStates
	Private frmSpecies As New frmSpecies
	Private frmUnitOfMeasure As New frmUnitOfMeasure
	Private frmTreeClasses As New frmTreeClasses
	Private frmPrisms As New frmPrisms
	Private frmSlopes As New frmSlopes
	Private frmSynchronize As New frmSynchronize
	Private frmCopying As New frmCopying
	Private frmLicensing As New frmLicensing
	Private frmEULA As New frmEULA

	'New processing Forms added
	Private frmTreeClassSplit As New frmTreeClassSplit
	Private frmPractices As New frmPractices

	'For displaying:
	Private dtLandOwners As New DataTable	'For populating LOGrid
	Private dtProperties As New DataTable	'For populating PropGrid
	Private dtStands As New DataTable	'For populating StandGrid
	Private dtPlots As New DataTable	'For populating PlotGrid
	Private dtTrees As New DataTable	'For populating TreeGrid

	'For populating PropGrid, StandGrid, PlotGrid, TreeGrid
	Private iRow As Integer = iInitRow
	Private iYLoc As Integer = iInitYLoc
	Private iTabIndex As Integer = 1 'Start TabIndex at 1, the ItemNo will be at 0
	Private iYInc As Integer = 32

	'Tree Grid Variables
	Private iIndexStandingTree As Integer = 0
	Private iIndexSpecies 	   As Integer = 0
	Private iIndexClass 	   As Integer = 0
	''' <summary>
	''' White and LightGray resolve through the System.Drawing.Color import.
	''' </summary>
	Private colOdd  As Color = White
	Private colEven As Color = LightGray
	'New(Permit Change): Inset new Tree Record
	Private WithEvents btnInsert As New Button
	''' <summary>
	''' WithEvents lets Handles clauses bind to these fields; assigning a new control to one moves
	''' its handlers to that control.
	''' </summary>
	Private WithEvents cmbSpecies As New ComboBox
	Private WithEvents txtTreeDBH As New TextBox
	Private WithEvents txtTreeLength As New TextBox
	Private WithEvents cmbClass As New ComboBox
	Private WithEvents txtTreeQuantity As New TextBox
	Private WithEvents txtTreeTenYear As New TextBox
	Private WithEvents btnRemove As New Button
	'New(Licensing & Class Split)
	Private txtTreeClassSplit As New TextBox

	'Global Booleans
	Private bInitialLoad As Boolean = True
	Private bSurveyorFile As Boolean = False
	Private bUnitOfMeasureFile As Boolean = False
	Private bLicensing As Boolean = False
	Private bTreePopulate As Boolean = False

	''' <summary>
	''' Field initializers run before InitializeComponent, so every dialog form and DataTable above
	''' exists before any designer control does.
	''' </summary>
	Public Sub New()
		InitializeComponent()
	End Sub

	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			' Components are released only when disposing is True, because during finalization
			' other managed objects may already be gone.
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			' Finally makes the base Dispose run even when disposing the components throws, so the
			' form's own handle is still released.
			MyBase.Dispose(disposing)
		End Try
	End Sub

End Class
