Imports System.ComponentModel
Imports System.Data.SQLite
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Stand"
    ''' <summary>
    ''' Rereads the property's stands from the database and loads the stand whose Created equals
    ''' dtStandSelect. If the table is empty or nothing is selected, it hides the date fields and
    ''' disables the plots and trees screens.
    ''' </summary>
    Private Sub StandReset()
        'Resets the stand fields and actions for whether an existing stand is selected (update) or a new stand (add)

        'Reads stand data
        dtStands = oIO.StandsRead(dtPropSelect)
        ' A date of 1/1/1900 or earlier means no stand is selected. A new row carries that same
        ' date until the database assigns its creation time.
        If dtStands.Rows.Count > 0 And IsDate(dtStandSelect) And dtStandSelect > dtInitial Then
            ' The stand's Created timestamp is its key. The filter compares it as text, so the
            ' timestamp must format the same way in dtStandSelect and in the table.
            Dim dtRows() As DataRow = dtStands.Select("Created = '" & dtStandSelect.ToString & "'")
            If dtRows.Length > 0 Then
                'Description
                If IsDBNull(dtRows(0).Item("Description")) Then
                    txtStandDesc.Text = ""
                Else
                    txtStandDesc.Text = Trim(dtRows(0).Item("Description"))
                End If
                'GPS field at the stand level
                If IsDBNull(dtRows(0).Item("GPS")) Then
                    txtStandGPS.Text = ""
                Else
                    txtStandGPS.Text = Trim(dtRows(0).Item("GPS"))
                End If
                'Acreage
                txtStandAcreage.Text = CStr(dtRows(0).Item("Acreage"))
                'Created
                txtStandCreated.Text = CStr(dtRows(0).Item("Created"))
                'LastUpdate
                txtStandLastUpdate.Text = CStr(dtRows(0).Item("LastUpdate"))
                'Reading Date
                calStandReadingDate.Value = CDate(dtRows(0).Item("ReadingDate"))
                'Prism Factor
                For intRow As Integer = 0 To cmbPrismFactor.Items.Count - 1
                    ' If no list entry equals the stored prism factor, the combo keeps whatever it
                    ' showed before rather than going blank.
                    If CInt(cmbPrismFactor.Items(intRow)) = dtRows(0).Item("PrismFactor") Then
                        cmbPrismFactor.SelectedIndex = intRow
                        Exit For
                    End If
                Next
                'Slope
                For intRow As Integer = 0 To cmbSlope.Items.Count - 1
                    If CInt(cmbSlope.Items(intRow)) = dtRows(0).Item("Slope") Then
                        cmbSlope.SelectedIndex = intRow
                        Exit For
                    End If
                Next
                'Name
                txtStandName.Text = CStr(dtRows(0).Item("Name"))
                'Standing Tree
                If CBool(dtRows(0).Item("StandingTree")) Then
                    ' Index 0 is "Standing Tree" and index 1 is "Log", matching the order in
                    ' PopulateStandingTree.
                    cmbStandingTree.SelectedIndex = 0
                Else
                    cmbStandingTree.SelectedIndex = 1
                End If
                'Practice
                If Not dtRows(0).Item("PracticeID") = 0 Then
                    Dim strPractice As String
                    'Get practice
                    strPractice = oIO.PracticesReadByPracticeID(CInt(dtRows(0).Item("PracticeID")))
                    ' Index 0 is the blank " " entry added by PopulatePractices. It stays selected
                    ' when the stored practice name matches no entry. The match ignores case.
                    cmbPractice.SelectedIndex = 0
                    For intRow As Integer = 0 To cmbPractice.Items.Count - 1
                        If StrComp(cmbPractice.Items(intRow), strPractice, CompareMethod.Text) = 0 Then
                            cmbPractice.SelectedIndex = intRow
                            Exit For
                        End If
                    Next
                Else
                    cmbPractice.SelectedIndex = 0
                End If
                txtStandYear.Text = CStr(dtRows(0).Item("PracticeYear"))
                'Make date and plots elements visible
                txtStandCreated.Visible = True
                lblStandCreated.Visible = True
                lblStandLastUpdate.Visible = True
                txtStandLastUpdate.Visible = True
                itmScrnPlots.Enabled = True
                btnStandPlot.Visible = True
            End If
        Else
            txtStandCreated.Visible = False
            lblStandCreated.Visible = False
            lblStandLastUpdate.Visible = False
            txtStandLastUpdate.Visible = False
            itmScrnPlots.Enabled = False
            itmScrnTrees.Enabled = False
            btnStandPlot.Visible = False
        End If
        ' Delete and Cancel only appear for a stand already stored with a real creation date,
        ' never for one still being added.
        If IsDate(txtStandCreated.Text) Then
            If CDate(txtStandCreated.Text) > dtInitial Then
                itmDelete.Visible = True
                itmCancel.Visible = True
            Else
                'Resets delete and cancel options to hide
                itmDelete.Visible = False
                itmCancel.Visible = False
            End If
        Else
            'Resets delete and cancel options to hide
            itmDelete.Visible = False
            itmCancel.Visible = False
        End If
        ' Filling the controls above fires their TextChanged and SelectedIndexChanged handlers,
        ' which set bChange. It is cleared last so a freshly loaded stand does not count as
        ' edited.
        bChange = False
    End Sub

    ''' <summary>
    ''' Blanks the stand fields and sets the reading date to now. The plots and trees menu items are
    ''' disabled only when no stand is selected.
    ''' </summary>
    Public Sub StandInitial()
        'Resets stand fields when the stand selection is being canceled 

        If dtStandSelect = dtInitial Then
            'Resets plots and trees options to hide
            itmScrnPlots.Enabled = False
            itmScrnTrees.Enabled = False
        End If

        'Makes button for going to plots invisible since nothing is showing in the grid
        btnStandPlot.Visible = False

        'Resets fields to blank
        txtStandCreated.Text = ""
        txtStandDesc.Text = ""
        txtStandGPS.Text = ""
        txtStandAcreage.Text = ""
        txtStandLastUpdate.Text = ""
        txtStandName.Text = ""
        txtStandYear.Text = ""
        txtStandCreated.Visible = False
        lblStandCreated.Visible = False
        txtStandLastUpdate.Visible = False
        lblStandLastUpdate.Visible = False
        'Resets delete and cancel options to hide
        itmDelete.Visible = False
        itmCancel.Visible = False

        'Sets reading date to today
        calStandReadingDate.Value = Now

        ' Clearing the fields above fires the change handlers, so bChange is reset after them.
        bChange = False

    End Sub

    ''' <summary>
    ''' Returns a message for the first failed check, or the error description if anything raises.
    ''' Otherwise it returns what StandsSave returns. The row in dtStands is updated or added before
    ''' the database call.
    ''' </summary>
    Private Function StandSaveRtn() As String
        Dim dtRow As DataRow
        Dim intPracticeID As Integer = 0

        Dim dtRows() As DataRow
        On Error GoTo StandSaveErr

        'trims leading and trailing spaces on changeable properties
        txtStandDesc.Text = Trim(txtStandDesc.Text)
        txtStandGPS.Text = Trim(txtStandGPS.Text)
        txtStandAcreage.Text = Trim(txtStandAcreage.Text)
        txtStandName.Text = Trim(txtStandName.Text)

        'Validate acreage
        If Len(txtStandAcreage.Text) = 0 Then
            Return "Acreage must be entered"
        ElseIf Not IsNumeric(txtStandAcreage.Text) Then
            Return "Acreage must be numeric"
        End If

        'Validate year
        txtStandYear.Text = Trim(txtStandYear.Text)
        If Len(txtStandYear.Text) > 0 Then
            ' A year is optional, but if entered it must be exactly four numeric characters, for
            ' example "2015". "15" and "20a5" are rejected.
            If Not Len(txtStandYear.Text) = 4 Or Not CInt(IsNumeric(txtStandYear.Text)) Then
                Return "Year must be 4-digit and numeric"
            End If
        End If

        'Validate practice and year
        If Len(txtStandYear.Text) > 0 Then
            ' A year needs a practice. Index 0 is the blank placeholder, so it counts as no
            ' practice.
            If cmbPractice.SelectedIndex = 0 Then
                Return "Practice needs to be entered when year entered"
            End If
        End If

        ' A parseable Created date means the stand was loaded from the table. An empty field means
        ' a new stand.
        If IsDate(txtStandCreated.Text) Then
            'This is an existing stand
            'Obtains datarow of selected stand for updating
            dtRows = dtStands.Select("Created = '" & txtStandCreated.Text & "'")
            If dtRows.Length > 0 Then
                dtRow = dtRows(0)
                dtRow.BeginEdit()
            Else
                ' If the stand is no longer in the table, it is rebuilt as a new row with the
                ' 1/1/1900 marker, the same way as the new-stand branch below.
                dtRow = dtStands.NewRow
                dtRow.Item("Created") = dtInitial
                dtRow.Item("Property") = dtPropSelect
            End If
            dtRow.Item("Description") = txtStandDesc.Text
            dtRow.Item("GPS") = txtStandGPS.Text
            dtRow.Item("Acreage") = CDec(txtStandAcreage.Text)
            ' Passing through the short date string drops the time of day. For example, 3:45 PM on
            ' a date is stored as midnight of that date.
            dtRow.Item("ReadingDate") = CDate(calStandReadingDate.Value.ToShortDateString)
            dtRow.Item("PrismFactor") = CInt(cmbPrismFactor.Text)
            dtRow.Item("Slope") = CInt(cmbSlope.Text)
            dtRow.Item("LastUpdate") = Now
            dtRow.Item("Name") = txtStandName.Text
            If cmbStandingTree.SelectedIndex = 0 Then
                dtRow.Item("StandingTree") = True
            Else
                dtRow.Item("StandingTree") = False
            End If
            ' The blank " " entry trims to nothing, so the practice ID stays 0.
            If Len(Trim(cmbPractice.Text)) > 0 Then
                intPracticeID = oIO.PracticesReadByPractice(cmbPractice.Text)
            End If
            dtRow.Item("PracticeID") = intPracticeID
            ' The year is stored as entered text and may be empty.
            dtRow.Item("PracticeYear") = txtStandYear.Text
            If dtRows.Length > 0 Then
                ' AcceptChanges also ends the edit begun above. The row is passed to StandsSave
                ' below either way.
                dtRow.AcceptChanges()
            Else
                dtStands.Rows.Add(dtRow)
            End If
        Else
            'This is a new stand, DateCreated will be created in the database
            dtRow = dtStands.NewRow
            dtRow.Item("Description") = txtStandDesc.Text
            dtRow.Item("GPS") = txtStandGPS.Text
            dtRow.Item("Acreage") = CDec(txtStandAcreage.Text)
            dtRow.Item("ReadingDate") = CDate(calStandReadingDate.Value.ToShortDateString)
            dtRow.Item("PrismFactor") = CInt(cmbPrismFactor.Text)
            dtRow.Item("Slope") = CInt(cmbSlope.Text)
            dtRow.Item("Property") = dtPropSelect
            dtRow.Item("Created") = dtInitial
            dtRow.Item("LastUpdate") = Now
            dtRow.Item("Name") = txtStandName.Text
            If cmbStandingTree.SelectedIndex = 0 Then
                dtRow.Item("StandingTree") = True
            Else
                dtRow.Item("StandingTree") = False
            End If
            If Len(Trim(cmbPractice.Text)) > 0 Then
                intPracticeID = oIO.PracticesReadByPractice(cmbPractice.Text)
            End If
            dtRow.Item("PracticeID") = intPracticeID
            dtRow.Item("PracticeYear") = txtStandYear.Text
            dtStands.Rows.Add(dtRow)
        End If

        'Saves stand to database
        Return oIO.StandsSave(dtRow)
        Exit Function

StandSaveErr:
        Return Err.Description
    End Function

    ''' <summary>
    ''' Column 7 of the stands grid must hold the Created timestamp, because it becomes
    ''' dtStandSelect. Both a click and a current-cell change land here, so the same stand may be
    ''' reloaded twice.
    ''' </summary>
    Private Sub SelectedStand()
        'Updates variables and other fields when a different stand is selected by clicking in the grid

        Dim intSelect As Integer

        'If there is nothing in the grid, do nothing
        If grdStands.VisibleRowCount = 0 Then Exit Sub

        intSelect = grdStands.CurrentRowIndex

        'Updates variable for selected stand when clicked in the grid
        dtStandSelect = CDate(grdStands.Item(intSelect, 7))

        'Visually selects row in grid
        grdStands.Select(intSelect)

        'Updates fields based on selected stand
        StandReset()

        bChange = False
    End Sub

    ''' <summary>
    ''' Deleting is refused unless a stored stand is shown. Only an explicit No cancels; any other
    ''' answer goes ahead.
    ''' </summary>
    Private Sub StandDelete()
        'Deletes current stand and all related records and then resets and initializes fields

        Dim strMsg As String
        Dim intRtn As Integer

        If Not IsDate(txtStandCreated.Text) Then
            'No selected row has been selected
            MsgBox("Must select a row before it can be deleted", , "Delete Notification")
            Exit Sub
        ElseIf CDate(txtStandCreated.Text) <= dtInitial Then
            'No selected row has been selected
            MsgBox("Must select a row before it can be deleted", , "Delete Notification")
            Exit Sub
        End If

        'Asks user if they want to delete records
        intRtn = CInt(MsgBox("Do you wish delete all information related to this record?", MsgBoxStyle.YesNo, "Delete Notification"))
        If intRtn = MsgBoxResult.No Then
            Exit Sub
        End If

        'Deletes records
        strMsg = oIO.StandsDelete(dtStandSelect)

        ' An empty message means the delete succeeded. The selection is reset to 1/1/1900 before
        ' StandsReset so the reload does not try to show the deleted stand.
        If Len(strMsg) = 0 Then
            'No selected row has been selected
            dtStandSelect = dtInitial
            'Updates the grid and resets fields in the database
            StandsReset()
            'Initializes fields
            StandInitial()
        Else
            'Errors
            MsgBox(strMsg, MsgBoxStyle.Critical, "Change Notification")
        End If
    End Sub

    Private Sub calStandReadingDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles calStandReadingDate.ValueChanged
        bChange = True
    End Sub

    Private Sub cmbSlope_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbSlope.KeyPress
        cmbKeyPress(sender, e)
    End Sub

    Private Sub cmbSlope_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSlope.TextChanged
        cmbTextChanged(sender)
    End Sub

    Private Sub cmbPrismFactor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbPrismFactor.KeyPress
        cmbKeyPress(sender, e)
    End Sub

    Private Sub cmbPrismFactor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPrismFactor.TextChanged
        cmbTextChanged(sender)
    End Sub

    Private Sub cmbPractice_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPractice.SelectedIndexChanged
        bChange = True
    End Sub

    Private Sub cmbPractice_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPractice.TextChanged
        cmbTextChanged(sender)
    End Sub

    Private Sub cmbPractice_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbPractice.KeyPress
        cmbKeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' Each editable stand control sets bChange so unsaved edits can be detected.
    ''' </summary>
    Private Sub txtStandAcreage_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStandAcreage.TextChanged
        bChange = True
    End Sub

    Private Sub cmbPrismFactor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPrismFactor.SelectedIndexChanged
        bChange = True
    End Sub

    Private Sub cmbSlope_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSlope.SelectedIndexChanged
        bChange = True
    End Sub

    Private Sub txtStandGPS_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStandGPS.TextChanged
        bChange = True
    End Sub

    Private Sub txtStandDesc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStandDesc.TextChanged
        bChange = True
    End Sub

    Private Sub PopulatePrismFactor()
        Dim slPrism As New SortedList

        slPrism = oIO.PrismsList

        cmbPrismFactor.Items.Clear()
        For intRow As Integer = 0 To slPrism.Count - 1
            ' SortedList keys come out in ascending order, so the combo lists values from smallest
            ' to largest.
            cmbPrismFactor.Items.Add(slPrism.GetKey(intRow))
        Next
        ' Setting index 0 throws if the list is empty, so at least one prism factor must exist.
        ' The same holds for slopes below.
        cmbPrismFactor.SelectedIndex = 0

    End Sub

    Private Sub PopulateSlope()
        Dim slSlope As New SortedList

        slSlope = oIO.SlopesList

        cmbSlope.Items.Clear()
        For intRow As Integer = 0 To slSlope.Count - 1
            cmbSlope.Items.Add(slSlope.GetKey(intRow))
        Next
        cmbSlope.SelectedIndex = 0
    End Sub

    Private Sub PopulatePractices()
        Dim dtPractices As New DataTable
        Dim dtRow As DataRow
        Dim intRow As Integer = 0

        dtPractices = oIO.PracticesRead

        cmbPractice.Items.Clear()
        ' The blank entry must stay first. StandReset, StandSaveRtn and the practice defaults rely
        ' on index 0 meaning no practice.
        cmbPractice.Items.Add(" ")

        For Each dtRow In dtPractices.Rows
            cmbPractice.Items.Add(dtRow.Item("Practice"))
        Next

        cmbPractice.SelectedIndex = 0

    End Sub

    Private Sub PopulateStandingTree()

        cmbStandingTree.Items.Clear()
        ' Order matters: index 0 means a standing tree and any other index means a log when
        ' saving.
        cmbStandingTree.Items.Add("Standing Tree")
        cmbStandingTree.Items.Add("Log")
        cmbStandingTree.SelectedIndex = 0

    End Sub

    Private Sub grdStands_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdStands.Click
        SelectedStand()
    End Sub

    Private Sub grdStands_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdStands.CurrentCellChanged
        SelectedStand()
    End Sub

    Private Sub btnStandProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStandProp.Click
        If itmScrnProperties.Enabled Then
            tabMain.SelectedIndex = 2
        End If
    End Sub

    Private Sub btnStandPlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStandPlot.Click
        If itmScrnPlots.Enabled Then
            tabMain.SelectedIndex = 4
        End If
    End Sub

    Private Sub txtStandCreated_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStandCreated.TextChanged
        'Tests if the plots and trees need to be reinitialized
        Dim bInitial As Boolean = False

        ' A 1/1/1900 selection on either side, or any change of stand, forces the plots and trees
        ' to be cleared.
        If dtStandSelect = dtInitial Or dtStandSelectPrev = dtInitial Then
            bInitial = True
        End If

        If Not dtStandSelect = dtStandSelectPrev Then
            bInitial = True
        End If

        ' dtStandSelectPrev is updated only after the comparison above, so each change is judged
        ' against the previous stand.
        If bInitial Then
            'Reset and initializes plot and trees since a different stand was selected
            PlotInitial()
            TreeInitial()
            'Disable plots and trees options in menu bar if no stand selected
            If Not IsDate(txtStandCreated.Text) Then
                itmScrnPlots.Enabled = False
            End If
            itmScrnTrees.Enabled = False
        End If

        'Saves the current selected stand as the previous selected stand for the next comparison
        dtStandSelectPrev = dtStandSelect

    End Sub

    Private Sub cmbStandingTree_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbStandingTree.SelectedIndexChanged
        bChange = True

        'Turn on and off if prism factor and slope are visible
        If cmbStandingTree.SelectedIndex = 0 Then
            lblStandPrismFactor.Visible = True
            cmbPrismFactor.Visible = True
            lblStandSlope.Visible = True
            cmbSlope.Visible = True
        Else
            lblStandPrismFactor.Visible = False
            cmbPrismFactor.Visible = False
            lblStandSlope.Visible = False
            cmbSlope.Visible = False
        End If

    End Sub

    Private Sub cmbStandingTree_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbStandingTree.KeyPress
        cmbKeyPress(sender, e)
    End Sub

    Private Sub cmbStandingTree_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbStandingTree.TextChanged
        cmbTextChanged(sender)
    End Sub

    Private Sub txtStandName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStandName.TextChanged
        bChange = True
    End Sub
#End Region

#Region "Plot"
    ''' <summary>
    ''' Loads the plots of dtStandSelect into the grid and reselects dtPlotSelect if it is listed;
    ''' otherwise it blanks the fields. Any error is shown and the rest of the reset is skipped.
    ''' </summary>
    Private Sub PlotsReset()
        'Resets records and fields once a plot has been selected or changed

        On Error GoTo ResetPlotErr

        itmScreens.Visible = False
        itmCancel.Visible = False
        itmDelete.Visible = False
        itmSave.Visible = True
        itmReset.Visible = True
        grdPlots.ReadOnly = True

        'Reads records
        dtPlots = oIO.PlotsRead(dtStandSelect)

        'Resets the grid so no field is highlighted, while its rows are still in the grid
        If grdPlots.VisibleRowCount > 0 Then
            For intRowSel As Integer = 0 To grdPlots.BindingContext(grdPlots.DataSource).Count - 1
                grdPlots.UnSelect(intRowSel)
            Next
        End If

        'Populates the grid
        grdPlots.DataSource = dtPlots

        'Resets grid attributes
        PlotsSetGrid()

        If dtPlots.Rows.Count = 0 Then
            'If no records, resets fields to blank
            PlotInitial()
            grdPlots.Visible = False
        Else
            If IsDate(dtPlotSelect) Then
                'Visually selects the row in the grid and updates fields based on selected plot
                For intRow As Integer = 0 To dtPlots.Rows.Count - 1
                    ' Column 2 of the plots grid must hold the plot's Created timestamp.
                    If dtPlotSelect = grdPlots.Item(intRow, 2) Then
                        ' A grid that has no window yet, such as one never shown, cannot take a current row.
                        If grdPlots.IsHandleCreated Then
                            grdPlots.CurrentRowIndex = intRow
                            grdPlots.Select(intRow)
                        End If
                        PlotReset()
                        Exit For
                    End If
                Next
            Else
                'If no records, resets fields to blank
                PlotInitial()
            End If
            grdPlots.Visible = True
        End If

        ' The trees grid is only refreshed when a plot is actually loaded.
        If IsDate(txtPlotCreated.Text) Then
            'Selected record
            'Update trees grid
            PlotTrees()
            lblPlotCreated.Visible = True
            txtPlotCreated.Visible = True
            lblPlotLastUpdate.Visible = True
            txtPlotLastUpdate.Visible = True
            itmDelete.Visible = True
            itmCancel.Visible = True
            btnPlotTree.Visible = True
        Else
            'No selected records
            grdTrees.Visible = False
            lblPlotCreated.Visible = False
            txtPlotCreated.Visible = False
            lblPlotLastUpdate.Visible = False
            txtPlotLastUpdate.Visible = False
            itmDelete.Visible = False
            itmCancel.Visible = False
            btnPlotTree.Visible = False
        End If

        'Puts the cursor on notes
        txtPlotNotes.Select()

        ' Reset after the fields are filled, since filling them fires the change handlers.
        bChange = False
        Exit Sub
ResetPlotErr:
        MsgBox("Error: " & Err.Description)
    End Sub

    Private Sub PlotsSetGrid()
        'Sets attributes for the grid
        Dim tsStyle As New DataGridTableStyle
        Dim intWidth As Integer

        ' The column styles are generated from the bound table. The indexes below follow the
        ' column order returned by PlotsRead, so reordering that query changes which columns are
        ' hidden.
        tsStyle.MappingName = grdPlots.DataMember
        grdPlots.TableStyles.Clear()
        grdPlots.TableStyles.Add(tsStyle)


        'Hides fields and sets width for remaining fields
        grdPlots.TableStyles(0).GridColumnStyles(3).Width = 0  'Description
        grdPlots.TableStyles(0).GridColumnStyles(2).Width = 0  'Created
        grdPlots.TableStyles(0).GridColumnStyles(1).Width = 0  'GPS
        intWidth = grdPlots.Width
        ' Only column 0 stays visible, so it takes the full grid width.
        grdPlots.TableStyles(0).GridColumnStyles(0).Width = intWidth

    End Sub

    ''' <summary>
    ''' Rereads the stand's plots so the fields reflect changes made elsewhere, then reloads dtTrees
    ''' for the plot shown.
    ''' </summary>
    Private Sub PlotReset()
        'Resets record when row in the grid changes
        Dim dtRows() As DataRow

        'Updates data table in case any changes have occurred regarding other plots
        dtPlots = oIO.PlotsRead(dtStandSelect)

        ' 1/1/1900 or earlier means no plot is selected.
        If dtPlots.Rows.Count > 0 And IsDate(dtPlotSelect) And dtPlotSelect > dtInitial Then
            dtRows = dtPlots.Select("Created = '" & dtPlotSelect.ToString & "'")
            If dtRows.Length > 0 Then
                'Notes
                If IsDBNull(dtRows(0).Item("Notes")) Then
                    txtPlotNotes.Text = ""
                Else
                    txtPlotNotes.Text = Trim(dtRows(0).Item("Notes"))
                End If
                'Created
                txtPlotCreated.Text = CStr(dtRows(0).Item("Created"))
                'LastUpdate
                txtPlotLastUpdate.Text = CStr(dtRows(0).Item("LastUpdate"))
                'Make date elements and trees visible
                txtPlotCreated.Visible = True
                lblPlotCreated.Visible = True
                lblPlotLastUpdate.Visible = True
                txtPlotLastUpdate.Visible = True
                itmScrnTrees.Enabled = True
                btnPlotTree.Visible = True
                grdTrees.Visible = True
            End If
        Else
            grdTrees.Visible = False
            txtPlotCreated.Visible = False
            lblPlotCreated.Visible = False
            lblPlotLastUpdate.Visible = False
            txtPlotLastUpdate.Visible = False
            itmScrnTrees.Enabled = False
            btnPlotTree.Visible = False
        End If

        'Updates trees table for a plot
        Dim dtBlank As Date
        ' dtPlotSelect is resynced from the displayed plot so the trees read below belong to it.
        If IsDate(txtPlotCreated.Text) Then
            dtPlotSelect = CDate(txtPlotCreated.Text)
            dtTrees = oIO.TreesRead(dtPlotSelect)
            If CDate(txtPlotCreated.Text) > dtInitial Then
                itmDelete.Visible = True
                itmCancel.Visible = True
            Else
                'Resets delete and cancel options to hide
                itmDelete.Visible = False
                itmCancel.Visible = False
            End If
        Else
            ' dtBlank is never assigned, so it holds the default Date value.
            dtTrees = oIO.TreesRead(dtBlank)
            itmDelete.Visible = False
            itmCancel.Visible = False
        End If

        bChange = False
    End Sub

    ''' <summary>
    ''' Blanks the plot fields and hides the trees grid. The trees menu item is disabled only when
    ''' no plot is selected.
    ''' </summary>
    Public Sub PlotInitial()
        'Resets plot fields when a different plot has been selected 

        If dtPlotSelect = dtInitial Then
            'Resets trees option to hide
            itmScrnTrees.Enabled = False
        End If

        'Makes button for going to trees invisible since nothing is showing in the grid
        btnPlotTree.Visible = False
        grdTrees.Visible = False

        'Resets fields to blank
        txtPlotCreated.Text = ""
        txtPlotNotes.Text = ""
        txtPlotLastUpdate.Text = ""
        txtPlotCreated.Visible = False
        lblPlotCreated.Visible = False
        txtPlotLastUpdate.Visible = False
        lblPlotLastUpdate.Visible = False
        'Resets delete and cancel options to hide
        itmDelete.Visible = False
        itmCancel.Visible = False

        bChange = False
    End Sub

    ''' <summary>
    ''' Notes are the only plot field and must not be blank. The rest follows the same update-or-add
    ''' pattern as StandSaveRtn, with 1/1/1900 marking a new row.
    ''' </summary>
    Private Function PlotSaveRtn() As String
        'Saves plot information in the database and updates the data table

        Dim dtRow As DataRow
        On Error GoTo PlotSaveErr

        'trims leading and trailing spaces on changeable properties
        txtPlotNotes.Text = Trim(txtPlotNotes.Text)

        'Validates notes are entered
        If Len(txtPlotNotes.Text) = 0 Then
            Return "Note must be entered"
        End If
        Dim dtRows() As DataRow

        If IsDate(txtPlotCreated.Text) Then
            'This is an existing plot
            'Obtains datarow of selected plot for updating
            dtRows = dtPlots.Select("Created = '" & txtPlotCreated.Text & "'")
            If dtRows.Length > 0 Then
                dtRow = dtRows(0)
                dtRow.BeginEdit()
            Else
                dtRow = dtPlots.NewRow
                dtRow.Item("Created") = dtInitial
                dtRow.Item("Stand") = dtStandSelect
            End If
            dtRow.Item("Notes") = txtPlotNotes.Text
            dtRow.Item("LastUpdate") = Now
            If dtRows.Length > 0 Then
                dtRow.AcceptChanges()
            Else
                dtPlots.Rows.Add(dtRow)
            End If
        Else
            'This is a new plot, DateCreated will be created in the database
            dtRow = dtPlots.NewRow
            dtRow.Item("Notes") = txtPlotNotes.Text
            dtRow.Item("Stand") = dtStandSelect
            dtRow.Item("Created") = dtInitial
            dtRow.Item("LastUpdate") = Now
            dtPlots.Rows.Add(dtRow)
        End If

        'Saves plot to database
        Return oIO.PlotsSave(dtRow)
        Exit Function

PlotSaveErr:
        Return Err.Description
    End Function

    ''' <summary>
    ''' PlotReset must run before PlotTrees, because it sets dtPlotSelect from the displayed plot,
    ''' which PlotTrees then reads.
    ''' </summary>
    Private Sub SelectedPlot()
        'Updates variables and other fields when a different plot is selected by clicking in the grid

        Dim intSelect As Integer

        'If there is nothing in the grid, do nothing
        If grdPlots.VisibleRowCount = 0 Then Exit Sub

        ' Column 2 must hold the plot's Created timestamp, matching PlotsReset.
        intSelect = grdPlots.CurrentRowIndex

        'Updates variable for selected plot when clicked in the grid
        dtPlotSelect = CDate(grdPlots.Item(intSelect, 2))

        'Visually selects row in grid
        grdPlots.Select(intSelect)

        'Updates fields based on selected plot
        PlotReset()

        'Updates trees table for the selected plot
        PlotTrees()

        bChange = False
    End Sub

    Private Sub PlotDelete()
        'Deletes current plot and all related records and then resets and initializes fields
        Dim strMsg As String
        Dim intRtn As Integer

        If Not IsDate(txtPlotCreated.Text) Then
            'No selected row has been selected
            MsgBox("Must select a row before it can be deleted", , "Delete Notification")
            Exit Sub
        ElseIf CDate(txtPlotCreated.Text) <= dtInitial Then
            'No selected row has been selected
            MsgBox("Must select a row before it can be deleted", , "Delete Notification")
            Exit Sub
        End If

        'Asks user if they want to delete records
        intRtn = CInt(MsgBox("Do you wish delete all information related to this record?", MsgBoxStyle.YesNo, "Delete Notification"))
        If intRtn = MsgBoxResult.No Then
            Exit Sub
        End If

        'Deletes records
        strMsg = oIO.PlotsDelete(dtPlotSelect)

        ' An empty message means success. The selection is cleared before PlotsReset so the
        ' deleted plot is not looked for.
        If Len(strMsg) = 0 Then
            'No selected row has been selected
            dtPlotSelect = dtInitial
            'Updates the grid and resets fields in the database
            PlotsReset()
            'Initializes fields
            PlotInitial()
        Else
            'Errors
            MsgBox(strMsg, MsgBoxStyle.Critical, "Change Notification")
        End If
    End Sub

    Private Sub txtPlotNotes_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPlotNotes.TextChanged
        bChange = True
    End Sub

    Private Sub PlotTrees()
        'Resets the grid with trees information for a plot

        grdTrees.ReadOnly = True
        'Reads data table
        dtTrees = oIO.TreesRead(dtPlotSelect)

        'Populates the grid
        grdTrees.DataSource = dtTrees

        'Resets grid attributes
        PlotTreesSetGrid()
    End Sub

    Private Sub PlotTreesSetGrid()
        'Sets attributes for the grid
        Dim tsStyle As New DataGridTableStyle
        Dim intWidth As Integer

        tsStyle.MappingName = grdTrees.DataMember
        grdTrees.TableStyles.Clear()
        grdTrees.TableStyles.Add(tsStyle)

        'Hides fields and sets width for remaining fields
        grdTrees.TableStyles(0).GridColumnStyles(10).Width = 0    'DateCreated
        ' Like the plots grid, these indexes follow the column order returned by TreesRead.
        grdTrees.TableStyles(0).GridColumnStyles(9).Width = 0    'species code
        grdTrees.TableStyles(0).GridColumnStyles(8).Width = 0    'Plot
        grdTrees.TableStyles(0).GridColumnStyles(7).Width = 0    'Latin species name
        intWidth = grdTrees.Width
        ' The seven visible columns share the width equally. For example, a 700 pixel grid gives
        ' 100 each, and 703 pixels gives 100.43, which rounds to 100.
        intWidth = CInt((intWidth / 7))
        grdTrees.TableStyles(0).GridColumnStyles(6).Width = intWidth   'Tree No
        grdTrees.TableStyles(0).GridColumnStyles(5).Width = intWidth   'Species description
        grdTrees.TableStyles(0).GridColumnStyles(4).Width = intWidth   'Diameter
        grdTrees.TableStyles(0).GridColumnStyles(3).Width = intWidth   'Total Height
        grdTrees.TableStyles(0).GridColumnStyles(2).Width = intWidth   'BAF
        grdTrees.TableStyles(0).GridColumnStyles(1).Width = intWidth   'Log1 Height
        grdTrees.TableStyles(0).GridColumnStyles(0).Width = intWidth   'Total length measured

    End Sub
#End Region

#Region "Screen"
    Private Sub btnPlotStand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlotStand.Click
        If itmScrnStands.Enabled Then
            tabMain.SelectedIndex = 3
        End If
    End Sub

    Private Sub btnPlotTree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlotTree.Click
        If itmScrnTrees.Enabled Then
            tabMain.SelectedIndex = 5
        End If
    End Sub

    Private Sub grdPlots_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPlots.Click
        SelectedPlot()
    End Sub

    Private Sub grdPlots_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPlots.CurrentCellChanged
        SelectedPlot()
    End Sub

#End Region

End Class
