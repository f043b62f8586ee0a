' Lets the user pick a folder and export the system's data there, either as XML or through the CSV
' export, and then closes. Loading runs Reset, which opens the folder dialog at once. A cancelled
' dialog or a missing folder closes the form before it is used. Every close path runs Closing,
' which ends the MainIO connection.
Imports System.ComponentModel
Imports system.IO
Public Class frmCopying
    Inherits System.Windows.Forms.Form
    Private oIO As New MainIO
    Private sMsg As String
    Private Const sTitle As String = "Copying Check"
    Private iRetn As Integer

    Private Sub frmCopying_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Reset()
    End Sub


    Private Sub Reset()
        lblInstructions.Text = "Once the destination location is set, the export feature in the menu can be accessed.  This will export the data from system to the destination location.  Upon completion, the form will close.  If you do not wish to export to the desired location, please select close from the menu."
        FolderBrowse()
        ' A cancelled dialog leaves txtLocation unchanged, so whatever it already held must name
        ' an existing folder for the form to stay open.
        If Not Directory.Exists(txtLocation.Text) Then
            Call CallCloseForm()
        End If
    End Sub

    Private Sub FolderBrowse()
        fldrBrowse.ShowNewFolderButton = False
        If fldrBrowse.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txtLocation.Text = fldrBrowse.SelectedPath
        End If
    End Sub


    Private Sub CallCloseForm()

        Me.Close()

    End Sub


    Private Sub itmExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmExport.Click
        If radExportXML.Checked = True Then
            If oIO.Exporting(txtLocation.Text) = True Then
                MsgBox("Successful Export xml file to " & txtLocation.Text, , "Copy Complete")
            Else
                MsgBox("Unsuccessful export to " & txtLocation.Text, , "Copy Unsuccessful")
            End If
        Else
            ' Any choice other than XML reaches this branch. The flag passed is whether the CSV
            ' radio is checked, so ExportToCSV gets False when neither radio is checked.
            If oIO.ExportToCSV(txtLocation.Text, radExportCSV.Checked) Then
                MsgBox("Successful Export file to " & txtLocation.Text, , "Copy Complete")
            Else
                MsgBox("Unsuccessful export to " & txtLocation.Text, , "Copy Unsuccessful")
            End If
        End If
        ' The form closes after either outcome, so a failed export means reopening the form to
        ' retry.
        Call CallCloseForm()
    End Sub

    Private Sub itmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmClose.Click
        Call CallCloseForm()
    End Sub

    Private Sub frmCopying_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Call oIO.CloseConnection()
    End Sub

End Class
