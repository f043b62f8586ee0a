''' <summary>
''' Shows a read-only grid of states read through a MainIO instance when the form loads; choosing
''' the close item calls Me.Close, which raises Closing, where that instance's connection is closed.
''' </summary>
Public Class frmStates

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region " Data Members"
    Private bChange As Boolean
    Private dtStates As New DataTable
    Private oIO As New MainIO
#End Region

    Private Sub frmStates_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        StatesReset()
    End Sub

    Private Sub StatesReset()
        ' Any error while reading or binding shows its description and leaves the grid's previous
        ' data source in place.
        On Error GoTo ProcedureError
        grdStates.ReadOnly = True
        dtStates = oIO.StatesRead()
        grdStates.DataSource = dtStates
        Return
ProcedureError:
        MsgBox("Error: " & Err.Description)
    End Sub
    Private Sub CallCloseForm()
        Me.Close()
    End Sub

    Private Sub itmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmClose.Click
        CallCloseForm()
    End Sub

    Private Sub frmStates_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        oIO.CloseConnection()
    End Sub

End Class
