''' <summary>
''' Edits a user-defined volume table made of two 35-row by 15-column integer grids, one for
''' standing trees and one for logs, along with a display name and a sixteen-foot flag. InitialGrid
''' reads both tables through MainIO into iTrees and iLogs. Load builds the labels and 525 text
''' boxes. Switching cmbVolume swaps the visible grid with the hidden array through LoadArray.
''' Labels and text boxes are found by position in Me.Controls, which assumes designer controls at
''' positions 0 to 5, column labels at 6 to 20, row labels at 21 to 55 and text boxes from 56 on.
''' bChange tracks unsaved edits, and bInitial keeps the grid handlers idle while Load runs.
''' </summary>
Public Class frmUnitofMeasureUserDefined

    Dim oIO As New MainIO

    Dim dtUnitOfMeasureUserDefined As New DataTable
    Dim dtUnitOfMeasureUserDefinedDisplay As New DataTable
    Dim lblV As Label
    Dim lblH As Label
    Private WithEvents txtXY As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Set by any edit to a cell, the display name or cmbLogs, and checked on close to offer a
    ''' save. It is cleared at the end of Load, after a reset and after a successful save.
    ''' </summary>
    Dim bChange As Boolean
    ''' <summary>
    ''' True until Load finishes, so the TextChanged handler and LoadArray do nothing while the grid
    ''' is built and filled.
    ''' </summary>
    Dim bInitial As Boolean = True

    ''' <summary>
    ''' Cells are stored row-major, so grid row x (diameter) and column y map to index (x - 1) * 15
    ''' + (y - 1). Positions 0 to 524 back the grid.
    ''' </summary>
    Dim iTrees(15 * 35) As Integer
    ''' <summary>
    ''' Holds the log grid while standing trees are shown, and the reverse holds for iTrees. The
    ''' array for the visible mode is only brought up to date from the boxes by LoadArray or a save.
    ''' </summary>
    Dim iLogs(15 * 35) As Integer

    Private Sub frmUnitofMeasureUserDefined_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i, x, y, n As Integer

        ' InitialGrid runs before the text boxes exist, so iTrees is already filled when each box
        ' takes its starting value.
        InitialGrid()
        ' The 15 column labels are added before the 35 row labels, which fixes the Controls
        ' positions Labeling relies on. Their text is set later by Labeling.
        For i = 1 To 15
            lblH = New Label
            lblH.Width = 24
            lblH.Height = 16
            lblH.Top = 4 * 24
            lblH.Left = (i) * 40 + 8
            lblH.ForeColor = System.Drawing.Color.White
            lblH.TextAlign = ContentAlignment.MiddleCenter
            Me.Controls.Add(lblH)
        Next i

        For i = 1 To 35
            lblV = New Label
            lblV.Width = 24
            lblV.Height = 16
            lblV.Left = 8
            lblV.Top = 112 + (i - 1) * 24
            lblV.TextAlign = ContentAlignment.MiddleRight
            lblV.ForeColor = System.Drawing.Color.White
            Me.Controls.Add(lblV)
        Next i

        ' n starts at 4, so TabIndex runs from 4 to 528 across the grid and n - 4 is the array
        ' index. For example, row 2, column 1 gives n = 19 and iTrees(15).
        n = 4

        For x = 1 To 35
            For y = 1 To 15

                txtXY = New TextBox
                txtXY.MaxLength = 4
                txtXY.TabIndex = n
                txtXY.Width = 32
                txtXY.Height = 20
                txtXY.Top = 112 + (x - 1) * 24
                txtXY.Left = (y) * 40 + 8
                ' The form opens on standing trees, so the boxes are seeded from iTrees.
                txtXY.Text = iTrees(n - 4)
                AddHandler txtXY.TextChanged, AddressOf txtXY_TextChanged
                AddHandler txtXY.KeyPress, AddressOf txtXY_KeyPress
                Me.Controls.Add(txtXY)

                n = n + 1

            Next y
        Next x

        ' Selecting standing trees runs cmbVolume_SelectedIndexChanged, which sets the label text.
        ' LoadArray does nothing there because bInitial is still True.
        cmbVolume.SelectedIndex = 0

        ' InitialGrid set cmbLogs and the display name, which raised their change handlers and set
        ' bChange, so it is cleared here.
        bChange = False
        bInitial = False

    End Sub

    Private Sub InitialGrid()

        Dim drUnitOfMeasureUserDefined As DataRow
        Dim drUnitOfMeasureUserDefinedDisplay As DataRow
        Dim iLogCounter As Integer
        Dim iTreeCounter As Integer

        ' Only the first display row is used. If there are no rows, the defaults set just below
        ' remain.
        dtUnitOfMeasureUserDefinedDisplay = oIO.UnitOfMeasureUserDefinedDisplayRead

        cmbLogs.SelectedIndex = 0
        txtDisplayUnitOfMeasure.Text = "User Defined Unit of Measure"

        For Each drUnitOfMeasureUserDefinedDisplay In dtUnitOfMeasureUserDefinedDisplay.Rows
            If drUnitOfMeasureUserDefinedDisplay.Item("SixteenFt") = 1 Then
                cmbLogs.SelectedIndex = 0
            Else
                cmbLogs.SelectedIndex = 1
            End If
            txtDisplayUnitOfMeasure.Text = drUnitOfMeasureUserDefinedDisplay.Item("DisplayName")
            Exit For
        Next drUnitOfMeasureUserDefinedDisplay

        dtUnitOfMeasureUserDefined = oIO.UnitOfMeasureUserDefinedRead

        iLogCounter = 0
        iTreeCounter = 0
        ' Rows are copied in table order, so the table must list them row-major, as the save
        ' routine writes them. The nth tree row fills cell n of the tree grid.
        For Each drUnitOfMeasureUserDefined In dtUnitOfMeasureUserDefined.Rows
            If drUnitOfMeasureUserDefined.Item("StandingTree") = 1 Then
                iTrees(iTreeCounter) = drUnitOfMeasureUserDefined.Item("Volume")
                iTreeCounter = iTreeCounter + 1
            Else
                iLogs(iLogCounter) = drUnitOfMeasureUserDefined.Item("Volume")
                iLogCounter = iLogCounter + 1
            End If
        Next drUnitOfMeasureUserDefined

        ' Slots the table didn't supply are zeroed, so a reread after a reset doesn't keep earlier
        ' values.
        For i As Integer = iLogCounter To 15 * 35 - 1
            iLogs(i) = 0
        Next i

        For i As Integer = iTreeCounter To 15 * 35 - 1
            iTrees(i) = 0
        Next i

    End Sub

    Private Sub LoadArray()

        Dim iCtr As Integer
        Dim txtTemp As TextBox

        If bInitial Then Exit Sub

        ' Runs after cmbVolume has changed, so the boxes still show the previous mode. Switching
        ' to trees stores the boxes into iLogs and then shows iTrees, and switching to logs does
        ' the reverse. Text that isn't numeric is stored as 0.
        If cmbVolume.SelectedIndex = 0 Then

            For iCtr = 0 To 15 * 35 - 1

                ' Text boxes begin at Controls position 56, after the six designer controls and
                ' the 50 labels.
                txtTemp = DirectCast(Me.Controls.Item(iCtr + 56), TextBox)

                If IsNumeric(txtTemp.Text) Then
                    iLogs(iCtr) = txtTemp.Text
                Else
                    iLogs(iCtr) = 0
                End If

                txtTemp.Text = iTrees(iCtr)

            Next iCtr

        Else

            For iCtr = 0 To 15 * 35 - 1

                txtTemp = DirectCast(Me.Controls.Item(iCtr + 56), TextBox)

                If IsNumeric(txtTemp.Text) Then
                    iTrees(iCtr) = txtTemp.Text
                Else
                    iTrees(iCtr) = 0
                End If

                txtTemp.Text = iLogs(iCtr)

            Next iCtr

        End If

    End Sub

    Private Sub Labeling()

        Dim i As Integer
        Dim lblTemp As Label

        If cmbVolume.SelectedIndex = 0 Then
            lblMerchantable.Text = "Merchantable Height in Number of Logs"
        Else
            lblMerchantable.Text = "Length of Log in Feet"
        End If

        For i = 1 To 15
            ' Column labels sit at Controls positions 6 to 20.
            lblTemp = DirectCast(Me.Controls.Item(i + 5), Label)
            If cmbVolume.SelectedIndex = 0 Then
                ' Standing-tree columns step by half a log, value (i + 1) / 2, so column 4 is 2.5.
                ' This must match dLength in the save routine.
                Select Case i
                    Case 1
                        lblTemp.Text = "1"
                    Case 2
                        lblTemp.Text = "1.5"
                    Case 3
                        lblTemp.Text = "2"
                    Case 4
                        lblTemp.Text = "2.5"
                    Case 5
                        lblTemp.Text = "3"
                    Case 6
                        lblTemp.Text = "3.5"
                    Case 7
                        lblTemp.Text = "4"
                    Case 8
                        lblTemp.Text = "4.5"
                    Case 9
                        lblTemp.Text = "5"
                    Case 10
                        lblTemp.Text = "5.5"
                    Case 11
                        lblTemp.Text = "6"
                    Case 12
                        lblTemp.Text = "6.5"
                    Case 13
                        lblTemp.Text = "7"
                    Case 14
                        lblTemp.Text = "7.5"
                    Case 15
                        lblTemp.Text = "8"
                End Select
            Else
                ' Log columns show lengths 6 to 20 ft, matching dLength = i + 5 in the save
                ' routine.
                lblTemp.Text = Trim(Str(i + 5))
            End If
        Next i

        ' Row labels sit at positions 21 to 55 and show diameters 6 to 40, the same DBH values
        ' saved as r + 5.
        For i = 1 To 35
            lblTemp = DirectCast(Me.Controls.Item(i + 20), Label)
            lblTemp.Text = Trim(Str(i + 5))
        Next i


    End Sub

    Private Sub cmbVolume_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVolume.SelectedIndexChanged

        ' cmbLogs, the sixteen-foot choice, is shown only for standing trees.
        If cmbVolume.SelectedIndex = 0 Then
            cmbLogs.Visible = True
        Else
            cmbLogs.Visible = False
        End If

        Labeling()

        ' LoadArray reads the new index to decide which array receives the values still showing,
        ' so it must run after the change.
        LoadArray()

    End Sub

    Private Sub txtDisplayUnitOfMeasure_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDisplayUnitOfMeasure.TextChanged
        bChange = True
    End Sub

    Private Sub txtXY_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtXY.TextChanged

        Dim txtTemp As TextBox
        Dim strTemp, strReturn As String
        Dim i, p As Integer

        If bInitial Then Exit Sub

        txtTemp = DirectCast(sender, TextBox)
        bChange = True
        ' Every character that isn't a digit is dropped, so "1a2" becomes "12", and the caret is
        ' put back where it was. Assigning Text raises this handler again, and that second pass
        ' finds only digits.
        strTemp = Trim(txtTemp.Text)
        p = txtTemp.SelectionStart
        strReturn = ""
        For i = 1 To Len(strTemp)
            If IsNumeric(Mid(strTemp, i, 1)) Then
                strReturn = strReturn & Mid(strTemp, i, 1)
            End If
        Next i
        txtTemp.Text = strReturn
        txtTemp.SelectionStart = p

    End Sub

    Private Sub cmbLogs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLogs.SelectedIndexChanged
        bChange = True
    End Sub

    Private Sub txtXY_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtXY.KeyPress

        Dim txtTemp As TextBox
        Dim itmp, imax As Integer

        ' Enter (character 13) moves focus to the next control in Controls order. Past the last
        ' control it steps back 525, so with 581 controls the index 581 becomes 56, the first text
        ' box.
        If Asc(e.KeyChar) = 13 Then

            txtTemp = DirectCast(sender, TextBox)
            itmp = Me.Controls.IndexOf(txtTemp)
            imax = Me.Controls.Count
            itmp = itmp + 1
            If itmp >= imax Then itmp = itmp - 525
            Me.Controls(itmp).Select()

        End If

    End Sub

    Private Sub itmReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmReset.Click

        Dim txtTemp As TextBox
        Dim i As Integer

        ' Rereads both tables, discarding unsaved edits and the values held for the hidden mode,
        ' then refills the visible grid from the array for the current mode.
        InitialGrid()

        For i = 0 To 15 * 35 - 1
            txtTemp = DirectCast(Me.Controls.Item(i + 56), TextBox)
            If cmbVolume.SelectedIndex = 0 Then
                txtTemp.Text = iTrees(i)
            Else
                txtTemp.Text = iLogs(i)
            End If
        Next i

        ' Cleared after InitialGrid because setting cmbLogs and the display name there marks the
        ' form as changed.
        bChange = False

    End Sub

    Private Sub itmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmClose.Click

        Dim iResponse As Integer

        ' Answering No closes without saving, and a failed save shows an error and keeps the form
        ' open. The display row is saved before the volume rows, so if the volume save fails, the
        ' new display row is already saved.
        If bChange Then
            iResponse = MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification")
            If iResponse = MsgBoxResult.Yes Then
                If UnitOfMeasureUserDefinedDisplaySaveRtn() Then
                    If Not UnitOfMeasureUserDefinedSaveRtn() Then
                        MsgBox("Error Saving User Defined Unit of Measure", MsgBoxStyle.Critical, "Change Notification")
                        Exit Sub
                    End If
                Else
                    MsgBox("Error Saving User Defined Unit of Measure", MsgBoxStyle.Critical, "Change Notification")
                    Exit Sub
                End If
            End If
        End If

        CallCloseForm()

    End Sub

    Private Sub CallCloseForm()

        Me.Close()

    End Sub

    Private Function UnitOfMeasureUserDefinedSaveRtn() As Boolean

        Dim txtTemp As TextBox
        Dim i, r, j, n As Integer
        Dim v, iStandingTree, iValue As Integer
        Dim dLength As Decimal
        Dim strSave As String
        Dim bSave As Boolean
        Dim drUnitOfMeasureUserDefined As DataRow

        bSave = False

        ' The visible boxes are copied into the array for the current mode, while the other array
        ' already holds the hidden mode's values. Empty or non-numeric boxes are set to 0 first.
        For i = 0 To 15 * 35 - 1

            txtTemp = DirectCast(Me.Controls.Item(i + 56), TextBox)

            If Not IsNumeric(txtTemp.Text) Then
                txtTemp.Text = "0"
            End If

            If cmbVolume.SelectedIndex = 0 Then
                iTrees(i) = txtTemp.Text
            Else
                iLogs(i) = txtTemp.Text
            End If

        Next i

        ' Rows are removed from the end so each RemoveAt index stays valid. The table is then
        ' rebuilt in full.
        For iCtr As Integer = dtUnitOfMeasureUserDefined.Rows.Count - 1 To 0 Step -1
            dtUnitOfMeasureUserDefined.Rows.RemoveAt(iCtr)
        Next iCtr

        ' Writes 525 tree rows and then 525 log rows, each grid in row-major order with n = (r -
        ' 1) * 15 + (i - 1). For example, tree row r = 2 and column i = 4 give n = 18, DBH 7 and
        ' Length 2.5.
        For v = 1 To 2

            n = 0

            Select Case v
                Case 1
                    iStandingTree = 1
                Case 2
                    iStandingTree = 0
            End Select

            For r = 1 To 35
                j = r + 5
                For i = 1 To 15
                    If iStandingTree = 1 Then
                        iValue = iTrees(n)
                        Select Case i
                            Case 1
                                dLength = 1
                            Case 2
                                dLength = 1.5
                            Case 3
                                dLength = 2
                            Case 4
                                dLength = 2.5
                            Case 5
                                dLength = 3
                            Case 6
                                dLength = 3.5
                            Case 7
                                dLength = 4
                            Case 8
                                dLength = 4.5
                            Case 9
                                dLength = 5
                            Case 10
                                dLength = 5.5
                            Case 11
                                dLength = 6
                            Case 12
                                dLength = 6.5
                            Case 13
                                dLength = 7
                            Case 14
                                dLength = 7.5
                            Case 15
                                dLength = 8
                        End Select
                    Else
                        iValue = iLogs(n)
                        ' Log lengths run from 6 to 20 ft. dLength is Decimal so the tree branch
                        ' can hold half values.
                        dLength = i + 5
                    End If
                    drUnitOfMeasureUserDefined = dtUnitOfMeasureUserDefined.NewRow
                    drUnitOfMeasureUserDefined.Item("StandingTree") = iStandingTree
                    drUnitOfMeasureUserDefined.Item("DBH") = j
                    drUnitOfMeasureUserDefined.Item("Length") = dLength
                    drUnitOfMeasureUserDefined.Item("Volume") = iValue
                    dtUnitOfMeasureUserDefined.Rows.Add(drUnitOfMeasureUserDefined)
                    n = n + 1
                Next i
            Next r

        Next v

        ' An empty string from the save means success, and any other text is shown as the error.
        strSave = oIO.UnitOfMeasureUserDefinedSave(dtUnitOfMeasureUserDefined)
        If Len(strSave) > 0 Then
            MsgBox(strSave, MsgBoxStyle.OkOnly, "Change Notification")
        Else
            bChange = False
            bSave = True
        End If

        Return bSave

    End Function

    Private Function UnitOfMeasureUserDefinedDisplaySaveRtn() As Boolean

        Dim strSave As String
        Dim bSave As Boolean
        Dim drUnitOfMeasureUserDefinedDisplay As DataRow

        bSave = False

        ' The display table is cut to a single row built from cmbLogs and the name box. SixteenFt
        ' is 1 when the first cmbLogs entry is selected.
        For iCtr As Integer = dtUnitOfMeasureUserDefinedDisplay.Rows.Count - 1 To 0 Step -1
            dtUnitOfMeasureUserDefinedDisplay.Rows.RemoveAt(iCtr)
        Next iCtr

        drUnitOfMeasureUserDefinedDisplay = dtUnitOfMeasureUserDefinedDisplay.NewRow
        If cmbLogs.SelectedIndex = 0 Then
            drUnitOfMeasureUserDefinedDisplay.Item("SixteenFt") = 1
        Else
            drUnitOfMeasureUserDefinedDisplay.Item("SixteenFt") = 0
        End If
        drUnitOfMeasureUserDefinedDisplay.Item("DisplayName") = txtDisplayUnitOfMeasure.Text
        dtUnitOfMeasureUserDefinedDisplay.Rows.Add(drUnitOfMeasureUserDefinedDisplay)

        strSave = oIO.UnitOfMeasureUserDefinedDisplaySave(dtUnitOfMeasureUserDefinedDisplay)
        If Len(strSave) > 0 Then
            MsgBox(strSave, MsgBoxStyle.OkOnly, "Change Notification")
        Else
            bChange = False
            bSave = True
        End If

        Return bSave

    End Function


    Private Sub itmSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmSave.Click

        ' The volumes are saved only if the display row saves. InitialGrid then reloads the arrays
        ' from storage, and bChange is cleared after it because InitialGrid's control updates set
        ' it.
        If UnitOfMeasureUserDefinedDisplaySaveRtn() Then
            If UnitOfMeasureUserDefinedSaveRtn() Then
                InitialGrid()
                bChange = False
            End If
        End If

    End Sub

End Class
