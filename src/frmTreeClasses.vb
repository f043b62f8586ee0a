' Edits the list of tree classes, each with an ID, a description, a deduction percentage from 0 to
' 100 and a timber flag, shown in a grid bound to a table read through MainIO. Picking a grid row
' loads it into the entry boxes and remembers its ID, and saving either adds a new row or edits
' the remembered one before MainIO writes it. A reset then rereads the whole table. A change flag
' set by every entry box makes row changes, Cancel and Close offer to save first.
Option Strict Off
Option Explicit On

Public Class frmTreeClasses

    ''' <summary>
    ''' Replaced by a fresh read on every reset, so rows added or edited here last only until the
    ''' next successful save, delete or reset.
    ''' </summary>
    Dim dtTreeClasses As New DataTable
    ''' <summary>
    ''' The row most recently loaded from the grid or written by a save.
    ''' </summary>
    Dim drTreeClasses As DataRow
    Dim oIO As New MainIO

    Dim bChange As Boolean
    ''' <summary>
    ''' ClassID of the row loaded into the boxes, kept as it was before any edit; empty means the
    ''' boxes hold a new class. Save passes it to MainIO as the key, so a class can be renamed.
    ''' </summary>
    Dim sClassSelected As String

    Private Sub frmTreeClasses_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call TreeClassesReset()

    End Sub

    ''' <summary>
    ''' Clears the boxes, refills the deduction list and rereads the table. The change flag is
    ''' cleared last because clearing the boxes raises the change events.
    ''' </summary>
    Private Sub TreeClassesReset()
        txtClassID.Text = ""
        txtDescription.Text = ""
        Call PopulateDeduction()
        chkTimber.Checked = False

        dtTreeClasses = oIO.TreeClassesRead

        grdTreeClasses.DataSource = dtTreeClasses
        txtClassID.Select()
        sClassSelected = ""

        itmDelete.Visible = False
        itmCancel.Visible = False

        bChange = False

    End Sub

    Private Sub PopulateDeduction()
        Dim iCnter As Integer

        cmbDeduction.Items.Clear()

        ' Adds the items "0" to "100" in order, so an item's index equals its percentage; loading
        ' a row relies on this. Trim strips the leading space Str gives non-negative numbers, as
        ' in " 5".
        For iCnter = 0 To 100
            cmbDeduction.Items.Add(Trim(Str(iCnter)))
        Next iCnter

        cmbDeduction.SelectedIndex = 0

    End Sub

    Private Sub CallCloseForm()
        Me.Close()

    End Sub

    Private Sub grdTreeClasses_CurrentCellChanged(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles grdTreeClasses.CurrentCellChanged
        Call SelectTreeClass()

    End Sub

    ''' <summary>
    ''' Returns an empty string on success, or a message saying why nothing was saved.
    ''' </summary>
    Function TreeClassesSaveRtn() As String
        Dim drwList() As DataRow
        Dim sMsg As String
        Dim bFlag As Boolean
        Dim bTimber As Boolean
        Dim iLoc As Integer

        ' The ID is trimmed and upper-cased, then double quotes and apostrophes are removed, so '
        ' ab"c' becomes ABC.
        txtClassID.Text = Trim(UCase(txtClassID.Text))
        txtClassID.Text = Replace(txtClassID.Text, Chr(34), "")
        txtClassID.Text = Replace(txtClassID.Text, "'", "")
        txtDescription.Text = Trim(txtDescription.Text)

        If Len(txtClassID.Text) = 0 Then
            TreeClassesSaveRtn = "Class ID must be entered"
            Exit Function
        ElseIf IsNumeric(txtClassID.Text) Then
            If CInt(txtClassID.Text) < 1 Then
                TreeClassesSaveRtn = "ClassID must be greater than zero"
                Exit Function
            End If

        End If
        iLoc = InStr(txtClassID.Text, ";")
        If iLoc > 0 Then
            TreeClassesSaveRtn = "ClassID cannot have a semicolon within it"
            Exit Function
        End If
        iLoc = InStr(txtClassID.Text, ":")
        If iLoc > 0 Then
            TreeClassesSaveRtn = "ClassID cannot have a colon within it"
            Exit Function
        End If

        If Len(txtDescription.Text) = 0 Then
            TreeClassesSaveRtn = "Description must be entered"
            Exit Function
        End If

        ' The duplicate check runs only when the ID differs from the selected one. Keeping the
        ' same ID while editing would otherwise match the row itself. The text comparison ignores
        ' case.
        If StrComp(sClassSelected, txtClassID.Text, CompareMethod.Text) <> 0 Then
            drwList = dtTreeClasses.Select("ClassID = '" & txtClassID.Text & "'")

            If drwList.Length > 0 Then
                TreeClassesSaveRtn = "Class already present"
                Exit Function
            End If
        End If

        If chkTimber.Checked = True Then
            bTimber = True
        Else
            bTimber = False
        End If

        ' With nothing selected the new ID is looked up, and the duplicate check above means a new
        ' row is added. With a row selected, its original ID is looked up and the found row is
        ' edited in place; if that ID is not in the table, a new row is added instead.
        If Len(sClassSelected) = 0 Then
            drwList = dtTreeClasses.Select("ClassID = '" & txtClassID.Text & "'")
            If drwList.Length = 0 Then
                bFlag = True
            Else
                bFlag = False
            End If
        Else
            drwList = dtTreeClasses.Select("ClassID = '" & sClassSelected & "'")
            If drwList.Length = 0 Then
                bFlag = True
            Else
                bFlag = False
            End If
        End If

        If bFlag = True Then
            drTreeClasses = dtTreeClasses.NewRow
            drTreeClasses.Item("ClassID") = txtClassID.Text
            drTreeClasses.Item("Description") = txtDescription.Text
            drTreeClasses.Item("DeductionPercentage") = cmbDeduction.Text
            drTreeClasses.Item("Timber") = bTimber
            dtTreeClasses.Rows.Add(drTreeClasses)
        Else
            drTreeClasses = drwList(0)
            drTreeClasses.BeginEdit()
            drTreeClasses.Item("ClassID") = txtClassID.Text
            drTreeClasses.Item("Description") = txtDescription.Text
            drTreeClasses.Item("DeductionPercentage") = cmbDeduction.Text
            drTreeClasses.Item("Timber") = bTimber
            drTreeClasses.EndEdit()
        End If

        ' MainIO receives the original ID and the filled row; an empty reply means the write
        ' succeeded.
        sMsg = oIO.TreeClassesSave(sClassSelected, drTreeClasses)
        If Len(sMsg) = 0 Then
            Call TreeClassesReset()
        Else
            ' A failed save takes the new or edited row back out of the table, so a retry is not
            ' refused as a class already present.
            drTreeClasses.RejectChanges()
        End If

        TreeClassesSaveRtn = sMsg

    End Function

    ''' <summary>
    ''' Called on both a grid click and a current-cell change. Pending edits are offered for saving
    ''' first. If that save fails, its message is shown and the new row is not loaded. Answering No
    ''' drops the edits when the row loads.
    ''' </summary>
    Sub SelectTreeClass()
        Dim iRow As Integer
        Dim iResponse As Integer
        Dim drwList() As DataRow

        If grdTreeClasses.VisibleRowCount = 0 Then Exit Sub

        If bChange = True Then
            iResponse = MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification")
            If iResponse = MsgBoxResult.Yes Then
                Dim sMsg As String

                sMsg = TreeClassesSaveRtn()
                If Len(Trim(sMsg)) > 0 Then
                    MsgBox(sMsg, MsgBoxStyle.Critical, "Change Notification")
                    Exit Sub
                End If
            End If
        End If

        iRow = grdTreeClasses.CurrentRowIndex

        ' Column 0 of the grid's current row holds the ClassID used to find the table row. If no
        ' row matches, the boxes are reset.
        drwList = dtTreeClasses.Select("ClassID = '" & grdTreeClasses.Item(iRow, 0) & "'")

        If drwList.Length = 0 Then
            itmDelete.Visible = False
            itmCancel.Visible = False
            Call TreeClassesReset()
        Else
            drTreeClasses = drwList(0)

            itmDelete.Visible = True
            itmCancel.Visible = True

            txtClassID.Text = drTreeClasses.Item("ClassID")
            sClassSelected = txtClassID.Text

            txtDescription.Text = drTreeClasses.Item("Description")
            ' The stored percentage serves directly as the list index; 25 selects item "25".
            cmbDeduction.SelectedIndex = drTreeClasses.Item("DeductionPercentage")

            If drTreeClasses.Item("Timber") Then
                chkTimber.Checked = True
            Else
                chkTimber.Checked = False
            End If
        End If

        txtClassID.Select()
        ' Filling the boxes above raised the change events, so the flag is cleared afterwards.
        bChange = False

    End Sub

    Private Sub grdTreeClasses_Click(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles grdTreeClasses.Click
        Call SelectTreeClass()

    End Sub

    Private Sub itmSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmSave.Click
        Dim sMsg As String

        sMsg = TreeClassesSaveRtn()
        If Len(Trim(sMsg)) > 0 Then
            MsgBox(sMsg, MsgBoxStyle.Critical, "Change Notification")
            Exit Sub
        End If

    End Sub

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

        Call TreeClassesReset()

    End Sub

    Private Sub itmDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmDelete.Click
        Dim iResponse As Integer
        Dim sMsg As String

        ' Delete needs a loaded row, because MainIO deletes by the remembered ID.
        If Len(sClassSelected) = 0 Then
            MsgBox("Must select a row before it can be deleted", , "Delete Notification")
            Exit Sub
        End If

        iResponse = MsgBox("Do you wish delete all information related to this record?", MsgBoxStyle.YesNo, "Delete Notification")
        If iResponse = MsgBoxResult.No Then Exit Sub

        sMsg = oIO.TreeClassesDelete(sClassSelected)
        If Len(sMsg) = 0 Then
            sClassSelected = ""
            Call TreeClassesReset()
        Else
            MsgBox(sMsg, MsgBoxStyle.Critical, "Change Notification")
        End If

    End Sub

    Private Sub itmReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmReset.Click
        ' With no row loaded the boxes are cleared. Otherwise the flag is cleared first, so
        ' reloading the grid's current row drops the edits without asking.
        If Len(sClassSelected) = 0 Then
            Call TreeClassesReset()
        Else
            bChange = False
            Call SelectTreeClass()
        End If

    End Sub

    Private Sub itmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmClose.Click
        Dim iResponse As Integer

        ' A failed save keeps the form open with its input, after showing the message.
        If bChange = True Then
            iResponse = MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification")
            If iResponse = MsgBoxResult.Yes Then

                Dim sMsg As String

                sMsg = TreeClassesSaveRtn()
                If Len(Trim(sMsg)) > 0 Then
                    MsgBox(sMsg, MsgBoxStyle.Critical, "Change Notification")
                    Exit Sub
                End If
            End If
        End If

        Call CallCloseForm()
    End Sub

    ''' <summary>
    ''' Completes typing against the list items. It takes the first item whose first pos characters
    ''' match the text before the caret, ignoring case. Typing "1" gives item "1", and "10" then
    ''' gives "10". When no item matches, the character just before the caret is removed and the
    ''' caret moves back one: "5x" becomes "5".
    ''' </summary>
    Private Sub cmbTextChanged(ByVal sender As Object)
        Dim cmb As ComboBox = CType(sender, ComboBox)

        Dim tmp As String = cmb.Text
        Dim pos As Integer = cmb.SelectionStart
        Dim found As Boolean
        Dim i As Integer

        ' With the caret at the start there is no prefix to match.
        If pos = 0 Then Exit Sub

        found = False
        For i = 0 To cmb.Items.Count - 1
            If UCase(Mid(cmb.Items(i), 1, pos)) = UCase(Mid(tmp, 1, pos)) Then
                cmb.Text = cmb.Items(i)
                cmb.SelectionStart = pos
                found = True
                Exit For
            End If
        Next
        If Not found Then
            cmb.Text = Mid(tmp, 1, pos - 1) & Mid(tmp, pos + 1)
            cmb.SelectionStart = pos - 1
        End If

    End Sub

    ''' <summary>
    ''' A backspace with the caret at position 0 or 1 selects the first item, "0", so clearing the
    ''' box leaves "0" rather than empty text.
    ''' </summary>
    Private Sub cmbKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = 8 Then
            Dim cmb As ComboBox = CType(sender, ComboBox)
            Dim pos As Integer = cmb.SelectionStart

            If pos <= 1 Then
                cmb.SelectedIndex = 0
            End If
        End If

    End Sub

    Private Sub cmbDeduction_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbDeduction.KeyPress
        Call cmbKeyPress(sender, e)

    End Sub

    Private Sub cmbDeduction_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDeduction.TextChanged
        Call cmbTextChanged(sender)

    End Sub

    ' Any edit, including text set by code, marks the entries as unsaved; the loaders clear the
    ' flag after filling the boxes.
    Private Sub Entry_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClassID.TextChanged, txtDescription.TextChanged, cmbDeduction.TextChanged, chkTimber.CheckedChanged
        bChange = True
    End Sub

End Class
