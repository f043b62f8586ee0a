' Prepares the main form when it loads: sets the window title from oIO, clears bChange and
' disables five screen menu items before calling InitialLoads and then HomeReset.
Imports System.Data.SQLite
Imports Microsoft.Win32

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = oIO.UnitOfMeasureTitle()
        bChange = False

        ' These five items stay disabled unless InitialLoads or HomeReset enables them.
        itmScrnProperties.Enabled = False
        itmScrnStands.Enabled = False
        itmScrnPlots.Enabled = False
        itmScrnTrees.Enabled = False
        itmScrnReports.Enabled = False
        InitialLoads()

        HomeReset()

    End Sub

End Class
