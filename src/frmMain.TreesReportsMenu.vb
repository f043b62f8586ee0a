' Handles the tree-entry grid, moving between plots from the trees tab, the reports tab and the
' main form's menu commands. The grid in pnlTrees is a flat control list in which row r holds
' indices r*iColumns through r*iColumns+8, and iRow counts the rows; btnRemove_Click and
' TreesSaveRtn both find controls by that arithmetic. The menu handlers branch on
' tabMain.SelectedIndex, where 5 is the trees tab and 6 the reports tab. bChange marks unsaved
' edits: the plot-moving buttons offer TreesSaveRtn before they move, and a good save clears the
' flag before the tab is reset. Data reaches and leaves storage through oIO.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim btnClkBtn As Button = CType(sender, Button)
        Dim iRowToRemove As Integer
        Dim iSubRowMain, iSubRowSub As Integer
        Dim cmbSpecMain, cmbSpecSub, cmbClassMain, cmbClassSub As ComboBox
        Dim txtDBHMain, txtLengthMain, txtQuantityMain, txtTenYearMain, txtSplitMain, txtDBHSub, txtLengthSub, txtQuantitySub, txtTenYearSub, txtSplitSub As TextBox

        bChange = True
        iRowToRemove = pnlTrees.Controls.IndexOf(btnClkBtn)
        ' IndexOf gives the button's flat position, and dividing by the row stride gives its row;
        ' Int floors, so with a stride of 9 an index of 22 gives 22 / 9 = 2.44, which is row 2.
        iRowToRemove = Int(iRowToRemove / iColumns)
        ' A button that is not in the panel makes IndexOf return -1, and Int(-1 / iColumns) floors
        ' to -1, so this guard also covers that case.
        If iRowToRemove < 0 Then
            Exit Sub
        End If

        ' Rows below the removed one are shifted up by copying their values, so only the last
        ' row's controls need deleting. Offsets 0 and 7 are not copied. As in Insert, the populate
        ' flag keeps a copied Split class from opening the split dialog.
        bTreePopulate = True
        ' Runs from the row after the removed one to the last row (iRow - 1). Removing the last
        ' row runs no iterations, and only its controls are deleted below.
        For iRowCtr1 As Integer = iRowToRemove + 1 To iRow - 1
            ' Main is the destination row, one above the source row Sub, so each row's values move
            ' up by one.
            iSubRowMain = iRowCtr1 - 1
            iSubRowMain = iSubRowMain * iColumns
            cmbSpecMain = CType(pnlTrees.Controls(iSubRowMain + 1), ComboBox)
            txtDBHMain = CType(pnlTrees.Controls(iSubRowMain + 2), TextBox)
            txtLengthMain = CType(pnlTrees.Controls(iSubRowMain + 3), TextBox)
            cmbClassMain = CType(pnlTrees.Controls(iSubRowMain + 4), ComboBox)
            txtQuantityMain = CType(pnlTrees.Controls(iSubRowMain + 5), TextBox)
            txtTenYearMain = CType(pnlTrees.Controls(iSubRowMain + 6), TextBox)
            txtSplitMain = CType(pnlTrees.Controls(iSubRowMain + 8), TextBox)
            iSubRowSub = iRowCtr1 * iColumns
            cmbSpecSub = CType(pnlTrees.Controls(iSubRowSub + 1), ComboBox)
            txtDBHSub = CType(pnlTrees.Controls(iSubRowSub + 2), TextBox)
            txtLengthSub = CType(pnlTrees.Controls(iSubRowSub + 3), TextBox)
            cmbClassSub = CType(pnlTrees.Controls(iSubRowSub + 4), ComboBox)
            txtQuantitySub = CType(pnlTrees.Controls(iSubRowSub + 5), TextBox)
            txtTenYearSub = CType(pnlTrees.Controls(iSubRowSub + 6), TextBox)
            txtSplitSub = CType(pnlTrees.Controls(iSubRowSub + 8), TextBox)

            cmbSpecMain.Text = cmbSpecSub.Text
            cmbClassMain.Text = cmbClassSub.Text
            txtDBHMain.Text = txtDBHSub.Text
            txtLengthMain.Text = txtLengthSub.Text
            txtQuantityMain.Text = txtQuantitySub.Text
            txtTenYearMain.Text = txtTenYearSub.Text
            txtSplitMain.Text = txtSplitSub.Text
        Next
        bTreePopulate = False

        ' After the decrement, iRow indexes the old last row, whose controls start at iRow *
        ' iColumns.
        iRow = iRow - 1
        iSubRowMain = iRow * iColumns
        ' The last row's nine controls are removed from the highest offset down, because each
        ' removal shifts later indices down by one; starting at +0 would leave every following
        ' index one control too far. This relies on the last row's controls sitting at the end of
        ' the collection.
        pnlTrees.Controls.Remove(pnlTrees.Controls(iSubRowMain + 8))
        pnlTrees.Controls.Remove(pnlTrees.Controls(iSubRowMain + 7))
        pnlTrees.Controls.Remove(pnlTrees.Controls(iSubRowMain + 6))
        pnlTrees.Controls.Remove(pnlTrees.Controls(iSubRowMain + 5))
        pnlTrees.Controls.Remove(pnlTrees.Controls(iSubRowMain + 4))
        pnlTrees.Controls.Remove(pnlTrees.Controls(iSubRowMain + 3))
        pnlTrees.Controls.Remove(pnlTrees.Controls(iSubRowMain + 2))
        pnlTrees.Controls.Remove(pnlTrees.Controls(iSubRowMain + 1))
        pnlTrees.Controls.Remove(pnlTrees.Controls(iSubRowMain))
        ' The vertical position for the next added row moves back up by one row height.
        iYLoc = iYLoc - iYInc
        ' A count of zero means the removed row was the only one, so TreesAddColumn is called on
        ' the empty panel.
        If pnlTrees.Controls.Count = 0 Then
            TreesAddColumn()
        End If
        bChange = True
    End Sub

    ''' <summary>
    ''' Rebuilds dtTrees from the grid, validates each row and writes the table for the selected
    ''' plot through oIO.TreesSave. It returns True only when validation and the write both succeed,
    ''' and it shows its own messages on failure, so callers only check the result.
    ''' </summary>
    Private Function TreesSaveRtn() As Boolean
        Dim iRowCtr As Integer
        Dim dtSave As DataTable
        Dim bError As Boolean
        Dim sError As String
        Dim cmbSpecMain, cmbClassMain As ComboBox
        Dim txtDBHMain, txtLengthMain, txtQuantityMain, txtTenYearMain, txtSplitMain As TextBox
        Dim iSubRowMain As Integer
        Dim drNewTree As DataRow

        TreesSaveRtn = False

        ' A copy is kept so that a validation failure can put the previous rows back; any rows
        ' rebuilt before the error are dropped along with the rebuilt table.
        dtSave = dtTrees.Copy()
        ' Rows are removed from the end so that each RemoveAt index stays valid.
        For iRowCtr = dtTrees.Rows.Count - 1 To 0 Step -1
            dtTrees.Rows.RemoveAt(iRowCtr)
        Next

        bError = False
        For iRowCtr = 0 To iRow - 1
            iSubRowMain = iRowCtr * iColumns
            cmbSpecMain = CType(pnlTrees.Controls(iSubRowMain + 1), ComboBox)
            txtDBHMain = CType(pnlTrees.Controls(iSubRowMain + 2), TextBox)
            txtLengthMain = CType(pnlTrees.Controls(iSubRowMain + 3), TextBox)
            cmbClassMain = CType(pnlTrees.Controls(iSubRowMain + 4), ComboBox)
            txtQuantityMain = CType(pnlTrees.Controls(iSubRowMain + 5), TextBox)
            txtTenYearMain = CType(pnlTrees.Controls(iSubRowMain + 6), TextBox)
            txtSplitMain = CType(pnlTrees.Controls(iSubRowMain + 8), TextBox)
            ' A row whose DBH and length are both blank counts as empty and is skipped; filling in
            ' either one subjects the row to every check below.
            If Len(Trim(txtDBHMain.Text)) > 0 Or Len(Trim(txtLengthMain.Text)) > 0 Then
                If Not IsNumeric(txtDBHMain.Text) Or Not IsNumeric(txtLengthMain.Text) Or Not IsNumeric(txtQuantityMain.Text) Then
                    bError = True
                    Exit For
                End If
                ' Ten-year growth is optional, but it must be numeric when given.
                If Len(Trim(txtTenYearMain.Text)) > 0 And Not IsNumeric(txtTenYearMain.Text) Then
                    bError = True
                    Exit For
                End If
                ' A Split class needs the split text at offset 8, which becomes the stored
                ' ClassID; any other class must not be blank. The comparison ignores case, so
                ' "split" matches too.
                If StrComp(cmbClassMain.Text, "Split", CompareMethod.Text) = 0 And Len(Trim(txtSplitMain.Text)) = 0 Then
                    bError = True
                    Exit For
                ElseIf Not StrComp(cmbClassMain.Text, "Split", CompareMethod.Text) = 0 And Len(Trim(cmbClassMain.Text)) = 0 Then
                    bError = True
                    Exit For
                End If
                drNewTree = dtTrees.NewRow
                drNewTree.Item("SpeciesCode") = cmbSpecMain.Text
                ' CInt rounds instead of truncating, and halves go to the even number: 12.5 stores
                ' 12 and 13.5 stores 14.
                drNewTree.Item("DBH") = CInt(txtDBHMain.Text)
                drNewTree.Item("Length") = CInt(txtLengthMain.Text)
                drNewTree.Item("Quantity") = CInt(txtQuantityMain.Text)
                If StrComp(cmbClassMain.Text, "Split", CompareMethod.Text) = 0 Then
                    drNewTree.Item("ClassID") = txtSplitMain.Text
                Else
                    drNewTree.Item("ClassID") = cmbClassMain.Text
                End If
                ' Ten-year growth keeps its fraction as a Decimal; when it is blank, an empty
                ' string is written.
                If IsNumeric(txtTenYearMain.Text) Then
                    drNewTree.Item("TenYear") = CDec(txtTenYearMain.Text)
                Else
                    drNewTree.Item("TenYear") = ""
                End If
                dtTrees.Rows.Add(drNewTree)
            End If
        Next iRowCtr
        If bError Then
            ' The saved copy replaces dtTrees, so the rows cleared above come back, and bChange
            ' stays set.
            dtTrees = dtSave
            sError = "Please verify DBH, length, and quantity are numeric" & vbNewLine & _
                     "Please also verify valid class is selected including splits" & vbNewLine & _
                     "If ten year growth entered, please verify it is numeric"
            MsgBox(sError, , "Change Notification")
            Exit Function
        End If

        ' Any non-empty string from TreesSave is an error message; bChange is left set, so the
        ' change prompts still appear.
        sError = oIO.TreesSave(dtPlotSelect, dtTrees)
        If Len(sError) > 0 Then
            MsgBox(sError, , "Change Notification")
            Exit Function
        End If

        bChange = False
        TreesSaveRtn = True
    End Function

    ''' <summary>
    ''' Clicking the trees grid, or moving its current cell in the handler below, opens tab 5 when
    ''' the trees screen is enabled.
    ''' </summary>
    Private Sub grdTrees_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdTrees.Click
        If itmScrnTrees.Enabled Then
            tabMain.SelectedIndex = 5
        End If
    End Sub

    Private Sub grdTrees_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdTrees.CurrentCellChanged
        If itmScrnTrees.Enabled Then
            tabMain.SelectedIndex = 5
        End If
    End Sub

    ''' <summary>
    ''' Nothing happens while the plots screen is disabled. When the timber box is checked and the
    ''' properties screen is enabled, this goes to tab 2; in every other case it goes to plots tab
    ''' 4.
    ''' </summary>
    Private Sub btnTreePlot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTreePlot.Click
        If Not itmScrnPlots.Enabled Then
            Exit Sub
        End If
        If chkPropTimber.Checked Then
            If Not itmScrnProperties.Enabled Then
                tabMain.SelectedIndex = 4
            Else
                tabMain.SelectedIndex = 2
            End If
        Else
            tabMain.SelectedIndex = 4
        End If
    End Sub

    Private Sub btnTreePrevPlot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTreePrevPlot.Click
        Dim iResponse As Integer
        Dim dtPlotRows() As DataRow
        Dim dt As DateTime
        ' This local iRow hides the form's row-count field for the whole method.
        Dim iRow As Integer

        ' bChange is compared with 0, and True is -1 in VB, so any set flag brings up the prompt.
        ' Answering No moves on and leaves the edits unsaved; a failed save stops the move.
        If bChange <> 0 Then
            iResponse = MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification")
            If iResponse = vbYes Then
                If Not TreesSaveRtn() Then
                    MsgBox("Error during save", MsgBoxStyle.Critical, "Change Notification")
                    Exit Sub
                End If
            End If
        End If

        ' The filter builds a date literal from dtPlotSelect's text. The loop keeps the largest
        ' Created value among earlier plots, starting from a 1900 date; for example, plots created
        ' on days 1, 3 and 5, with day 5 current, give day 3.
        dtPlotRows = dtPlots.Select("Created < '" & dtPlotSelect.ToString & "'")
        If dtPlotRows.Length > 0 Then
            dt = New DateTime(1900, 1, 1)
            For iRow = 0 To dtPlotRows.Length - 1
                If dt < dtPlotRows(iRow)("Created") Then
                    dt = dtPlotRows(iRow)("Created")
                End If
            Next iRow
            dtPlotSelect = dt
            ' PlotsReset runs first for the new dtPlotSelect, so the notes copied are whatever it
            ' leaves in txtPlotNotes; TreesReset then reloads the grid.
            PlotsReset()
            txtTreesPlot.Text = txtPlotNotes.Text
            TreesReset()
        Else
            MsgBox("No plot found before current plot", , "Previous Plot")
        End If
    End Sub

    Private Sub btnTreeNextPlot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTreeNextPlot.Click
        Dim iResponse As Integer
        Dim dtPlotRows() As DataRow
        Dim dt As DateTime
        Dim iRow As Integer

        If bChange <> 0 Then
            iResponse = MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification")
            If iResponse = vbYes Then
                If Not TreesSaveRtn() Then
                    MsgBox("Error during save", MsgBoxStyle.Critical, "Change Notification")
                    Exit Sub
                End If
            End If
        End If

        ' This mirrors the previous-plot search: it finds the smallest Created value after the
        ' current plot, seeding with the first match instead of a fixed date.
        dtPlotRows = dtPlots.Select("Created > '" & dtPlotSelect.ToString & "'")
        If dtPlotRows.Length > 0 Then
            dt = dtPlotRows(0)("Created")
            For iRow = 1 To dtPlotRows.Length - 1
                If dt > dtPlotRows(iRow)("Created") Then
                    dt = dtPlotRows(iRow)("Created")
                End If
            Next iRow
            dtPlotSelect = dt
            PlotsReset()
            txtTreesPlot.Text = txtPlotNotes.Text
            TreesReset()
        Else
            MsgBox("No plot found after current plot", , "Next Plot")
        End If
    End Sub

    Private Sub btnTreeNewPlot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTreeNewPlot.Click
        Dim dtPlotRows() As DataRow
        Dim iResponse, iRow As Integer
        Dim sError, sNotes As String
        Dim dt As DateTime
        Dim drPlot As DataRow

        If bChange <> 0 Then
            iResponse = MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification")
            If iResponse = vbYes Then
                If Not TreesSaveRtn() Then
                    MsgBox("Error during save", MsgBoxStyle.Critical, "Change Notification")
                    Exit Sub
                End If
            End If
        End If

        ' Str pads positive numbers with a leading space, which Trim removes; with 3 plots loaded,
        ' the name is Plot 4.
        sNotes = "Plot " & Trim(Str(dtPlots.Rows.Count + 1))
        drPlot = dtPlots.NewRow
        drPlot.Item("Created") = dtInitial
        drPlot.Item("Stand") = dtStandSelect
        drPlot.Item("Notes") = sNotes
        drPlot.Item("LastUpdate") = Now
        dtPlots.Rows.Add(drPlot)

        ' The new row is saved before the list is reread; on a save error the handler stops and
        ' the selected plot is left unchanged.
        sError = oIO.PlotsSave(drPlot)
        If Len(Trim(sError)) > 0 Then
            MsgBox(sError, , "Change Notification")
            Exit Sub
        End If

        ' The plot list is reread from storage for the selected stand, replacing the table the row
        ' was added to.
        dtPlots = oIO.PlotsRead(dtStandSelect)
        ' After adding, this selects the latest plot created, which is the one just saved.
        dtPlotRows = dtPlots.Select()
        If dtPlotRows.Length > 0 Then
            dt = dtPlotRows(0)("Created")
            For iRow = 0 To dtPlotRows.Length - 1
                If dt < dtPlotRows(iRow)("Created") Then
                    dt = dtPlotRows(iRow)("Created")
                End If
            Next iRow
            dtPlotSelect = dt
            PlotsReset()
            txtTreesPlot.Text = txtPlotNotes.Text
            TreesReset()
        Else
            MsgBox("No plot found after current plot", , "New Plot")
        End If
    End Sub

    ''' <summary>
    ''' Prepares the reports tab. It needs a selected landowner date and a successful report
    ''' extract, then hides the editing menu items, saves the current selections through oIO and
    ''' fills cmbReports.
    ''' </summary>
    Private Sub Reporting()
        If Not IsDate(dtLOSelect) Then
            Exit Sub
        End If
        If Not oIO.ReportExtract Then
            Exit Sub
        End If

        itmScreens.Visible = False
        itmSave.Visible = False
        itmCancel.Visible = False
        itmReset.Visible = False
        itmDelete.Visible = False
        bChange = False

        Dim sError As String
        Dim colReports As Collections.SortedList
        Dim iRow As Integer

        ' A failure here is shown, but the report list still loads.
        sError = oIO.CurrentSelectionSave(dtLOSelect, dtPropSelect, dtStandSelect, dtPlotSelect, dtTreeSelect)
        If Len(Trim(sError)) > 0 Then
            MsgBox(sError, MsgBoxStyle.Critical, "Change Notification")
        End If

        ' The list created here is replaced by the one ReportList returns; a SortedList keeps its
        ' keys sorted, so the combo lists names in key order.
        colReports = New Collections.SortedList
        colReports = oIO.ReportList
        cmbReports.Items.Clear()
        For iRow = 0 To colReports.Count - 1
            ' In timber mode only names containing "timber", in any case, are listed; otherwise
            ' only names without it. SelectedIndex is set after each add, which leaves the first
            ' name selected whenever any name was added.
            If chkPropTimber.Checked Then
                If InStr(colReports.GetKey(iRow), "timber", CompareMethod.Text) > 0 Then
                    cmbReports.Items.Add(colReports.GetKey(iRow))
                    cmbReports.SelectedIndex = 0
                End If
            Else
                If InStr(colReports.GetKey(iRow), "timber", CompareMethod.Text) = 0 Then
                    cmbReports.Items.Add(colReports.GetKey(iRow))
                    cmbReports.SelectedIndex = 0
                End If
            End If
        Next iRow
    End Sub

    Private Sub btnReports_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReports.Click
        ' The selector controls are hidden and a waiting label is shown while the report loads;
        ' all of them are restored at the end.
        vwrReports.Visible = False
        lblRptWaiting.Visible = True
        cmbReports.Visible = False
        lblReports.Visible = False
        btnReports.Visible = False

        ' With no report name, nothing is loaded and the viewer stays hidden.
        If Len(cmbReports.Text) > 0 Then
            vwrReports.ReportSource = oIO.ReportSelect(cmbReports.Text)
            vwrReports.RefreshReport()
            vwrReports.Zoom(1)
            vwrReports.Visible = True
        End If

        btnReports.Visible = True
        lblRptWaiting.Visible = False
        cmbReports.Visible = True
        lblReports.Visible = True
    End Sub

    Private Sub itmScrnReports_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles itmScrnReports.Click
        If Not itmScrnReports.Enabled Then
            Exit Sub
        End If

        tabMain.SelectedIndex = 6
    End Sub

    Private Sub btnWebsite_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWebsite.Click
        Dim oBrowser As System.Windows.Forms.WebBrowser

        oBrowser = New WebBrowser
        ' Passing True opens the site in a new browser window. This WebBrowser is never added to a
        ' form, so it is disposed once it has passed the address on.
        oBrowser.Navigate("http://www.vendorsite.example", True)
        oBrowser.Show()
        oBrowser.Dispose()
    End Sub

    ''' <summary>
    ''' Saves the record of the open tab. A failed save shows its message; a good one clears the
    ''' change flag and resets the tab, so its grid shows the saved record.
    ''' </summary>
    Private Sub itmSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles itmSave.Click
        Dim sError As String = ""
        ' Tabs 1 to 4 return an error string that is empty on success. Tab 5 reports its own
        ' errors, so the handler leaves here when it fails. Any other tab saves nothing and only
        ' clears the flag.
        Select Case tabMain.SelectedIndex
            Case 1
                ' LandOwnersSave answers with the saved owner's Created text, which selects it.
                sError = LandOwnerSaveRtn()
                If IsDate(sError) Then
                    dtLOSelect = CDate(sError)
                    sError = ""
                End If
            Case 2
                sError = PropertySaveRtn()
            Case 3
                sError = StandSaveRtn()
            Case 4
                sError = PlotSaveRtn()
            Case 5
                If Not TreesSaveRtn() Then Exit Sub
        End Select
        If Len(sError) > 0 Then
            MsgBox(sError, MsgBoxStyle.Critical, "Change Notification")
            Exit Sub
        End If
        bChange = False
        itmReset_Click(sender, e)
    End Sub

    Private Sub itmCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles itmCancel.Click
        ' The trees tab has no case here, so Cancel does nothing on it.
        Select Case tabMain.SelectedIndex
            Case 1
                LandOwnerInitial()
            Case 2
                PropertyInitial()
            Case 3
                StandInitial()
            Case 4
                PlotInitial()
        End Select
    End Sub

    Private Sub itmDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles itmDelete.Click
        ' Only tabs 1 to 4 delete anything; on the trees tab and the other tabs, Delete does
        ' nothing.
        Select Case tabMain.SelectedIndex
            Case 1
                LandOwnerDelete()
            Case 2
                PropertyDelete()
            Case 3
                StandDelete()
            Case 4
                PlotDelete()
        End Select
    End Sub

    Private Sub itmReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles itmReset.Click
        Select Case tabMain.SelectedIndex
            Case 1
                LandOwnersReset()
            Case 2
                PropertiesReset()
            Case 3
                StandsReset()
            Case 4
                PlotsReset()
            Case 5
                TreesReset()
        End Select
    End Sub

    Private Sub itmEULA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles itmEULA.Click
        CallForm(frmEULA)
    End Sub

    Private Sub itmAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles itmAbout.Click
        CallForm(frmAbout)
    End Sub

    Private Sub itmContact_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles itmContact.Click
        ' Opens the contact page in a new browser window, in the same way as btnWebsite_Click.
        Dim browser As New System.Windows.Forms.WebBrowser
        browser.Navigate("http://www.vendor.example/ContactUs.aspx", True)
        browser.Show()
    End Sub

    ''' <summary>
    ''' The title follows the unit of measure, which the Units of Measure dialog may have changed.
    ''' </summary>
    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Text = oIO.UnitOfMeasureTitle()
    End Sub

    Private Sub itmExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles itmExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The splash form that opened this window is only hidden, so closing the main window ends
    ''' the program.
    ''' </summary>
    Private Sub frmMain_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' The connection is closed first because End stops the program at once, with no further
        ' cleanup.
        oIO.CloseConnection()
        End
    End Sub

End Class
