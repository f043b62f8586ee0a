''' <summary>
''' Edits a list of practices: a grid shows the rows that MainIO.PracticesRead returns, and a text
''' box edits the name of the selected row. Clicking or moving in the grid loads a row through
''' SelectPractice, and the menu items save, delete, cancel or reload. Saves and deletes go to
''' MainIO, and after a successful one PracticesReset rereads the table. The bChange flag is set by
''' any edit of the name, and while it is set, selecting, cancelling and closing ask to save first.
''' </summary>
Public Class frmPractices
    Inherits System.Windows.Forms.Form
    Dim dtPractices As New DataTable
    ''' <summary>
    ''' Row being edited or added; PracticesSaveRtn hands it to MainIO and rolls it back if that
    ''' save fails.
    ''' </summary>
    Dim drPractices As DataRow
    Dim oIO As New MainIO
    ''' <summary>
    ''' True once the name text changes; cleared at the end of each reset and select, because those
    ''' set the text themselves.
    ''' </summary>
    Dim bChange As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmPractices_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PracticesReset()
    End Sub

    ''' <summary>
    ''' Clears the inputs, rereads the table and rebinds the grid, then leaves the form in new-entry
    ''' mode.
    ''' </summary>
    Private Sub PracticesReset()

        txtPracticeID.Text = ""
        txtPractice.Text = ""

        dtPractices = oIO.PracticesRead
        grdPractices.DataSource = dtPractices

        ' Column 0 is taken to be the ID and column 1 the name: the ID gets zero width and the
        ' name fills the grid.
        Dim ts As New DataGridTableStyle
        ts.MappingName = grdPractices.DataMember
        grdPractices.TableStyles.Clear()
        grdPractices.TableStyles.Add(ts)
        grdPractices.TableStyles(0).GridColumnStyles(1).Width = grdPractices.Width
        grdPractices.TableStyles(0).GridColumnStyles(0).Width = 0

        txtPractice.Select()

        ' 'New' is not numeric, so a save adds a row and Delete refuses.
        txtPracticeID.Text = "New"
        itmDelete.Visible = False
        itmCancel.Visible = False
        ' Clearing the name above fired TextChanged, so the flag is cleared last.
        bChange = False
    End Sub

    Private Sub CallCloseForm()
        Me.Close()
    End Sub

    Private Sub grdPractices_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdPractices.CurrentCellChanged
        SelectPractice()
    End Sub

    ''' <summary>
    ''' Loads the grid's current row into the text boxes, first offering to save a pending edit.
    ''' </summary>
    Private Sub SelectPractice()
        If grdPractices.VisibleRowCount = 0 Then Exit Sub

        If bChange = True Then
            ' On Yes, a failed save shows its message and leaves the form as it is; on No the edit
            ' is dropped.
            Dim intMsgbox As Integer = MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification")
            If intMsgbox = MsgBoxResult.Yes Then
                Dim strrtn As String = PracticesSaveRtn()
                If Len(Trim(strrtn)) > 0 Then
                    MsgBox(strrtn, MsgBoxStyle.Critical, "Change Notification")
                    Exit Sub
                End If
            End If
        End If

        Dim intRow As Integer = grdPractices.CurrentRowIndex
        Dim drs() As DataRow
        ' The hidden column 0 holds the ID used to find the row in the table; if no row matches,
        ' the form resets.
        drs = dtPractices.Select("PracticeID = " & grdPractices.Item(intRow, 0) & "")
        If drs.Length = 0 Then
            itmDelete.Visible = False
            itmCancel.Visible = False
            PracticesReset()
        Else
            drPractices = drs(0)
            itmDelete.Visible = True
            itmCancel.Visible = True
            txtPracticeID.Text = drPractices("PracticeID")
            txtPractice.Text = drPractices("Practice")
        End If
        txtPractice.Select()
        ' Filling the boxes fired TextChanged, so the flag is cleared after them.
        bChange = False
    End Sub

    ''' <summary>
    ''' Validates and saves the input, returning an empty string on success or a message for the
    ''' caller to show.
    ''' </summary>
    Function PracticesSaveRtn() As String
        txtPracticeID.Text = Trim(UCase(txtPracticeID.Text))

        ' Both kinds of quote mark are stripped before the trim, so ' "Main" ' becomes 'Main'.
        txtPractice.Text = Replace(txtPractice.Text, Chr(34), "")
        txtPractice.Text = Replace(txtPractice.Text, "'", "")
        txtPractice.Text = Trim(txtPractice.Text)

        ' An empty name returns before the table is touched.
        If Len(txtPractice.Text) = 0 Then
            Return "Practice must be entered"
        Else
            ' A numeric ID found in the table edits that row. A numeric ID that is not found, or
            ' the text 'New', adds a row with PracticeID 0.
            If IsNumeric(txtPracticeID.Text) Then
                Dim drs() As DataRow
                drs = dtPractices.Select("PracticeID = " & txtPracticeID.Text)
                If drs.Length = 0 Then
                    drPractices = dtPractices.NewRow
                    drPractices.Item("PracticeID") = 0
                    drPractices.Item("Practice") = txtPractice.Text
                    dtPractices.Rows.Add(drPractices)
                Else
                    drPractices = drs(0)
                    drPractices.BeginEdit()
                    drPractices("PracticeID") = txtPracticeID.Text
                    drPractices("Practice") = txtPractice.Text
                    drPractices.AcceptChanges()
                End If
            Else
                drPractices = dtPractices.NewRow
                drPractices.Item("PracticeID") = 0
                drPractices.Item("Practice") = txtPractice.Text
                dtPractices.Rows.Add(drPractices)
            End If

            Dim strSave As String = oIO.PracticesSave(drPractices)
            ' The reset happens only on success, so a failed save keeps what the user typed. A new
            ' row that failed to save leaves the table, so a retry does not add it twice.
            If Len(strSave) = 0 Then PracticesReset() Else drPractices.RejectChanges()
            Return strSave
        End If
    End Function
    ''' <summary>
    ''' A click reloads the current row even when the current cell stays the same.
    ''' </summary>
    Private Sub grdPractices_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPractices.Click
        SelectPractice()
    End Sub

    ''' <summary>
    ''' On success PracticesSaveRtn has already reset the form, so only a failure needs handling
    ''' here.
    ''' </summary>
    Private Sub itmSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmSave.Click
        Dim strrtn As String = PracticesSaveRtn()
        If Len(Trim(strrtn)) > 0 Then
            MsgBox(strrtn, MsgBoxStyle.Critical, "Change Notification")
            Exit Sub
        End If
    End Sub

    Private Sub itmCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmCancel.Click
        If bChange = True Then
            Dim intMsgbox As Integer = MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification")
            ' Yes saves as the Save item does: the form resets on success and keeps the input if
            ' the save fails. No discards the edit.
            If intMsgbox = MsgBoxResult.Yes Then
                itmSave_Click(sender, e)
                Exit Sub
            End If
        End If
        ' With no change, or after a No answer, the input is discarded and the form returns to
        ' new-entry mode.
        PracticesReset()
    End Sub

    Private Sub itmDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmDelete.Click
        ' Only a loaded record has a numeric ID.
        If IsNumeric(txtPracticeID.Text) = False Then
            MsgBox("Must select a row before it can be deleted", MsgBoxStyle.OkOnly, "Delete Notification")
            Exit Sub
        Else
            Dim intMsgbox As Integer = MsgBox("Do you wish delete all information related to this record?", MsgBoxStyle.YesNo, "Delete Notification")
            If intMsgbox = MsgBoxResult.No Then
                Exit Sub
            Else
                ' An empty string means success; on failure the message is shown and the record
                ' stays loaded.
                Dim strrtn As String = oIO.PracticesDelete(CInt(txtPracticeID.Text))
                If Len(strrtn) = 0 Then
                    txtPracticeID.Text = "New"
                    PracticesReset()
                Else
                    MsgBox(strrtn, MsgBoxStyle.Critical, "Change Notification")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' With a record loaded, the flag is cleared so that SelectPractice reloads the grid's current
    ''' row without asking to save; otherwise the form is blanked.
    ''' </summary>
    Private Sub itmReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmReset.Click
        If IsNumeric(txtPracticeID.Text) = True Then
            bChange = False
            SelectPractice()
        Else
            PracticesReset()
        End If
    End Sub

    Private Sub itmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmClose.Click
        ' A failed save shows its message and keeps the form open; No closes without saving.
        If bChange = True Then
            Dim intMsgbox As Integer = MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification")
            If intMsgbox = MsgBoxResult.Yes Then
                Dim strrtn As String = PracticesSaveRtn()
                If Len(Trim(strrtn)) > 0 Then
                    MsgBox(strrtn, MsgBoxStyle.Critical, "Change Notification")
                    Exit Sub
                End If
            End If
        End If

        CallCloseForm()
    End Sub

    ''' <summary>
    ''' Any change, including one made by code, marks the form as changed.
    ''' </summary>
    Private Sub txtPractice_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPractice.TextChanged
        bChange = True
    End Sub
End Class
