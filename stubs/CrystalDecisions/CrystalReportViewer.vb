' Stand-in for the Crystal Reports viewer control, which can't be had on this machine.
' RefreshReport runs the report's SELECT against the database its tables log on to and
' shows the rows in a grid.
Imports System.Data
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine

Namespace CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly grdRows As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True,
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False}

        Public Property ReportSource As Object
        Public Property ActiveViewIndex As Integer
        Public Property ShowCloseButton As Boolean = True
        Public Property ShowRefreshButton As Boolean = True

        Public Sub New()
            Controls.Add(grdRows)
        End Sub

        ''' <summary>The rows shown, Nothing when no report is shown.</summary>
        Public ReadOnly Property Rows As DataTable
            Get
                Return TryCast(grdRows.DataSource, DataTable)
            End Get
        End Property

        Public Sub RefreshReport()
            Dim crReport As ReportDocument = TryCast(ReportSource, ReportDocument)
            If crReport Is Nothing OrElse crReport.Database.Tables.Count = 0 Then
                grdRows.DataSource = Nothing
                Return
            End If
            Dim dtRows As New DataTable
            Using oConn As New System.Data.SQLite.SQLiteConnection(crReport.Database.Tables(0).ConnectionString())
                oConn.Open()
                Using oAdapter As New System.Data.SQLite.SQLiteDataAdapter(crReport.SelectText, oConn)
                    oAdapter.Fill(dtRows)
                End Using
            End Using
            grdRows.DataSource = dtRows
        End Sub

        Public Sub Zoom(iZoomLevel As Integer)
        End Sub
    End Class

End Namespace
