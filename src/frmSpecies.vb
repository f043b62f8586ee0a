''' <summary>
''' Edits the species list. sCodeSelected holds the code of the row loaded from the grid, and is
''' empty for a new species. bChange records unsaved edits to the three entry boxes.
''' </summary>
Public Class frmSpecies

    Dim dtSpecies As New DataTable
    Dim drSpecies As DataRow
    Dim oIO As New MainIO

    ''' <summary>
    ''' Any TextChanged on the entry boxes sets this, including text set by code, so loaders clear
    ''' it after filling the boxes.
    ''' </summary>
    Dim bChange As Boolean
    Dim sCodeSelected As String

    Private Sub frmSpecies_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call SpeciesReset()

    End Sub

    Private Sub SpeciesReset()
        ' Cleared first as well, because rebinding the grid below can raise CurrentCellChanged,
        ' which must not ask about edits that were just saved or are being abandoned.
        bChange = False

        dtSpecies = oIO.SpeciesRead

        grdSpecies.DataSource = dtSpecies

        ' The boxes are cleared after the rebinding, so a row loaded by CurrentCellChanged during
        ' the rebinding does not stay on screen.
        txtCode.Text = ""
        txtDescription.Text = ""
        txtTaperFactor.Text = ""

        txtCode.Select()
        sCodeSelected = ""

        itmDelete.Visible = False
        itmCancel.Visible = False

        ' Must stay last, because clearing the boxes above raised TextChanged and set bChange.
        bChange = False

    End Sub

    Private Sub CallCloseForm()
        Me.Close()

    End Sub

    Private Sub grdSpecies_CurrentCellChanged(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles grdSpecies.CurrentCellChanged
        Call SelectSpecies()

    End Sub

    ''' <summary>
    ''' Returns "" on success and reloads the form. Otherwise it returns the message to show and
    ''' leaves the input on screen.
    ''' </summary>
    Function SpeciesSaveRtn() As String
        Dim drwList() As DataRow
        Dim sMsg As String
        Dim bFlag As Boolean
        Dim iTaperFactor As Integer

        ' The code is normalised in place so that the user sees the exact value that is checked
        ' and saved.
        txtCode.Text = Trim(UCase(txtCode.Text))
        txtCode.Text = Replace(txtCode.Text, Chr(34), "")
        ' The code is placed inside single-quoted Select filters below, where a quote character
        ' would end the literal early.
        txtCode.Text = Replace(txtCode.Text, "'", "")
        txtDescription.Text = Trim(txtDescription.Text)
        txtTaperFactor.Text = Trim(txtTaperFactor.Text)

        If Len(txtCode.Text) = 0 Then
            SpeciesSaveRtn = "Code must be entered"
            Exit Function
        End If

        If Len(txtDescription.Text) = 0 Then
            SpeciesSaveRtn = "Description must be entered"
            Exit Function
        End If

        ' TaperFactor is an Int32 column in the table from SpeciesRead, so text that is not a
        ' number is refused before it is written into the DataRow.
        If Not IsNumeric(txtTaperFactor.Text) Then
            SpeciesSaveRtn = "Taper Factor must be numeric"
            Exit Function
        End If
        iTaperFactor = CInt(txtTaperFactor.Text)

        ' The duplicate check is skipped when the code is unchanged, ignoring case, so an edited
        ' row is not reported as a clash with itself. For a new species sCodeSelected is empty, so
        ' the check always runs.
        If StrComp(sCodeSelected, txtCode.Text, CompareMethod.Text) <> 0 Then
            drwList = dtSpecies.Select("Code = '" & txtCode.Text & "'")

            If drwList.Length > 0 Then
                SpeciesSaveRtn = "Species already present"
                Exit Function
            End If
        End If

        ' bFlag True means a new row is added. An edit looks the row up by its old code so that a
        ' renamed species is still found.
        If Len(sCodeSelected) = 0 Then
            drwList = dtSpecies.Select("Code = '" & txtCode.Text & "'")
            If drwList.Length = 0 Then
                bFlag = True
            Else
                bFlag = False
            End If
        Else
            drwList = dtSpecies.Select("Code = '" & sCodeSelected & "'")
            If drwList.Length = 0 Then
                bFlag = True
            Else
                bFlag = False
            End If
        End If

        If bFlag = True Then
            drSpecies = dtSpecies.NewRow
            drSpecies.Item("Code") = txtCode.Text
            drSpecies.Item("Description") = txtDescription.Text
            drSpecies.Item("TaperFactor") = iTaperFactor
            dtSpecies.Rows.Add(drSpecies)
        Else
            drSpecies = drwList(0)
            drSpecies.BeginEdit()
            drSpecies.Item("Code") = txtCode.Text
            drSpecies.Item("Description") = txtDescription.Text
            drSpecies.Item("TaperFactor") = iTaperFactor
            drSpecies.EndEdit()
        End If

        ' The code from before the edit is passed, and it is empty for a new species. An empty
        ' reply means the save succeeded.
        sMsg = oIO.SpeciesSave(sCodeSelected, drSpecies)
        If Len(sMsg) = 0 Then
            ' The reset reloads the table through oIO and clears the selection.
            Call SpeciesReset()
        Else
            ' A failed save takes the new or edited row back out of the table, so a retry is not
            ' refused as a species already present.
            drSpecies.RejectChanges()
        End If

        SpeciesSaveRtn = sMsg

    End Function

    ''' <summary>
    ''' Runs on both grid Click and CurrentCellChanged.
    ''' </summary>
    Sub SelectSpecies()
        Dim iRow As Integer
        Dim iResponse As Integer
        Dim drwList() As DataRow

        ' An empty grid has no row to load.
        If grdSpecies.VisibleRowCount = 0 Then Exit Sub

        If bChange = True Then
            iResponse = MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification")
            If iResponse = MsgBoxResult.Yes Then
                Dim sMsg As String

                sMsg = SpeciesSaveRtn()
                ' If the save fails, the current entries stay on screen and the newly clicked row
                ' is not loaded.
                If Len(Trim(sMsg)) > 0 Then
                    MsgBox(sMsg, MsgBoxStyle.Critical, "Change Notification")
                    Exit Sub
                End If
            End If
        End If

        iRow = grdSpecies.CurrentRowIndex

        ' This relies on column 0 of the grid holding the Code.
        drwList = dtSpecies.Select("Code = '" & grdSpecies.Item(iRow, 0) & "'")

        If drwList.Length = 0 Then
            itmDelete.Visible = False
            itmCancel.Visible = False
            Call SpeciesReset()
        Else
            drSpecies = drwList(0)

            itmDelete.Visible = True
            itmCancel.Visible = True

            txtCode.Text = drSpecies.Item("Code")
            sCodeSelected = txtCode.Text

            txtDescription.Text = drSpecies.Item("Description")
            txtTaperFactor.Text = drSpecies.Item("TaperFactor").ToString
        End If

        txtCode.Select()
        ' Fields that were just loaded count as unchanged.
        bChange = False

    End Sub

    Private Sub grdSpecies_Click(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles grdSpecies.Click
        Call SelectSpecies()

    End Sub

    Private Sub itmSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmSave.Click
        Dim sMsg As String

        sMsg = SpeciesSaveRtn()
        If Len(Trim(sMsg)) > 0 Then
            MsgBox(sMsg, MsgBoxStyle.Critical, "Change Notification")
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' This item is labelled "New" in the menu and clears the form for a fresh entry.
    ''' </summary>
    Private Sub itmCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmCancel.Click
        Dim iResponse As Integer

        If bChange = True Then
            iResponse = MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification")
            ' Yes saves as the Save item does: the form resets on success and keeps the input if
            ' the save fails. No discards the edits.
            If iResponse = MsgBoxResult.Yes Then
                Call itmSave_Click(sender, e)
                Exit Sub
            End If
        End If

        Call SpeciesReset()

    End Sub

    Private Sub itmDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmDelete.Click
        Dim iResponse As Integer
        Dim sMsg As String

        If Len(sCodeSelected) = 0 Then
            MsgBox("Must select a row before it can be deleted", , "Delete Notification")
            Exit Sub
        End If

        iResponse = MsgBox("Do you wish delete all information related to this record?", MsgBoxStyle.YesNo, "Delete Notification")
        If iResponse = MsgBoxResult.No Then Exit Sub

        sMsg = oIO.SpeciesDelete(sCodeSelected)
        If Len(sMsg) = 0 Then
            sCodeSelected = ""
            Call SpeciesReset()
        Else
            MsgBox(sMsg, MsgBoxStyle.Critical, "Change Notification")
        End If

    End Sub

    Private Sub itmReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmReset.Click
        If Len(sCodeSelected) = 0 Then
            Call SpeciesReset()
        Else
            ' bChange is cleared first so that SelectSpecies reloads the row's stored values
            ' without asking to save.
            bChange = False
            Call SelectSpecies()
        End If

    End Sub

    Private Sub itmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmClose.Click
        Dim iResponse As Integer

        ' If the save fails, the form stays open.
        If bChange = True Then
            iResponse = MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification")
            If iResponse = MsgBoxResult.Yes Then

                Dim sMsg As String

                sMsg = SpeciesSaveRtn()
                If Len(Trim(sMsg)) > 0 Then
                    MsgBox(sMsg, MsgBoxStyle.Critical, "Change Notification")
                    Exit Sub
                End If
            End If
        End If

        Call CallCloseForm()
    End Sub

    Private Sub frmSpecies_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Closes the connection of this form's own MainIO when the form closes.
        oIO.CloseConnection()
    End Sub

    Private Sub txtCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCode.TextChanged
        bChange = True
    End Sub

    Private Sub txtDescription_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescription.TextChanged
        bChange = True
    End Sub

    Private Sub txtTaperFactor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTaperFactor.TextChanged
        bChange = True
    End Sub

End Class
