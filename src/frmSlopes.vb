''' <summary>
''' Shows the rows that MainIO.SlopesRead returns in a grid, read when the form loads, and closes
''' MainIO's connection when the form closes.
''' </summary>
Public Class frmSlopes
    Inherits System.Windows.Forms.Form
    Dim bChange As Boolean
    Dim dtSlopes As New DataTable
    Dim oIO As New MainIO

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmSlopes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SlopesReset()
    End Sub

    Private Sub SlopesReset()

        ' Any error while reading or binding is shown in a message box, and the grid keeps what it
        ' had.
        On Error GoTo ErrHandler

        dtSlopes = oIO.SlopesRead
        grdSlopes.DataSource = dtSlopes

        Exit Sub

ErrHandler:
        MsgBox("Error: " & Err.Description)

    End Sub

    Private Sub CallCloseForm()
        Me.Close()
    End Sub

    Private Sub itmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmClose.Click
        CallCloseForm()
    End Sub

    ''' <summary>
    ''' Runs on every close, including the one started by itmClose.
    ''' </summary>
    Private Sub frmSlopes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        oIO.CloseConnection()
    End Sub
End Class
