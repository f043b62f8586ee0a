' Drives the main window's tab navigation and its landowner screen. Picture and menu clicks either
' switch tabs or open a separate dialog through CallForm. Switching tabs walks a chain of
' landowner, property, stand, plot, tree and report selections, each held as a Created date in a
' dtXxxSelect field. A tab opens only if its parent level has a selection; otherwise a message is
' shown and the parent screen is reset. On the landowner tab, LandOwnersReset binds the table from
' oIO to the grid, LandOwnerReset fills the fields for the selected Created value, and
' LandOwnerSaveRtn validates the form and writes the row back, while the shared bChange flag marks
' unsaved edits until a reset clears it.
Option Strict Off
Option Explicit On

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each picture box shares its handler with the matching Screens menu item, so both open the
    ''' same dialog or tab.
    ''' </summary>
    Private Sub pctSpecies_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctSpecies.Click, itmScrnSpecies.Click
        CallSpeciesForm()
    End Sub
    Private Sub pctStates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctStates.Click, itmScrnStates.Click
        CallStatesForm()
    End Sub
    Private Sub pctTreeClasses_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctTreeClasses.Click, itmScrnTreeClasses.Click
        CallTreeClassesForm()
    End Sub
    Private Sub pctUnitOfMeasure_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctUnitOfMeasure.Click, itmScrnUnitOfMeasure.Click
        CallUnitOfMeasureForm()
    End Sub
    Private Sub pctExportData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctExportData.Click, itmScrnExportData.Click
        CallCopyingForm()
    End Sub
    ''' <summary>
    ''' Only the picture box reaches this handler. The Reports menu item's Enabled state decides
    ''' whether the reports tab, index 6, may open.
    ''' </summary>
    Private Sub pctReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctReport.Click
        If itmScrnReports.Enabled Then tabMain.SelectedIndex = 6
    End Sub
    ''' <summary>
    ''' Tabs are addressed by index: 3 is stands, 4 plots and 5 trees. The menu item's Enabled flag
    ''' is the gate, so a disabled item also blocks its picture.
    ''' </summary>
    Private Sub pctStands_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctStands.Click, itmScrnStands.Click
        If itmScrnStands.Enabled Then tabMain.SelectedIndex = 3
    End Sub
    Private Sub pctPlots_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctPlots.Click, itmScrnPlots.Click
        If itmScrnPlots.Enabled Then tabMain.SelectedIndex = 4
    End Sub
    Private Sub pctTrees_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctTrees.Click, itmScrnTrees.Click
        If itmScrnTrees.Enabled Then tabMain.SelectedIndex = 5
    End Sub
    ''' <summary>
    ''' Runs after the tab has changed and prepares the new tab. Levels 2 to 5 copy a description of
    ''' their parent into their own header box, take their selection from their Created box (or the
    ''' initial marker when that box holds no date) and reset. When the parent has no selection, a
    ''' message is shown and the parent screen is reset instead.
    ''' </summary>
    Private Sub tabMain_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabMain.SelectedIndexChanged
        If tabMain.SelectedIndex = 0 Then
            HomeReset()
        End If
        If tabMain.SelectedIndex = 1 Then
            PopulateStates() 'need to execute before reset due to change routine.  The order counts
            ' With no date in the Created box, the selection falls back to the initial marker and
            ' the grid opens with no landowner chosen.
            If IsDate(txtLOCreated.Text) Then
                dtLOSelect = CDate(txtLOCreated.Text)
            Else
                dtLOSelect = dtInitial
            End If
            LandOwnersReset()
        End If
        If tabMain.SelectedIndex = 2 Then
            If IsDate(dtLOSelect) Then
                txtPropLOName.Text = txtLOName.Text
                If IsDate(txtPropCreated.Text) Then
                    dtPropSelect = CDate(txtPropCreated.Text)
                Else
                    dtPropSelect = dtInitial
                End If
                PropertiesReset()
            Else
                MsgBox("Please select a landowner first", vbOKOnly, "Error Connection")
                dtLOSelect = dtInitial
                LandOwnersReset()
            End If
        End If
        If tabMain.SelectedIndex = 3 Then
            If IsDate(dtPropSelect) Then
                ' The stands tab shows its property by township, range and section rather than by
                ' a name.
                txtStandProperty.Text = "Township: " & cmbPropTownship.Text & "; Range: " & cmbPropRange.Text & "; Section: " & txtPropSection.Text
                If IsDate(txtStandCreated.Text) Then
                    dtStandSelect = CDate(txtStandCreated.Text)
                Else
                    dtStandSelect = dtInitial
                End If
                StandsReset()
            Else
                MsgBox("Please select a property first", vbOKOnly, "Error Connection")
                dtPropSelect = dtInitial
                PropertiesReset()
            End If
        End If
        If tabMain.SelectedIndex = 4 Then
            If IsDate(dtStandSelect) Then
                txtPlotStandName.Text = txtStandName.Text
                If IsDate(txtPlotCreated.Text) Then
                    dtPlotSelect = CDate(txtPlotCreated.Text)
                Else
                    dtPlotSelect = dtInitial
                End If
                PlotsReset()
            Else
                MsgBox("Please select a stand first", vbOKOnly, "Error Connection")
                dtStandSelect = CDate("01/01/1899")
                StandsReset()
            End If
        End If
        If tabMain.SelectedIndex = 5 Then
            If IsDate(dtPlotSelect) Then
                ' Unlike the other levels, no tree selection is read from a Created box before
                ' TreesReset.
                txtTreesPlot.Text = txtPlotNotes.Text
                TreesReset()
            Else
                MsgBox("Please select a plot first", vbOKOnly, "Error Connection")
                dtPlotSelect = dtInitial
                PlotsReset()
            End If
        End If
        ' Reports depend on the property selection, not on a stand or plot.
        If tabMain.SelectedIndex = 6 Then
            If IsDate(dtPropSelect) Then
                Reporting()
            Else
                MsgBox("Please select a property first", vbOKOnly, "Error Connection")
                dtPropSelect = dtInitial
                PropertiesReset()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs before the tab changes, so setting e.Cancel keeps the current tab.
    ''' </summary>
    Private Sub tabMain_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles tabMain.Selecting
        Dim sMsg As String
        Dim iAns As Integer
        ' Answering Yes cancels the move and leaves the unsaved edits on screen. No lets the move
        ' go ahead without saving.
        If bChange Then
            sMsg = "Changes have been made.  Would you like to cancel moving to a new screen?"
            iAns = MsgBox(sMsg, vbYesNo, "Change Notification")
            If iAns = vbYes Then e.Cancel = True
        End If
        If tabMain.SelectedIndex = 2 And Not itmScrnProperties.Enabled Then e.Cancel = True
        If tabMain.SelectedIndex = 3 And Not itmScrnStands.Enabled Then e.Cancel = True
        If tabMain.SelectedIndex = 4 And Not itmScrnPlots.Enabled Then e.Cancel = True
        If tabMain.SelectedIndex = 5 And Not itmScrnTrees.Enabled Then e.Cancel = True
        If tabMain.SelectedIndex = 6 And Not itmScrnReports.Enabled Then e.Cancel = True
        If tabMain.SelectedIndex = 3 And chkPropTimber.Checked Then e.Cancel = True
        If tabMain.SelectedIndex = 4 And chkPropTimber.Checked Then e.Cancel = True
    End Sub
    ''' <summary>
    ''' Fills the state combo from oIO.StatesList and chooses the entry that matches txtLOState, so
    ''' a loaded record shows its own state.
    ''' </summary>
    Private Sub PopulateStates()
        Dim sList As SortedList = New SortedList
        Dim iCntr As Integer
        Dim iDefault As Integer
        iDefault = 0
        'need to honor existing state
        If Not IsDate(txtLOCreated.Text) Then
            ' A record with no Created date is new, so the surveyor's state is proposed. A loaded
            ' record keeps the state already shown.
            txtLOState.Text = oIO.SurveyorState()
        End If
        sList = oIO.StatesList 'whole code is two letter postal codes
        ' With no states on file, the free-text box replaces the combo so a code can still be
        ' typed.
        If sList.Count = 0 Then
            txtLOState.Visible = True
            cmbLOStates.Visible = False
        Else
            txtLOState.Visible = False
            cmbLOStates.Visible = True
            cmbLOStates.Items.Clear()
            lstLOUSA.Items.Clear()
            ' The combo holds the keys in SortedList order, and the hidden lstLOUSA holds each
            ' key's value at the same index. cmbLOStates_SelectedIndexChanged relies on this to
            ' read the flag for the chosen entry.
            For iCntr = 0 To sList.Count - 1
                cmbLOStates.Items.Add(sList.GetKey(iCntr))
                lstLOUSA.Items.Add(sList(sList.GetKey(iCntr)))
                ' Matching ignores case. With no match, the first entry is chosen, and choosing it
                ' rewrites txtLOState with that code.
                If StrComp(sList.GetKey(iCntr), txtLOState.Text, CompareMethod.Text) = 0 Then iDefault = iCntr
            Next
            ' The items were just cleared, so this changes the index and raises
            ' cmbLOStates_SelectedIndexChanged. That handler sets bChange and copies the code into
            ' txtLOState, which is why callers clear bChange after calling here.
            cmbLOStates.SelectedIndex = iDefault
        End If

    End Sub
    ''' <summary>
    ''' The lstLOUSA flag at the chosen index, converted by CBool, picks the US labels (State, Zip
    ''' Code) or the others (Province, Postal Code). LandOwnerSaveRtn reads the first five letters
    ''' of the state label to choose its postal code rule.
    ''' </summary>
    Private Sub cmbLOStates_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLOStates.SelectedIndexChanged
        bChange = True
        Dim iIndex As Integer
        Dim bUSA As Boolean
        iIndex = cmbLOStates.SelectedIndex
        bUSA = CBool(lstLOUSA.Items(iIndex))
        If bUSA Then
            lblLOState.Text = "State:"
            lblLOPostalCode.Text = "Zip Code:"
        Else
            lblLOState.Text = "Province:"
            lblLOPostalCode.Text = "Postal Code:"
        End If
        txtLOState.Text = CStr(cmbLOStates.Items(iIndex))
    End Sub

    ''' <summary>
    ''' Takes the current grid row's Created value (hidden column 8) as the selection and loads it.
    ''' An empty grid leaves the selection as it was.
    ''' </summary>
    Private Sub LandOwnerSelected()
        Dim iRow As Integer
        If grdLandOwners.VisibleRowCount = 0 Then Exit Sub
        iRow = grdLandOwners.CurrentRowIndex
        dtLOSelect = grdLandOwners.Item(iRow, 8)
        LandOwnerReset()
        itmDelete.Visible = True
        itmCancel.Visible = True
        bChange = False
    End Sub
    ''' <summary>
    ''' Rebuilds the landowner tab from a fresh read of the table, restores the stored selection if
    ''' it is still present and sets menus and buttons to match. Any run-time error jumps to
    ''' ErrorHandler.
    ''' </summary>
    Private Sub LandOwnersReset()
        Dim iRow As Integer
        Dim iCntr As Integer
        On Error GoTo ErrorHandler
        itmScreens.Visible = False
        itmCancel.Visible = False
        itmDelete.Visible = False
        ' The landowner tab offers Save and Reset but not the Screens menu. Delete and Cancel
        ' reappear below only for a stored record.
        itmSave.Visible = True
        itmReset.Visible = True
        grdLandOwners.ReadOnly = True
        dtLandOwners = oIO.LandOwnersRead
        ' Every grid highlight is dropped first, while its row is still in the grid.
        If grdLandOwners.VisibleRowCount > 0 Then
            For iRow = 0 To grdLandOwners.BindingContext(grdLandOwners.DataSource).Count - 1
                grdLandOwners.UnSelect(iRow)
            Next
        End If
        ' The table is bound before LandOwnersSetGrid, because that method builds its table style
        ' against the bound grid.
        grdLandOwners.DataSource = dtLandOwners
        LandOwnersSetGrid()
        ' The fields are cleared before a stored selection is reloaded into them, so a selection
        ' that is not found leaves a blank form.
        Call LandOwnerInitial()
        If dtLandOwners.Rows.Count = 0 Then
            grdLandOwners.Visible = False
        Else
            ' The stored selection is found again by Created among all its rows, in view or not, and
            ' reloaded.
            If IsDate(dtLOSelect) Then
                For iCntr = 0 To dtLandOwners.Rows.Count - 1
                    If dtLOSelect = grdLandOwners.Item(iCntr, 8) Then
                        ' A grid that has no window yet, such as one never shown, cannot take a current row.
                        If grdLandOwners.IsHandleCreated Then
                            grdLandOwners.CurrentRowIndex = iCntr
                            grdLandOwners.Select(iCntr)
                        End If
                        LandOwnerReset()
                        Exit For
                    End If
                Next
            Else
                dtLOSelect = dtInitial
                LandOwnerInitial()
            End If
            grdLandOwners.Visible = True
        End If
        ' The final layout follows whether a record is now loaded. The Created box holds a date
        ' only after LandOwnerReset found the row.
        If IsDate(txtLOCreated.Text) Then
            lblLOCreated.Visible = True
            txtLOCreated.Visible = True
            lblLOLastUpdate.Visible = True
            txtLOLastUpdate.Visible = True
            itmDelete.Visible = True
            itmCancel.Visible = True
            btnLOProp.Visible = True
            btnLOSearch.Visible = False
        Else
            lblLOCreated.Visible = False
            txtLOCreated.Visible = False
            lblLOLastUpdate.Visible = False
            txtLOLastUpdate.Visible = False
            itmDelete.Visible = False
            itmCancel.Visible = False
            btnLOProp.Visible = False
            btnLOSearch.Visible = True
        End If
        ' bChange is cleared last because filling the fields raised the text-change handlers.
        txtLOName.Select()
        bChange = False
        Exit Sub
' An error stops the reset part way and is only reported, so the screen may be left partly
' updated.
ErrorHandler:
        MsgBox("Error: " & Err.Description)
    End Sub
    ''' <summary>
    ''' The column indexes below rely on the style holding one column style per table column, in
    ''' table order. The five visible columns share the grid width: for example, 503 / 5 = 100.6,
    ''' which Option Strict Off converts to 101. Zero-width columns stay in the data, so Created
    ''' remains readable as column 8.
    ''' </summary>
    Private Sub LandOwnersSetGrid()
        Dim iWidth As Integer
        Dim tsGrid As DataGridTableStyle = New DataGridTableStyle
        tsGrid.MappingName = grdLandOwners.DataMember
        grdLandOwners.TableStyles.Clear()
        grdLandOwners.TableStyles.Add(tsGrid)
        iWidth = grdLandOwners.Width
        iWidth = iWidth / 5
        grdLandOwners.TableStyles(0).GridColumnStyles(0).Width = iWidth 'name
        grdLandOwners.TableStyles(0).GridColumnStyles(1).Width = 0 'Addr Line 1
        grdLandOwners.TableStyles(0).GridColumnStyles(2).Width = 0 'Addr Line 2
        grdLandOwners.TableStyles(0).GridColumnStyles(3).Width = iWidth 'City
        grdLandOwners.TableStyles(0).GridColumnStyles(4).Width = iWidth 'State
        grdLandOwners.TableStyles(0).GridColumnStyles(5).Width = 0 'Postal Code
        grdLandOwners.TableStyles(0).GridColumnStyles(6).Width = iWidth 'phone
        grdLandOwners.TableStyles(0).GridColumnStyles(7).Width = iWidth 'EMail
        grdLandOwners.TableStyles(0).GridColumnStyles(8).Width = 0 'Created
        grdLandOwners.TableStyles(0).GridColumnStyles(9).Width = 0 'LastUpdate
    End Sub
    ''' <summary>
    ''' Rereads the table. For a selection later than the initial marker, it loads the row whose
    ''' Created equals that selection and enables the Properties screen. Otherwise it hides the
    ''' record dates and disables every screen below landowners. A selection that matches no row
    ''' leaves the fields as they were.
    ''' </summary>
    Private Sub LandOwnerReset()
        Dim drFound As DataRow()
        dtLandOwners = oIO.LandOwnersRead
        If dtLandOwners.Rows.Count > 0 And IsDate(dtLOSelect) And dtLOSelect > dtInitial Then
            drFound = dtLandOwners.Select("Created = '" & dtLOSelect.ToString & "'")
            If drFound.Length > 0 Then
                txtLOName.Text = drFound(0).Item("Name")
                txtLOAddr1.Text = drFound(0).Item("AddressLine1")
                txtLOAddr2.Text = drFound(0).Item("AddressLine2")
                txtLOCity.Text = drFound(0).Item("City")
                txtLOState.Text = drFound(0).Item("State")
                txtLOPostalCode.Text = drFound(0).Item("PostalCode")
                txtLOPhone.Text = drFound(0).Item("Phone")
                txtLOEMail.Text = drFound(0).Item("EmailAddress")
                txtLOCreated.Text = drFound(0).Item("Created")
                txtLOLastUpdate.Text = drFound(0).Item("LastUpdate")
                txtLOCreated.Visible = True
                lblLOCreated.Visible = True
                lblLOLastUpdate.Visible = True
                txtLOLastUpdate.Visible = True
                itmScrnProperties.Enabled = True
                btnLOProp.Visible = True
                btnLOSearch.Visible = False
            End If
        Else
            txtLOCreated.Visible = False
            lblLOCreated.Visible = False
            lblLOLastUpdate.Visible = False
            txtLOLastUpdate.Visible = False
            itmScrnProperties.Enabled = False
            itmScrnStands.Enabled = False
            itmScrnPlots.Enabled = False
            itmScrnTrees.Enabled = False
            itmScrnReports.Enabled = False
            btnLOProp.Visible = False
            btnLOSearch.Visible = True
        End If
        ' Delete and Cancel follow the Created box rather than the lookup, so they appear for any
        ' stored record now shown.
        If IsDate(txtLOCreated.Text) Then
            If CDate(txtLOCreated.Text) > dtInitial Then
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
        ' The state list is rebuilt after the fields are filled, so the combo picks the loaded
        ' record's state. The rebuild raises the combo's handler, so bChange is cleared
        ' afterwards.
        Call PopulateStates()
        bChange = False
    End Sub
    ''' <summary>
    ''' Clears the form for a new entry. The screens below landowners are disabled only when nothing
    ''' is selected, so LandOwnersReset can clear the fields before reloading a stored selection
    ''' without locking those screens. Emptying the Created box raises txtLOCreated_TextChanged,
    ''' which may clear the lower levels.
    ''' </summary>
    Public Sub LandOwnerInitial()
        If dtLOSelect = dtInitial Then
            itmScrnProperties.Enabled = False
            itmScrnStands.Enabled = False
            itmScrnPlots.Enabled = False
            itmScrnTrees.Enabled = False
            itmScrnReports.Enabled = False
        End If
        btnLOProp.Visible = False
        btnLOSearch.Visible = True
        ' States are set up while the Created box still holds its old value. The state text is not
        ' among the fields cleared below.
        Call PopulateStates()
        txtLOCreated.Text = ""
        txtLOName.Text = ""
        txtLOAddr1.Text = ""
        txtLOAddr2.Text = ""
        txtLOCity.Text = ""
        txtLOPostalCode.Text = ""
        txtLOPhone.Text = ""
        txtLOEMail.Text = ""
        txtLOLastUpdate.Text = ""
        txtLOCreated.Visible = False
        lblLOCreated.Visible = False
        txtLOLastUpdate.Visible = False
        lblLOLastUpdate.Visible = False
        itmDelete.Visible = False
        itmCancel.Visible = False
        bChange = False
        grdLandOwners.DataSource = dtLandOwners
    End Sub
    ''' <summary>
    ''' Validates the form and writes it to the table. It returns a message for the first rule that
    ''' fails, or else the result of oIO.LandOwnersSave. The trimmed values are written back into
    ''' the boxes, so the form shows exactly what is stored.
    ''' </summary>
    Private Function LandOwnerSaveRtn() As String
        Dim drLandOwners As DataRow
        Dim iIndexOf As Integer
        Dim drFound As DataRow()
        On Error GoTo ErrorHandler
        txtLOName.Text = Trim(txtLOName.Text)
        txtLOAddr1.Text = Trim(txtLOAddr1.Text)
        txtLOAddr2.Text = Trim(txtLOAddr2.Text)
        txtLOCity.Text = Trim(txtLOCity.Text)
        txtLOState.Text = Trim(txtLOState.Text)
        txtLOPostalCode.Text = Trim(txtLOPostalCode.Text)
        txtLOEMail.Text = Trim(txtLOEMail.Text)
        If Len(txtLOName.Text) = 0 Then Return "Name must be entered"
        ' At least one address line is needed. A lone second line is moved up to the first.
        If Len(txtLOAddr1.Text) = 0 And Len(txtLOAddr2.Text) = 0 Then Return "Address must be entered"
        If Len(txtLOAddr1.Text) = 0 And Len(txtLOAddr2.Text) > 0 Then
            txtLOAddr1.Text = txtLOAddr2.Text
            txtLOAddr2.Text = ""
        End If
        If Len(txtLOCity.Text) = 0 Then Return "City must be entered"
        ' The state must be exactly two characters, like the codes in the state list.
        If Len(txtLOState.Text) <> 2 Then Return "State must be entered"
        If Len(txtLOPostalCode.Text) = 0 Then Return "Postal code must be entered"
        ' The US rule accepts 5 digits, or 5 digits, a hyphen and 4 digits. For example,
        ' '12345-6789' splits into '12345', '-' and '6789', and passes.
        If StrComp(Mid(lblLOState.Text, 1, 5), "State", CompareMethod.Text) = 0 Then
            If Len(txtLOPostalCode.Text) = 5 Then
                If Not IsNumeric(txtLOPostalCode.Text) Then Return "Please verify postal code is entered correctly"
            ElseIf Len(txtLOPostalCode.Text) = 10 Then
                Dim sLeft As String
                Dim sHyphen1 As String
                Dim sRight As String
                sLeft = Mid(txtLOPostalCode.Text, 1, 5)
                sHyphen1 = Mid(txtLOPostalCode.Text, 6, 1)
                sRight = Mid(txtLOPostalCode.Text, 7, 4)
                If StrComp(sHyphen1, "-", CompareMethod.Binary) <> 0 Or Not IsNumeric(sLeft) Or Not IsNumeric(sRight) Then
                    Return "Please verify postal code is entered correctly"
                End If
            Else
                Return "Please verify postal code is entered correctly"
            End If
        Else
            ' The other rule uppercases the code and requires seven characters.
            txtLOPostalCode.Text = UCase(txtLOPostalCode.Text)
            If Len(txtLOPostalCode.Text) = 7 Then
                ' Both searches finding the space at position 4 means the code holds exactly one
                ' space, at that position.
                iIndexOf = InStr(txtLOPostalCode.Text, " ")
                If iIndexOf = 4 Then
                    iIndexOf = InStrRev(txtLOPostalCode.Text, " ")
                    If iIndexOf = 4 Then
                        ' The empty Then branch is the accepted case: positions 1, 3 and 6 must be
                        ' non-numeric and positions 2, 5 and 7 numeric. For example, 'A1B 2C3'
                        ' passes, while 'AB1 2C3' fails at position 2.
                        If Not IsNumeric(Mid(txtLOPostalCode.Text, 1, 1)) And IsNumeric(Mid(txtLOPostalCode.Text, 2, 1)) And Not IsNumeric(Mid(txtLOPostalCode.Text, 3, 1)) And IsNumeric(Mid(txtLOPostalCode.Text, 5, 1)) And Not IsNumeric(Mid(txtLOPostalCode.Text, 6, 1)) And IsNumeric(Mid(txtLOPostalCode.Text, 7, 1)) Then
                        Else
                            Return "Please verify postal code is entered correctly"
                        End If
                    Else
                        Return "Please verify postal code is entered correctly"
                    End If
                Else
                    Return "Please verify postal code is entered correctly"
                End If
            Else
                Return "Please verify postal code is entered correctly"
            End If
        End If
        ' A phone number is required, and txtLOPhone_TextChanged keeps its format. The e-mail is
        ' optional and is only checked for an @.
        If Len(txtLOPhone.Text) = 0 Then Return "Phone number must be entered"
        If Len(txtLOEMail.Text) > 0 Then
            iIndexOf = InStr(txtLOEMail.Text, "@")
            If iIndexOf = 0 Then Return "Inavlid e-mail entered"
        End If
        ' A Created date marks an edit of an existing row, found by that value. A new row gets the
        ' initial marker as Created. Either way, the row is handed to oIO.LandOwnersSave.
        If IsDate(txtLOCreated.Text) Then
            drFound = dtLandOwners.Select("Created = '" & txtLOCreated.Text & "'")
            If drFound.Length > 0 Then
                drLandOwners = drFound(0)
                drLandOwners.BeginEdit()
            Else
                drLandOwners = dtLandOwners.NewRow
                drLandOwners.Item("Created") = dtInitial
            End If
            drLandOwners.Item("Name") = txtLOName.Text
            drLandOwners.Item("AddressLine1") = txtLOAddr1.Text
            drLandOwners.Item("AddressLine2") = txtLOAddr2.Text
            drLandOwners.Item("City") = txtLOCity.Text
            drLandOwners.Item("State") = txtLOState.Text
            drLandOwners.Item("PostalCode") = txtLOPostalCode.Text
            drLandOwners.Item("Phone") = txtLOPhone.Text
            drLandOwners.Item("EmailAddress") = txtLOEMail.Text
            drLandOwners.Item("LastUpdate") = Now
            ' AcceptChanges on the found row ends the edit begun above and marks the row unchanged
            ' in the table. A row built after a failed lookup is added instead.
            If drFound.Length > 0 Then
                drLandOwners.AcceptChanges()
            Else
                dtLandOwners.Rows.Add(drLandOwners)
            End If
        Else
            drLandOwners = dtLandOwners.NewRow
            drLandOwners.Item("Name") = txtLOName.Text
            drLandOwners.Item("AddressLine1") = txtLOAddr1.Text
            drLandOwners.Item("AddressLine2") = txtLOAddr2.Text
            drLandOwners.Item("City") = txtLOCity.Text
            drLandOwners.Item("State") = txtLOState.Text
            drLandOwners.Item("PostalCode") = txtLOPostalCode.Text
            drLandOwners.Item("Phone") = txtLOPhone.Text
            drLandOwners.Item("EmailAddress") = txtLOEMail.Text
            drLandOwners.Item("Created") = dtInitial
            drLandOwners.Item("LastUpdate") = Now
            dtLandOwners.Rows.Add(drLandOwners)
        End If
        ' The save result is returned before ErrorHandler is reached. Only a run-time error in the
        ' steps above returns Err.Description.
        Return oIO.LandOwnersSave(drLandOwners)
ErrorHandler:
        Return Err.Description
    End Function
    ''' <summary>
    ''' Works like LandOwnerSelected but also highlights the row. Both Click and CurrentCellChanged
    ''' call it, so moving between rows with the keyboard reloads the fields as well.
    ''' </summary>
    Private Sub SelectedLandOwner()
        Dim iRow As Integer
        If grdLandOwners.VisibleRowCount = 0 Then Exit Sub
        iRow = grdLandOwners.CurrentRowIndex
        dtLOSelect = grdLandOwners.Item(iRow, 8)
        grdLandOwners.Select(iRow)
        LandOwnerReset()
        bChange = False
    End Sub
    Private Sub grdLandOwners_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdLandOwners.Click
        Call SelectedLandOwner()
    End Sub
    Private Sub grdLandOwners_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdLandOwners.CurrentCellChanged
        Call SelectedLandOwner()
    End Sub
    ''' <summary>
    ''' Each landowner text box marks unsaved edits for the tab-change prompt. Resets clear the flag
    ''' after refilling the boxes.
    ''' </summary>
    Private Sub txtLOName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLOName.TextChanged
        bChange = True
    End Sub
    Private Sub txtLOAddr1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLOAddr1.TextChanged
        bChange = True
    End Sub
    Private Sub txtLOAddr2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLOAddr2.TextChanged
        bChange = True
    End Sub
    Private Sub txtLOCity_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLOCity.TextChanged
        bChange = True
    End Sub
    Private Sub txtLOState_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLOState.TextChanged
        bChange = True
    End Sub
    Private Sub txtLOPostalCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLOPostalCode.TextChanged
        bChange = True
    End Sub
    ''' <summary>
    ''' Reformats the phone number on every keystroke as groups of 3, 3 and the rest, separated by
    ''' hyphens.
    ''' </summary>
    Private Sub txtLOPhone_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLOPhone.TextChanged
        Dim sTrim As String
        Dim sPhone As String
        Dim iLoc As Integer
        Dim iNext As Integer
        bChange = True
        sTrim = Trim(txtLOPhone.Text)
        iLoc = txtLOPhone.SelectionStart
        sPhone = ""
        ' Hyphens are dropped, then every non-digit, so any typed punctuation disappears. Digits
        ' past ten stay after the second hyphen.
        sTrim = Replace(sTrim, "-", "")
        For iNext = 1 To Len(sTrim)
            If IsNumeric(Mid(sTrim, iNext, 1)) Then sPhone = sPhone & Mid(sTrim, iNext, 1)
        Next
        ' Example: typing 5551234567 gives 555-1234567 and then 555-123-4567. Writing Text back
        ' runs this handler again, and that pass yields the same string.
        If Len(sPhone) > 3 Then sPhone = Mid(sPhone, 1, 3) & "-" & Mid(sPhone, 4)
        If Len(sPhone) > 7 Then sPhone = Mid(sPhone, 1, 7) & "-" & Mid(sPhone, 8)
        txtLOPhone.Text = sPhone
        ' A caret at 4 or 8 has just typed the digit that now follows a new hyphen. For example,
        ' '5551' with the caret at 4 becomes '555-1' with the caret at 5.
        If iLoc = 4 Or iLoc = 8 Then iLoc = iLoc + 1
        txtLOPhone.SelectionStart = iLoc
    End Sub
    Private Sub txtLOEMail_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLOEMail.TextChanged
        bChange = True
    End Sub
    ''' <summary>
    ''' Deletion needs a stored record (a Created date after the initial marker) and a Yes answer,
    ''' and passes dtLOSelect to oIO as the key. An empty returned message counts as success, after
    ''' which the screen reopens with nothing selected. Any other message is shown and the selection
    ''' is kept.
    ''' </summary>
    Private Sub LandOwnerDelete()
        Dim sMsg As String
        Dim iAns As Integer
        If Not IsDate(txtLOCreated.Text) Then
            MsgBox("Must select a row before it can be deleted", vbOKOnly, "Delete Notification")
        ElseIf CDate(txtLOCreated.Text) <= dtInitial Then
            MsgBox("Must select a row before it can be deleted", vbOKOnly, "Delete Notification")
        Else
            sMsg = "Do you wish delete all information related to this record?"
            iAns = MsgBox(sMsg, vbYesNo, "Delete Notification")
            If iAns = vbNo Then Exit Sub
            sMsg = oIO.LandOwnersDelete(dtLOSelect)
            If Len(sMsg) = 0 Then
                dtLOSelect = dtInitial
                Call LandOwnersReset()
                Call LandOwnerInitial()
            Else
                MsgBox(sMsg, vbOKOnly + vbCritical, "Change Notification")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the same gate as the Properties picture: the tab opens only once a loaded landowner has
    ''' enabled the Properties screen.
    ''' </summary>
    Private Sub btnLOProp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLOProp.Click
        If itmScrnProperties.Enabled Then tabMain.SelectedIndex = 2
    End Sub
    Private Sub txtLOCreated_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLOCreated.TextChanged
        Dim bChanged As Boolean
        bChanged = False
        ' The lower levels are cleared when either the current or the previous selection is the
        ' initial marker, or when the two differ. Reloading the same landowner leaves them alone.
        If dtLOSelect = dtInitial Or dtLOSelectPrev = dtInitial Then bChanged = True
        If dtLOSelect <> dtLOSelectPrev Then bChanged = True
        If bChanged Then
            Call PropertyInitial()
            Call StandInitial()
            Call PlotInitial()
            Call TreeInitial()
            ' Only this line is conditional. Properties is disabled when the Created box holds no
            ' date, while Stands, Plots, Trees and Reports are disabled whenever the landowner
            ' changed.
            If Not IsDate(txtLOCreated.Text) Then itmScrnProperties.Enabled = False
            itmScrnStands.Enabled = False
            itmScrnPlots.Enabled = False
            itmScrnTrees.Enabled = False
            itmScrnReports.Enabled = False
        End If
        ' Recorded every time, so the next change is compared with the selection now shown.
        dtLOSelectPrev = dtLOSelect
    End Sub
    Private Sub InitialLoads()
        ' Nothing is selected at the start: every selection holds the 1/1/1900 marker, and the tree
        ' rows start from their first position.
        dtLOSelect = dtInitial
        dtPropSelect = dtInitial
        dtStandSelect = dtInitial
        dtPlotSelect = dtInitial
        dtTreeSelect = dtInitial
        iRow = iInitRow
        iYLoc = iInitYLoc
        iTabIndex = iInitTabIndex
    End Sub
    Private Sub HomeReset()
        ' The Home tab offers the Screens menu and none of the record items.
        itmScreens.Visible = True
        itmSave.Visible = False
        itmCancel.Visible = False
        itmDelete.Visible = False
        itmReset.Visible = False
        bChange = False
    End Sub
    ''' <summary>
    ''' Shows the dialog this form holds. A dialog that was closed has been disposed, so a new one
    ''' takes its place.
    ''' </summary>
    Private Sub CallForm(Of T As {Form, New})(ByRef frmDialog As T)
        ' ByRef stores a newly created dialog back in the form's field. Later calls therefore
        ' reuse an open dialog and bring it forward instead of opening a second copy.
        If frmDialog Is Nothing OrElse frmDialog.IsDisposed Then frmDialog = New T
        ' Only a null reference from a dialog that is already disposed is swallowed. Any other
        ' error propagates.
        Try
            frmDialog.Show()
            frmDialog.BringToFront()
        Catch ex As NullReferenceException When frmDialog.IsDisposed
            ' A dialog that closes itself while it loads (Export or Sync with no folder chosen) has
            ' no window left to show, which Mono reports this way.
        End Try
    End Sub
    ''' <summary>
    ''' Each wrapper passes its dialog field to CallForm, which may replace the instance in that
    ''' field.
    ''' </summary>
    Private Sub CallSpeciesForm()
        CallForm(frmSpecies)
    End Sub
    Private Sub CallStatesForm()
        CallForm(frmStates)
    End Sub
    Private Sub CallTreeClassesForm()
        CallForm(frmTreeClasses)
    End Sub
    Private Sub CallUnitOfMeasureForm()
        CallForm(frmUnitOfMeasure)
    End Sub
    Private Sub CallCopyingForm()
        CallForm(frmCopying)
    End Sub
    Private Sub pctSurveyor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctSurveyor.Click, itmScrnSurveyor.Click
        CallForm(frmSurveyor)
    End Sub
    Private Sub pctPractices_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctPractices.Click, itmScrnPractices.Click
        CallForm(frmPractices)
    End Sub
    Private Sub pctPrisms_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctPrisms.Click, itmScrnPrisms.Click
        CallForm(frmPrisms)
    End Sub
    Private Sub pctSlopes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctSlopes.Click, itmScrnSlopes.Click
        CallForm(frmSlopes)
    End Sub
    Private Sub pctLicensing_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctLicensing.Click, itmScrnLicensing.Click
        CallForm(frmLicensing)
    End Sub
    Private Sub pctSynchronize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctSynchronize.Click, itmScrnSynchronize.Click
        CallForm(frmSynchronize)
    End Sub
    ''' <summary>
    ''' Landowners and Properties are tabs, not dialogs, and their Screens menu items gate them.
    ''' </summary>
    Private Sub pctLandOwners_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctLandOwners.Click, itmScrnLandOwners.Click
        If itmScrnLandOwners.Enabled Then tabMain.SelectedIndex = 1
    End Sub
    Private Sub pctProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctProperties.Click, itmScrnProperties.Click
        If itmScrnProperties.Enabled Then tabMain.SelectedIndex = 2
    End Sub
    ''' <summary>
    ''' Auto-completes a ComboBox from its list: the first item that starts with the text up to the
    ''' cursor, ignoring case, replaces the text. Text that matches nothing loses the character just
    ''' typed, unless bKeepUnmatched is set for a free-entry field.
    ''' </summary>
    Private Sub cmbTextChanged(ByVal sender As Object, Optional ByVal bKeepUnmatched As Boolean = False)
        Dim bFound As Boolean
        Dim cmb As ComboBox = DirectCast(sender, ComboBox)
        Dim iCnt As Integer
        Dim sText As String = cmb.Text
        Dim iSelst As Integer = cmb.SelectionStart

        ' With nothing before the caret there is nothing to match, and the removal below would
        ' take Mid at position 0.
        If iSelst = 0 Then Exit Sub
        bFound = False
        For iCnt = 0 To cmb.Items.Count - 1
            ' Compares the first iSelst characters of each item with those of the text. For
            ' example, with items Alabama and Alaska and 'ala' typed with the caret at 3, Alabama
            ' comes first, so the text becomes 'Alabama' with the caret kept at 3.
            If UCase(Mid(cmb.Items(iCnt), 1, iSelst)) = UCase(Mid(sText, 1, iSelst)) Then
                cmb.Text = cmb.Items(iCnt)
                cmb.SelectionStart = iSelst
                bFound = True
                Exit For
            End If
        Next
        If Not bFound And Not bKeepUnmatched Then
            ' Removes the character just before the caret: 'alx' with the caret at 3 becomes 'al'
            ' with the caret at 2.
            cmb.Text = Mid(sText, 1, iSelst - 1) & Mid(sText, iSelst + 1)
            cmb.SelectionStart = iSelst - 1
        End If
    End Sub
    ''' <summary>
    ''' For free-entry combos: matches are completed, but text that matches nothing is kept.
    ''' </summary>
    Private Sub cmbTextChangedSimple(ByVal sender As Object)
        cmbTextChanged(sender, True)
    End Sub
    ''' <summary>
    ''' Backspace at the start selects the first item. Enter in a tree row's combo moves on to the
    ''' next field, as the tree text boxes do.
    ''' </summary>
    Private Sub cmbKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim cmb As ComboBox = DirectCast(sender, ComboBox)
        ' Key code 8 is Backspace and 13 is Enter. Backspace with the caret at 0 or 1 selects the
        ' first item, which requires the combo to hold at least one item.
        If Asc(e.KeyChar) = 8 And cmb.SelectionStart <= 1 Then cmb.SelectedIndex = 0
        ' Passes the combo's index within pnlTrees.Controls to ProcessEnter.
        If Asc(e.KeyChar) = 13 And cmb.Parent Is pnlTrees Then ProcessEnter(pnlTrees.Controls.IndexOf(cmb))
    End Sub

End Class
