''' <summary>
''' Edits the single stored unit-of-measure settings row, which holds the chosen formula and the
''' metric flag. UnitOfMeasureReset loads the row and fills the controls, the change handlers mark
''' edits in bChange, and SaveRtn writes the row back through UnitOfMeasureSave, closing the form
''' only when that call returns an empty message. Closing with unsaved edits offers to save first,
''' and gaining focus reloads the row when there are no unsaved edits.
''' </summary>
Public Class frmUnitOfMeasure
    ''' <summary>
    ''' Created along with this form and replaced in btnUserDefined_Click when showing it fails.
    ''' </summary>
    Dim frmUserDefined As New frmUnitofMeasureUserDefined

    Private bChange As Boolean
    Private dtUnitOfMeasure As New DataTable
    Private drUnitOfMeasure As DataRow
    Private oIO As New MainIO

    Private Sub frmUnitOfMeasure_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bChange = False
        Call UnitOfMeasureReset()
    End Sub

#Region "Reset"

    Private Sub UnitOfMeasureReset()
        Dim lX As Integer
        Dim alUnitOfMeasure As New ArrayList

        dtUnitOfMeasure = oIO.UnitOfMeasureRead
        ' Only the first row is read; the settings are held in that one row.
        drUnitOfMeasure = dtUnitOfMeasure.Rows(0)

        lstFormula.Items.Clear()
        alUnitOfMeasure = oIO.UnitOfMeasureList
        For lX = 0 To alUnitOfMeasure.Count - 1
            lstFormula.Items.Add(alUnitOfMeasure.Item(lX))
        Next

        chkMetric.ThreeState = False
        If drUnitOfMeasure("Metric") Then
            chkMetric.Checked = True
        Else
            chkMetric.Checked = False
        End If

        ' From here on, an index outside the list does not stop the reset, so bChange is still
        ' cleared at the end.
        On Error Resume Next
        lX = 0
        If IsNumeric(drUnitOfMeasure("FormulaCode")) Then
            ' FormulaCode counts from 1 and the list from 0, so code 3 selects index 2.
            lX = drUnitOfMeasure("FormulaCode")
            lX = lX - 1
        Else
            lX = 0
        End If
        lstFormula.SelectedIndex = lX

        ' Filling the controls raised their change events, which set bChange; clearing it here
        ' makes a fresh load count as unchanged.
        bChange = False
    End Sub

#End Region

#Region "Microsoft Event Routines"

#Region "Control Change"

    Private Sub lstFormula_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFormula.SelectedIndexChanged
        bChange = True
    End Sub

    Private Sub chkMetric_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMetric.CheckedChanged
        bChange = True
    End Sub

#End Region

#End Region

#Region "Save/CloseRtn"

    Private Sub SaveRtn()
        Dim lX As Integer
        Dim sSave As String

        ' Stored back as index + 1, so index 2 saves code 3; with nothing selected the index is -1
        ' and code 0 is saved.
        lX = lstFormula.SelectedIndex
        lX = lX + 1
        drUnitOfMeasure("FormulaCode") = lX
        If chkMetric.Checked Then
            drUnitOfMeasure("Metric") = 1
        Else
            drUnitOfMeasure("Metric") = 0
        End If

        ' An empty string means the save worked; any other text is the message shown to the user.
        sSave = oIO.UnitOfMeasureSave(drUnitOfMeasure)

        If Len(sSave) = 0 Then
            Call CallCloseForm()
        Else
            MsgBox(sSave, MsgBoxStyle.Critical, "Change Notification")
        End If
    End Sub

    Private Sub CallCloseForm()
        Close()
    End Sub

#End Region

#Region "Menu Button Routines"

    Private Sub itmSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmSave.Click
        Call SaveRtn()
    End Sub

    Private Sub itmReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmReset.Click
        ' Reloads from storage and drops any unsaved edits.
        Call UnitOfMeasureReset()
    End Sub

    Private Sub itmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmClose.Click
        Dim iAns As Integer
        If bChange Then
            iAns = MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification")
            ' SaveRtn closes the form once the save succeeds; a failed save keeps it open.
            If iAns = MsgBoxResult.Yes Then
                Call SaveRtn()
                Exit Sub
            End If
        End If
        Call CallCloseForm()
    End Sub

#End Region

#Region "User Defined Button Routine"

    Private Sub btnUserDefined_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserDefined.Click
        'User Defined
        On Error GoTo L0
        frmUserDefined.Show()
        frmUserDefined.TopMost = True
        frmUserDefined.BringToFront()
        Exit Sub
' Show on a window that was already closed and disposed raises an error, which lands here so a
' fresh window is built.
L0:     ' New instance of the form is required
        On Error GoTo 0
        frmUserDefined = New frmUnitofMeasureUserDefined
        frmUserDefined.Show()
        frmUserDefined.TopMost = True
    End Sub

#End Region

    ''' <summary>
    ''' The settings are reloaded from storage when this form gains focus, such as on coming back
    ''' from the user-defined window, unless there are unsaved edits to keep.
    ''' </summary>
    Private Sub frmUnitOfMeasure_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Not bChange Then UnitOfMeasureReset()
    End Sub
End Class
