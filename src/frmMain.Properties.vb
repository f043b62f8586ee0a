' Drives the property screen of the main form. It covers a land-owner search, a grid of the
' selected land owner's properties, an edit panel with State, County, Township and Range combo
' boxes, and save and delete, plus the rebuild of the stands grid. Data comes through oIO, keyed
' by the selection values dtLOSelect, dtPropSelect and dtStandSelect; the value dtInitial marks
' "nothing selected". Grid clicks copy a row's hidden Created value into dtPropSelect and call
' PropertyReset to fill the panel, and save and delete write through oIO and then rebuild the
' screen. Edit handlers raise bChange, and each reset routine clears it last, because filling the
' controls fires those same handlers.
Option Explicit On
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Data.SQLite
Imports System.Data
Imports System.Windows.Forms
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a filter from each non-empty search box, joined with " and ", and binds the grid to
    ''' oIO.LandOwnersSearch; with every box empty it rebinds the full dtLandOwners table instead.
    ''' </summary>
    Private Sub btnLOSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLOSearch.Click

        Dim sql As String = ""
        If Len(Trim(txtLOName.Text)) > 0 Then sql = "Name like '%" & LikeText(Trim(txtLOName.Text)) & "%' and "
        If Len(Trim(txtLOAddr1.Text)) > 0 Then sql = sql & "AddressLine1 like '%" & LikeText(Trim(txtLOAddr1.Text)) & "%' and "
        If Len(Trim(txtLOAddr2.Text)) > 0 Then sql = sql & "AddressLine2 like '%" & LikeText(Trim(txtLOAddr2.Text)) & "%' and "
        If Len(Trim(txtLOPostalCode.Text)) > 0 Then sql = sql & "PostalCode like '%" & LikeText(txtLOPostalCode.Text) & "%' and "
        If Len(Trim(txtLOPhone.Text)) > 0 Then sql = sql & "Phone like '%" & LikeText(txtLOPhone.Text) & "%' and "
        If Len(Trim(txtLOEMail.Text)) > 0 Then sql = sql & "EmailAddress like '%" & LikeText(txtLOEMail.Text) & "%' and "
        If Len(sql) > 0 Then
            ' Each clause ends with the five characters " and ", so cutting five removes the
            ' dangling joiner; e.g. a name of Smith alone gives "Name like '%Smith%' and ", which
            ' becomes "Name like '%Smith%'".
            sql = Mid(sql, 1, Len(sql) - 5)
            grdLandOwners.DataSource = oIO.LandOwnersSearch(sql)
        Else
            grdLandOwners.DataSource = dtLandOwners
        End If

    End Sub

    ' Escape % as [%] and double single quotes for use inside a like '...' clause
    Private Function LikeText(ByVal s As String) As String
        ' e.g. "O'Hara 5%" becomes "O''Hara 5[%]"; percent is replaced first, but the order does
        ' not matter because "[%]" contains no quote.
        Return Replace(Replace(s, "%", "[%]"), "'", "''")
    End Function

    Private Sub cmbLOStates_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbLOStates.KeyPress
        Call cmbKeyPress(sender, e)
    End Sub

    Private Sub cmbLOStates_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLOStates.TextChanged
        Call cmbTextChanged(sender)
    End Sub

    ''' <summary>
    ''' Rebuilds the property screen for the land owner in dtLOSelect: reloads dtProperties, rebinds
    ''' and styles the grid, then reselects the row whose Created value equals dtPropSelect or falls
    ''' back to blank fields; any runtime error is shown in a message box and the rest of the reset
    ''' is skipped.
    ''' </summary>
    Private Sub PropertiesReset()


        On Error GoTo L1

        'Initial settings
        itmScreens.Visible = False
        ' Delete and Cancel start hidden and are shown again further down only when a saved
        ' property ends up loaded in the panel.
        itmCancel.Visible = False
        itmDelete.Visible = False
        itmSave.Visible = True
        itmReset.Visible = True

        'Populate the States, county, township and range combo boxes
        Call PopulatePropStates()
        ' The lists are filled before the fields so PropertyInitial and PropertyReset find items
        ' to select; county, township and range are each filled from the selection above them.
        Call PopulatePropCounty()
        Call PopulatePropTownship()
        Call PopulatePropRange()

        ' Set the grid as read only and populate with all values associated with the selected Land Owner
        grdProperties.ReadOnly = True
        dtProperties = oIO.PropertiesRead(dtLOSelect)
        ' Every grid highlight is dropped first, while its row is still in the grid.
        If grdProperties.VisibleRowCount > 0 Then
            ' Counts rows through the BindingContext of the old, still-bound source, so the
            ' indexes refer to rows that exist before the rebinding below.
            For FormerRow As Integer = 0 To grdProperties.BindingContext(grdProperties.DataSource).Count - 1
                grdProperties.UnSelect(FormerRow)
            Next
        End If
        ' Rebinding must come before PropertiesSetGrid, whose table style is keyed by the grid's
        ' DataMember and whose hidden columns are set by index.
        grdProperties.DataSource = dtProperties

        'Set the formatting for the grid
        Call PropertiesSetGrid()

        'Initialize the Property values
        Call PropertyInitial()

        'Highlight the first row of the grid
        If dtProperties.Rows.Count = 0 Then
            grdProperties.Visible = False
        Else
            ' PropertyInitial has already blanked the fields, so if dtPropSelect matches no row
            ' the panel shows an empty new property rather than values left from an earlier one.
            If IsDate(dtPropSelect) Then
                For i As Integer = 0 To dtProperties.Rows.Count - 1
                    ' Column 7 holds the hidden Created value, used as the row key; every row is
                    ' searched, not only those in view, and with no match the fields keep the
                    ' values set by PropertyInitial.
                    If dtPropSelect = grdProperties.Item(i, 7) Then
                        ' A grid that has no window yet, such as one never shown, cannot take a current row.
                        If grdProperties.IsHandleCreated Then
                            grdProperties.CurrentRowIndex = i
                            grdProperties.Select(i)
                        End If
                        ' PropertyReset reloads the row from oIO by dtPropSelect, so it fills the
                        ' fields whether or not the grid row could be made current.
                        Call PropertyReset()
                        Exit For
                    End If
                Next i
            Else
                Call PropertyInitial()
            End If
            grdProperties.Visible = True
        End If

        'Show delete options
        If IsDate(txtPropCreated.Text) = True Then         'Choose which menus, Reset/Save and Cancel/Delete, that should be shown
            ' The Created text is a date only after PropertyReset filled it from a stored row, so
            ' this branch marks an existing property: timestamps, Delete/Cancel and the stand
            ' button are shown and the Timber box is locked.
            lblPropCreated.Visible = True
            txtPropCreated.Visible = True
            lblPropLastUpdate.Visible = True
            txtPropLastUpdate.Visible = True
            itmDelete.Visible = True
            itmCancel.Visible = True
            btnPropStand.Visible = True
            ' Timber can be changed only before the first save; PropertySaveRtn creates a stand
            ' and plot only for newly added rows with Timber checked.
            chkPropTimber.Enabled = False
        Else
            lblPropCreated.Visible = False
            txtPropCreated.Visible = False
            lblPropLastUpdate.Visible = False
            txtPropLastUpdate.Visible = False
            itmDelete.Visible = False
            itmCancel.Visible = False
            btnPropStand.Visible = False
            chkPropTimber.Enabled = True
        End If

        'Set the focus to the first textbox
        txtPropState.Select()
        ' Cleared last, since filling the combos and text boxes above fires the change handlers
        ' that set it.
        bChange = False
        Exit Sub

L1:
        MsgBox("Error: " & Err.Description)

    End Sub

    ''' <summary>
    ''' Adds a fresh table style whose MappingName matches the grid's DataMember and relies on the
    ''' grid filling in one column style per data column. Columns 5 to 8 are hidden and 0 to 4 share
    ''' the width, so the bound table must have at least nine columns or the index lookups throw.
    ''' </summary>
    Private Sub PropertiesSetGrid()
        Dim tStyle As New DataGridTableStyle
        tStyle.MappingName = grdProperties.DataMember
        grdProperties.TableStyles.Clear()
        grdProperties.TableStyles.Add(tStyle)
        grdProperties.TableStyles(0).GridColumnStyles(8).Width = 0  ' hide column
        grdProperties.TableStyles(0).GridColumnStyles(7).Width = 0  ' hide column
        grdProperties.TableStyles(0).GridColumnStyles(6).Width = 0  ' hide column
        grdProperties.TableStyles(0).GridColumnStyles(5).Width = 0  ' hide column
        Dim w As Integer = grdProperties.Width                      ' Set widths of other fields
        ' Width is an Integer, so the fifth is rounded on assignment; e.g. a 503-pixel grid gives
        ' 100.6, stored as 101, and the five columns then total 505 pixels.
        w = w / 5.0
        grdProperties.TableStyles(0).GridColumnStyles(4).Width = w
        grdProperties.TableStyles(0).GridColumnStyles(3).Width = w
        grdProperties.TableStyles(0).GridColumnStyles(2).Width = w
        grdProperties.TableStyles(0).GridColumnStyles(1).Width = w
        grdProperties.TableStyles(0).GridColumnStyles(0).Width = w
    End Sub

    ''' <summary>
    ''' Reloads dtProperties and, when dtPropSelect holds a date later than dtInitial, copies the
    ''' row with that Created value into the edit panel; otherwise it hides the timestamps and
    ''' disables the stand, plot, tree and report menus. It always ends by setting Delete/Cancel
    ''' from the Created text and clearing bChange.
    ''' </summary>
    Private Sub PropertyReset()
        dtProperties = oIO.PropertiesRead(dtLOSelect)
        ' And is not short-circuited, so all three tests run every time; a table with rows but no
        ' Created match leaves the panel and menus as they were.
        If dtProperties.Rows.Count > 0 And IsDate(dtPropSelect) And dtPropSelect > dtInitial Then
            Dim foundRows() As DataRow
            ' The filter compares the Created column with dtPropSelect's default string form; only
            ' the first match is used.
            foundRows = dtProperties.Select("Created = '" & dtPropSelect.ToString & "'")
            If foundRows.Length > 0 Then
                txtPropDescription.Text = foundRows(0)("Description")
                txtPropSection.Text = foundRows(0)("Section")
                If foundRows(0)("Timber") Then
                    chkPropTimber.Checked = True
                Else
                    chkPropTimber.Checked = False
                End If
                Dim i As Integer
                For i = 0 To cmbPropStates.Items.Count - 1
                    ' Matched without regard to case; selecting the state fires
                    ' cmbpropStates_SelectedIndexChanged, which copies the name into txtPropState,
                    ' the text PopulatePropCounty queries with.
                    If StrComp(cmbPropStates.Items(i), foundRows(0)("State"), CompareMethod.Text) = 0 Then
                        cmbPropStates.SelectedIndex = i
                        Exit For
                    End If
                Next i
                ' The county list is rebuilt only after the state is set; reversing these steps
                ' would search counties of the previous state. Township and range follow the same
                ' pattern, each list keyed by the selections above it.
                Call PopulatePropCounty()
                For i = 0 To cmbPropCounty.Items.Count - 1
                    If StrComp(cmbPropCounty.Items(i), foundRows(0)("County"), CompareMethod.Text) = 0 Then
                        cmbPropCounty.SelectedIndex = i
                        Exit For
                    End If
                Next i
                Call PopulatePropTownship()
                For i = 0 To cmbPropTownship.Items.Count - 1
                    If StrComp(cmbPropTownship.Items(i), foundRows(0)("Township"), CompareMethod.Text) = 0 Then
                        cmbPropTownship.SelectedIndex = i
                        Exit For
                    End If
                Next i
                Call PopulatePropRange()
                For i = 0 To cmbPropRange.Items.Count - 1
                    If StrComp(cmbPropRange.Items(i), foundRows(0)("Range"), CompareMethod.Text) = 0 Then
                        cmbPropRange.SelectedIndex = i
                        Exit For
                    End If
                Next i
                ' Setting the Created text fires txtPropCreated_TextChanged, which clears the
                ' stand, plot and tree screens when the selected property has changed.
                txtPropCreated.Text = foundRows(0)("Created")
                txtPropLastUpdate.Text = foundRows(0)("LastUpdate")
                txtPropCreated.Visible = True
                lblPropCreated.Visible = True
                lblPropLastUpdate.Visible = True
                txtPropLastUpdate.Visible = True
                itmScrnStands.Enabled = True
                itmScrnReports.Enabled = True
                chkPropTimber.Enabled = False
                ' Empties the report viewer so a report built for another property is not left on
                ' screen.
                vwrReports.ReportSource = Nothing
                vwrReports.RefreshReport()
                btnPropStand.Visible = True
            End If
        Else
            txtPropCreated.Visible = False
            lblPropCreated.Visible = False
            lblPropLastUpdate.Visible = False
            txtPropLastUpdate.Visible = False
            chkPropTimber.Enabled = True
            itmScrnStands.Enabled = False
            itmScrnPlots.Enabled = False
            itmScrnTrees.Enabled = False
            itmScrnReports.Enabled = False
            btnPropStand.Visible = False
        End If
        ' The Created text is converted for the comparison, so Delete and Cancel appear only for a
        ' row whose Created value is later than dtInitial.
        If IsDate(txtPropCreated.Text) Then
            If txtPropCreated.Text > dtInitial Then
                itmDelete.Visible = True
                itmCancel.Visible = True
            Else
                itmDelete.Visible = False
                itmCancel.Visible = False
            End If
        Else
            itmDelete.Visible = False
            itmCancel.Visible = False
        End If
        bChange = False
    End Sub

    ''' <summary>
    ''' Clears the edit panel to a blank new property under the current land owner: text and Timber
    ''' reset, state defaulted, the three lower combos set to their blank entry, and timestamps and
    ''' Delete/Cancel hidden. The child screen menus are disabled only when no property is selected.
    ''' </summary>
    Public Sub PropertyInitial()
        If dtPropSelect = dtInitial Then
            itmScrnStands.Enabled = False
            itmScrnPlots.Enabled = False
            itmScrnTrees.Enabled = False
            itmScrnReports.Enabled = False
        End If
        btnPropStand.Visible = False
        txtPropCreated.Text = ""
        txtPropDescription.Text = ""
        txtPropSection.Text = ""
        txtPropLastUpdate.Text = ""
        chkPropTimber.Checked = False
        chkPropTimber.Enabled = True
        Call PopulatePropStates()
        ' Copies the land owner combo's index, which picks the same state only if both combos list
        ' the states in the same order.
        cmbPropStates.SelectedIndex = cmbLOStates.SelectedIndex
        Call PopulatePropCounty()
        Call PopulatePropTownship()
        Call PopulatePropRange()
        ' Index 0 is the empty entry each Populate routine adds first, so all three boxes start
        ' blank.
        cmbPropCounty.SelectedIndex = 0
        cmbPropTownship.SelectedIndex = 0
        cmbPropRange.SelectedIndex = 0
        txtPropCreated.Visible = False
        lblPropCreated.Visible = False
        txtPropLastUpdate.Visible = False
        lblPropLastUpdate.Visible = False
        itmDelete.Visible = False
        itmCancel.Visible = False
        chkPropTimber.Enabled = True
        bChange = False
    End Sub

    ''' <summary>
    ''' Saves the edit panel through oIO and returns an empty string on success. Otherwise it
    ''' returns a message for the user: the first missing required field, the save error, a timber
    ''' setup error, or the text of any runtime error.
    ''' </summary>
    Private Function PropertySaveRtn() As String

        On Error GoTo L0

        'Move the boxes into Property values
        txtPropDescription.Text = Trim(txtPropDescription.Text)
        ' Trimmed values are written back to the boxes, and validation then tests the trimmed
        ' length, so input of only spaces counts as empty.
        txtPropSection.Text = Trim(txtPropSection.Text)
        cmbPropCounty.Text = Trim(cmbPropCounty.Text)
        cmbPropTownship.Text = Trim(cmbPropTownship.Text)
        cmbPropRange.Text = Trim(cmbPropRange.Text)

        'Check to make sure the Required fields are not null
        If Len(txtPropDescription.Text) = 0 Then Return "Description must be entered"
        ' Checks run in screen order and return on the first failure.
        If Len(txtPropSection.Text) = 0 Then Return "Section must be entered"
        If Len(cmbPropCounty.Text) = 0 Then Return "County must be entered"
        If Len(cmbPropTownship.Text) = 0 Then Return "Township must be entered"
        If Len(cmbPropRange.Text) = 0 Then Return "Range must be entered"

        ' Add row to the datatable
        Dim CreateTimber As Boolean = False
        Dim drNew As DataRow
        ' One timestamp is taken so LastUpdate and the later PropertiesTimberCreated call get the
        ' same value.
        Dim dtNow As DateTime = Now
        Dim rtn As String
        If IsDate(txtPropCreated.Text) = True Then      'Check whether it is an add or an update
            Dim foundRows() As DataRow                                  'Create a datarow to see if the text is available
            ' A Created date in the panel marks an existing property; its row is looked up in the
            ' in-memory table by that text.
            foundRows = dtProperties.Select("Created = '" & txtPropCreated.Text & "'")
            If foundRows.Length > 0 Then                                ' row is already in the datatable
                drNew = foundRows(0)
                drNew.BeginEdit()
            Else
                ' When the Created text names no row still in the table, the values go into a new
                ' row under the current land owner, as in the branch below.
                drNew = dtProperties.NewRow
                ' New rows carry dtInitial in Created when handed to oIO.PropertiesSave.
                drNew("Created") = dtInitial
                drNew("LandOwner") = dtLOSelect
            End If
            drNew("Description") = txtPropDescription.Text
            drNew("Section") = txtPropSection.Text
            drNew("County") = cmbPropCounty.Text
            drNew("Township") = cmbPropTownship.Text
            drNew("Range") = cmbPropRange.Text
            drNew("State") = txtPropState.Text
            drNew("LastUpdate") = dtNow
            drNew("Timber") = chkPropTimber.Checked
            If foundRows.Length > 0 Then
                ' AcceptChanges ends the edit begun above; rows found in the table are updates and
                ' never trigger timber creation.
                drNew.AcceptChanges()
            Else
                dtProperties.Rows.Add(drNew)
                ' CreateTimber is set only for newly added rows with Timber checked.
                If chkPropTimber.Checked = True Then CreateTimber = True
            End If
        Else
            drNew = dtProperties.NewRow                                     ' Row does not exist
            drNew("Description") = txtPropDescription.Text
            drNew("Section") = txtPropSection.Text
            drNew("County") = cmbPropCounty.Text
            drNew("Township") = cmbPropTownship.Text
            drNew("Range") = cmbPropRange.Text
            drNew("State") = txtPropState.Text
            drNew("LandOwner") = dtLOSelect
            drNew("Created") = dtInitial
            drNew("LastUpdate") = dtNow
            drNew("Timber") = chkPropTimber.Checked
            dtProperties.Rows.Add(drNew)
            If chkPropTimber.Checked = True Then CreateTimber = True
        End If

        ' Update the database table
        rtn = oIO.PropertiesSave(drNew)
        ' A blank or whitespace-only return counts as success, and timber stand and plot creation
        ' runs only then, so a failed save never creates them.
        If Len(Trim(rtn)) = 0 Then
            If CreateTimber = True Then
                If oIO.PropertiesTimberCreated(dtNow) = False Then Return "Error during creation of timber stand and plot"
            End If
        End If
        ' A non-empty message from PropertiesSave passes unchanged to the caller.
        Return rtn

L0:
        ' Under On Error GoTo L0, any runtime error in the steps above lands here and its
        ' description becomes the return value.
        Return Err.Description

    End Function

    ''' <summary>
    ''' Reads the key of the grid's current row from hidden column 7 into dtPropSelect, highlights
    ''' that row and reloads the panel through PropertyReset; it does nothing when the grid shows no
    ''' rows.
    ''' </summary>
    Private Sub SelectedProperty()

        If grdProperties.VisibleRowCount = 0 Then Exit Sub
        Dim i As Integer = grdProperties.CurrentRowIndex
        dtPropSelect = grdProperties.Item(i, 7)
        grdProperties.Select(i)
        Call PropertyReset()
        bChange = False

    End Sub

    ''' <summary>
    ''' Deletes the shown property only when it has a Created date later than dtInitial and the user
    ''' answers Yes. On success the selection is set back to dtInitial before the screen is rebuilt,
    ''' so PropertiesReset does not look for the removed row.
    ''' </summary>
    Private Sub PropertyDelete()
        'Check for an invalid record
        If IsDate(txtPropCreated.Text) = False Then
            MsgBox("Must select a row before it can be deleted", MsgBoxStyle.OkOnly, "Delete Notification")
            Exit Sub
        ElseIf txtPropCreated.Text <= dtInitial Then
            MsgBox("Must select a row before it can be deleted", MsgBoxStyle.OkOnly, "Delete Notification")
            Exit Sub
        End If

        'Acknowledge the request to delete
        Dim intAns As Integer
        intAns = MsgBox("Do you wish delete all information related to this record?", MsgBoxStyle.YesNo, "Delete Notification")
        If intAns = vbNo Then Exit Sub

        Dim rtn As String
        ' The delete is keyed by dtPropSelect, the value taken from the grid, not by the text in
        ' txtPropCreated; an empty return string means success.
        rtn = oIO.PropertiesDelete(dtPropSelect)
        If Len(rtn) = 0 Then
            dtPropSelect = dtInitial
            Call PropertiesReset()
            ' PropertiesReset has already run PropertyInitial with no selection; this call blanks
            ' the panel once more after the rebuild.
            Call PropertyInitial()
        Else
            MsgBox(rtn, MsgBoxStyle.Critical, "Change Notification")
        End If

    End Sub


    ''' <summary>
    ''' These handlers only raise bChange, the flag the reset routines clear after filling controls.
    ''' </summary>
    Private Sub chkPropTimber_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPropTimber.CheckedChanged
        bChange = True
    End Sub

    Private Sub txtPropDescription_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPropDescription.TextChanged
        bChange = True
    End Sub

    Private Sub txtPropSection_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPropSection.TextChanged
        bChange = True
    End Sub

    ''' <summary>
    ''' Both a click and a move of the current cell reload the panel, so keyboard navigation selects
    ''' properties too.
    ''' </summary>
    Private Sub grdProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdProperties.Click
        Call SelectedProperty()
    End Sub

    Private Sub grdProperties_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdProperties.CurrentCellChanged
        Call SelectedProperty()
    End Sub

    Private Sub btnPropLO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPropLO.Click
        ' Switches to tab index 1 only while the land owners menu item is enabled.
        If itmScrnLandOwners.Enabled = True Then tabMain.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' Opens the stand screen for the selected property. For a timber property with exactly one
    ''' stand, that stand is preselected; if it also has exactly one plot, the plot is preselected,
    ''' the tree menu is enabled and tab index 5 is shown instead of 3. E.g. one stand with two
    ''' plots selects the stand, enables plots and shows tab 3.
    ''' </summary>
    Private Sub btnPropStand_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPropStand.Click
        If itmScrnStands.Enabled = True Then
            If chkPropTimber.Checked Then
                'Try to move directly to plot level
                dtStands = oIO.StandsRead(dtPropSelect)
                ' dtStands is read here for dtPropSelect and read again by StandsReset for the
                ' same property.
                If dtStands.Rows.Count = 1 Then
                    dtStandSelect = dtStands.Rows(0)("Created")
                    Call StandsReset()
                    dtPlots = oIO.PlotsRead(dtStandSelect)
                    itmScrnPlots.Enabled = True
                    If dtPlots.Rows.Count = 1 Then
                        dtPlotSelect = dtPlots.Rows(0)("Created")
                        Call PlotsReset()
                        itmScrnTrees.Enabled = True
                        tabMain.SelectedIndex = 5
                    Else
                        tabMain.SelectedIndex = 3
                    End If
                Else
                    tabMain.SelectedIndex = 3
                End If
            Else
                tabMain.SelectedIndex = 3
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs whenever the Created text changes. The stand, plot and tree screens are cleared when
    ''' the selected property differs from the previous one, or when either is dtInitial. E.g.
    ''' moving from one saved property to another clears them, while refilling the same property
    ''' does not.
    ''' </summary>
    Private Sub txtPropCreated_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPropCreated.TextChanged
        Dim bChanged As Boolean = False
        If dtPropSelect = dtInitial Or dtPropSelectPrev = dtInitial Then bChanged = True
        If dtPropSelect <> dtPropSelectPrev Then bChanged = True
        If bChanged = True Then
            Call StandInitial()
            Call PlotInitial()
            Call TreeInitial()
            ' Stands and reports stay enabled while a dated property is shown; plots and trees are
            ' disabled after any such change until a stand and plot are chosen again.
            If IsDate(txtPropCreated.Text) = False Then
                itmScrnStands.Enabled = False
                itmScrnReports.Enabled = False
            End If
            itmScrnPlots.Enabled = False
            itmScrnTrees.Enabled = False
        End If
        ' Recorded after the test, so the next change is compared with this selection.
        dtPropSelectPrev = dtPropSelect
    End Sub

    ''' <summary>
    ''' lstPropUSA is filled alongside cmbPropStates in PopulatePropStates, one flag per state at
    ''' the same index, so the index picks the flag for the label. The chosen name goes into
    ''' txtPropState, which is saved and which keys the county, township and range lookups.
    ''' </summary>
    Private Sub cmbpropStates_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPropStates.SelectedIndexChanged
        bChange = True
        Dim i As Integer = cmbPropStates.SelectedIndex
        Dim bUSA As Boolean = lstPropUSA.Items(i)
        If bUSA = True Then
            lblPropState.Text = "State:"
        Else
            lblPropState.Text = "Province:"
        End If
        txtPropState.Text = cmbPropStates.Items(i)
    End Sub

    Private Sub cmbPropStates_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbPropStates.KeyPress
        Call cmbKeyPress(sender, e)
    End Sub

    Private Sub cmbPropStates_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPropStates.TextChanged
        Call cmbTextChanged(sender)
    End Sub

    Private Sub cmbPropCounty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbPropCounty.KeyPress
        Call cmbKeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' Typing in county, township or range marks the panel changed; the lists below are rebuilt
    ''' only when the box loses focus.
    ''' </summary>
    Private Sub cmbPropCounty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPropCounty.TextChanged
        Call cmbTextChangedSimple(sender)
        bChange = True
    End Sub

    Private Sub cmbPropTownship_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbPropTownship.KeyPress
        Call cmbKeyPress(sender, e)
    End Sub

    Private Sub cmbPropTownship_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPropTownship.TextChanged
        Call cmbTextChangedSimple(sender)
        bChange = True
    End Sub

    Private Sub cmbPropRange_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbPropRange.KeyPress
        Call cmbKeyPress(sender, e)
    End Sub

    Private Sub cmbPropRange_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPropRange.TextChanged
        Call cmbTextChangedSimple(sender)
        bChange = True
    End Sub

    Private Sub txtPropState_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPropState.TextChanged
        bChange = True
    End Sub

    ''' <summary>
    ''' Leaving each box rebuilds the next list down, clearing its items, so a new state replaces
    ''' the county choices with that state's counties.
    ''' </summary>
    Private Sub cmbPropStates_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPropStates.LostFocus
        Call PopulatePropCounty()
    End Sub

    Private Sub cmbPropCounty_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPropCounty.LostFocus
        Call PopulatePropTownship()
    End Sub

    Private Sub cmbPropTownship_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPropTownship.LostFocus
        Call PopulatePropRange()
    End Sub

    ''' <summary>
    ''' Fills the state combo and its parallel USA flags from oIO.StatesList, whose SortedList keys
    ''' come in sorted order. For a property with no Created date, the state defaults to the land
    ''' owner's state. The combo then selects the key matching txtPropState without regard to case,
    ''' or index 0 if none does; e.g. "ohio" selects "Ohio". With an empty list, the free-text state
    ''' box is shown in place of the combo.
    ''' </summary>
    Private Sub PopulatePropStates()
        Dim sl As New SortedList, i As Integer
        If IsDate(txtPropCreated.Text) = False Then txtPropState.Text = txtLOState.Text
        sl = oIO.StatesList()
        If sl.Count = 0 Then
            txtPropState.Visible = True
            cmbPropStates.Visible = False
        Else
            txtPropState.Visible = False
            cmbPropStates.Visible = True
            cmbPropStates.Items.Clear()
            lstPropUSA.Items.Clear()
            Dim sel As Integer = 0
            For i = 0 To sl.Count - 1
                cmbPropStates.Items.Add(sl.GetKey(i))
                lstPropUSA.Items.Add(sl.Item(sl.GetKey(i)))
                If StrComp(sl.GetKey(i), txtPropState.Text, CompareMethod.Text) = 0 Then
                    sel = i
                End If
            Next i
            ' Setting SelectedIndex fires cmbpropStates_SelectedIndexChanged, which overwrites
            ' txtPropState with the exact key and sets the State/Province label.
            cmbPropStates.SelectedIndex = sel
        End If
    End Sub
    ''' <summary>
    ''' Lists the counties for the state in txtPropState after a blank first entry; only the
    ''' SortedList keys are used.
    ''' </summary>
    Private Sub PopulatePropCounty()
        Dim sl As New SortedList, i As Integer
        sl = oIO.PrincipalMeridianCountyList(txtPropState.Text)

        cmbPropCounty.Items.Clear()
        cmbPropCounty.Items.Add("")
        For i = 0 To sl.Count - 1
            cmbPropCounty.Items.Add(sl.GetKey(i))
        Next i

    End Sub
    ''' <summary>
    ''' The township and range lists stop after the blank entry when the box above is empty, so an
    ''' unfilled county leaves township with only the blank choice, and range likewise.
    ''' </summary>
    Private Sub PopulatePropTownship()
        cmbPropTownship.Items.Clear()
        cmbPropTownship.Items.Add("")
        If Len(Trim(cmbPropCounty.Text)) = 0 Then Exit Sub
        Dim Sl As New SortedList, i As Integer
        Sl = oIO.PrincipalMeridianTownshipList(txtPropState.Text, cmbPropCounty.Text)
        For i = 0 To Sl.Count - 1
            cmbPropTownship.Items.Add(Sl.GetKey(i))
        Next i

    End Sub
    Private Sub PopulatePropRange()
        cmbPropRange.Items.Clear()
        cmbPropRange.Items.Add("")
        If Len(Trim(cmbPropTownship.Text)) = 0 Then Exit Sub
        Dim Sl As New SortedList, i As Integer
        ' The range lookup uses all three choices above it.
        Sl = oIO.PrincipalMeridianRangeList(txtPropState.Text, cmbPropCounty.Text, cmbPropTownship.Text)
        For i = 0 To Sl.Count - 1
            cmbPropRange.Items.Add(Sl.GetKey(i))
        Next i

    End Sub


    Private Sub StandsReset()

        On Error GoTo L1


        'Populate the static fields (combo boxes) prior to moving to their parent
        Call PopulatePrismFactor()
        Call PopulateSlope()
        Call PopulateStandingTree()
        Call PopulatePractices()

        'Initial settings
        itmScreens.Visible = False
        itmCancel.Visible = False
        itmDelete.Visible = False
        itmSave.Visible = True
        itmReset.Visible = True

        ' Set the grid as read only and populate with all values associated with the selected Property
        grdStands.ReadOnly = True
        dtStands = oIO.StandsRead(dtPropSelect)
        ' Every grid highlight is dropped first, while its row is still in the grid.
        If grdStands.VisibleRowCount > 0 Then
            For FormerRow As Integer = 0 To grdStands.BindingContext(grdStands.DataSource).Count - 1
                grdStands.UnSelect(FormerRow)
            Next
        End If
        grdStands.DataSource = dtStands
        Call StandsSetGrid()

        'Initialize the Stand values
        If dtStands.Rows.Count = 0 Then
            ' With no stands, the fields are blanked and the grid hidden; with stands but no row
            ' matching a dated dtStandSelect, neither StandReset nor StandInitial runs, so the
            ' fields keep their current values.
            Call StandInitial()
            grdStands.Visible = False
        Else
            If IsDate(dtStandSelect) Then
                For i As Integer = 0 To dtStands.Rows.Count - 1
                    If dtStandSelect = grdStands.Item(i, 7) Then
                        ' A grid that has no window yet, such as one never shown, cannot take a current row.
                        If grdStands.IsHandleCreated Then
                            grdStands.CurrentRowIndex = i
                            grdStands.Select(i)
                        End If
                        Call StandReset()
                        Exit For
                    End If
                Next i
            Else
                Call StandInitial()
            End If
            grdStands.Visible = True
        End If

        'Show delete options
        If IsDate(txtStandCreated.Text) = True Then        'Choose which menus, Reset/Save and Cancel/Delete, that should be shown
            lblStandCreated.Visible = True
            txtStandCreated.Visible = True
            lblStandLastUpdate.Visible = True
            txtStandLastUpdate.Visible = True
            itmDelete.Visible = True
            itmCancel.Visible = True
            btnStandPlot.Visible = True
        Else
            lblStandCreated.Visible = False
            txtStandCreated.Visible = False
            lblStandLastUpdate.Visible = False
            txtStandLastUpdate.Visible = False
            itmDelete.Visible = False
            itmCancel.Visible = False
            btnStandPlot.Visible = False
        End If

        'Set the focus to the first textbox
        txtStandName.Select()
        ' Cleared last because filling the stand fields fires change handlers.
        bChange = False
        Exit Sub

L1:
        MsgBox("Error: " & Err.Description)

    End Sub


    ''' <summary>
    ''' Same approach as PropertiesSetGrid: columns 1 and 4 to 12 are hidden, and 0, 2 and 3 each
    ''' get a third of the width, e.g. 100 pixels each on a 300-pixel grid. The stand table
    ''' therefore needs at least thirteen columns.
    ''' </summary>
    Private Sub StandsSetGrid()
        Dim tStyle As New DataGridTableStyle
        tStyle.MappingName = grdStands.DataMember
        grdStands.TableStyles.Clear()
        grdStands.TableStyles.Add(tStyle)
        grdStands.TableStyles(0).GridColumnStyles(12).Width = 0  ' hide column
        grdStands.TableStyles(0).GridColumnStyles(11).Width = 0  ' hide column
        grdStands.TableStyles(0).GridColumnStyles(10).Width = 0  ' hide column
        grdStands.TableStyles(0).GridColumnStyles(9).Width = 0  ' hide column
        grdStands.TableStyles(0).GridColumnStyles(8).Width = 0  ' hide column
        grdStands.TableStyles(0).GridColumnStyles(7).Width = 0  ' hide column
        grdStands.TableStyles(0).GridColumnStyles(6).Width = 0  ' hide column
        grdStands.TableStyles(0).GridColumnStyles(5).Width = 0  ' hide column
        grdStands.TableStyles(0).GridColumnStyles(4).Width = 0  ' hide column
        grdStands.TableStyles(0).GridColumnStyles(1).Width = 0  ' hide column
        Dim w As Integer = grdStands.Width                        ' Set widths of other fields
        w = w / 3.0
        grdStands.TableStyles(0).GridColumnStyles(3).Width = w
        grdStands.TableStyles(0).GridColumnStyles(2).Width = w
        grdStands.TableStyles(0).GridColumnStyles(0).Width = w
    End Sub

End Class
