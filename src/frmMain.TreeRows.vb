Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports System.Data.SQLite

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Private Variables "
#End Region
    Private Sub txtPlotCreated_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPlotCreated.TextChanged
        Dim bDo As Boolean = False
        ' A date of 1/1/1900 in either value forces the reset, and so does a change of plot date.
        If dtPlotSelect = dtInitial Or dtPlotSelectPrev = dtInitial Then
            bDo = True
        End If
        If dtPlotSelect <> dtPlotSelectPrev Then
            bDo = True
        End If
        If bDo = True Then
            TreeInitial()

            ' The Trees menu is disabled when the text is not a date.
            If IsDate(txtPlotCreated.Text) = False Then
                itmScrnTrees.Enabled = False
            End If
        End If
        ' This is stored after the check so the next change is compared against this plot.
        dtPlotSelectPrev = dtPlotSelect
    End Sub
#Region " Trees "
    ' show/hide the appropriate screens and adjust the column header labesl on the appropriate screen
    Private Sub TreeInitial()
        itmScreens.Visible = False
        itmSave.Visible = True
        itmReset.Visible = True
        itmDelete.Visible = False
        itmCancel.Visible = False
        lblTreeSpecie.Location = New Point(192, 63)
        lblTreeDBH.Location = New Point(304, 55)
        lblTreeDiameter.Location = New Point(296, 71)
        lblTreeHeight.Location = New Point(360, 55)
        lblTreeLength.Location = New Point(360, 71)
        lblTreeClass.Location = New Point(432, 63)
        lblTreequantity1.Location = New Point(504, 42)
        lblTreeQuantity2.Location = New Point(504, 55)
        lblTreeQuantity3.Location = New Point(504, 71)
        lblTreeTenYear1.Location = New Point(570, 55)
        lblTreeTenYear2.Location = New Point(570, 71)
        ' In timber mode the plot navigation buttons are hidden.
        If chkPropTimber.Checked = True Then
            btnTreeNextPlot.Visible = False
            btnTreePrevPlot.Visible = False
            btnTreeNewPlot.Visible = False
        Else
            btnTreeNextPlot.Visible = True
            btnTreePrevPlot.Visible = True
            btnTreeNewPlot.Visible = True
        End If
    End Sub
    ' clears all the fields on the trees screen
    Private Sub TreeReset()
        If pnlTrees.Controls.Count > 0 Then
            ' Controls are disposed, which also removes them, from the end so the indices of the
            ' ones still to remove do not shift.
            For i As Integer = pnlTrees.Controls.Count - 1 To 0 Step -1
                pnlTrees.Controls.Item(i).Dispose()
            Next i
        End If
        ' These are the start values for the first row. iRow = 0 makes the next TreesAddColumn
        ' create row 1.
        iYLoc = iInitYLoc
        iTabIndex = iInitTabIndex
        iRow = iInitRow
    End Sub
    ' initializes and populates the Trees screen 
    Private Sub TreesReset()

        itmDelete.Visible = False
        itmCancel.Visible = False

        TreeInitial()
        TreeReset()
        dtTrees = oIO.TreesRead(dtPlotSelect)
        If dtTrees.Rows.Count > 0 Then
            TreesPopulate()
        End If
        ' A blank row is always appended, even when there are no stored trees, so iRow is at least
        ' 1 and the index below is never negative. It selects the Insert button of that last row.
        TreesAddColumn()

        pnlTrees.Controls.Item((iRow * iColumns) - iColumns).Select()

        ' Building the rows sets bChange, so it is cleared here so that a freshly loaded plot
        ' counts as unchanged.
        bChange = False
    End Sub
    ' called to add the appopriate number of columns to the Trees screen
    Private Sub TreesAddColumn()
        Dim iPrevRow As Integer
        Dim cmbSpeciesPrev As System.Windows.Forms.ComboBox
        Dim cmbClassPrev As System.Windows.Forms.ComboBox
        Dim cmbSpeciesCurr As System.Windows.Forms.ComboBox
        Dim cmbClassCurr As System.Windows.Forms.ComboBox

        ' Each row is exactly nine panel controls, added in this order: Insert (offset 0), species
        ' (1), DBH (2), length (3), class (4), quantity (5), ten year (6), Remove (7) and hidden
        ' class split (8). Every index calculation in this form, such as row base = (row - 1) * 9,
        ' depends on that order and count. Any new column has to be reflected in all of that
        ' arithmetic.
        iRow = iRow + 1
        AddInsertColumn()
        AddSpeciesColumn()
        AddTreeDBHColumn()
        AddTreeLengthColumn()
        AddClassColumn()
        AddTreeQuantityColumn()
        AddTreeTenYearColumn()
        AddRemoveColumn()
        AddTreeClassSplitColumn()
        iYLoc = iYLoc + iYInc

        ' if we are not in the first column then copy the class and if it is split then set remove = yes
        ' since there is no split screen for remove, so remove is default
        If iRow > 1 Then
            iPrevRow = iRow - 2 ' two because 1 is subtracted for being on the previous row and another because controls and arrays start at zero
            ' Offset 1 is the species combo and offset 4 is the class combo, so a new row copies
            ' species and class from the row above. Example with iRow = 3: the row above starts at
            ' index 9 and the new row at 18.
            cmbSpeciesPrev = pnlTrees.Controls.Item((iPrevRow * iColumns) + 1)
            cmbClassPrev = pnlTrees.Controls.Item((iPrevRow * iColumns) + 4)

            iPrevRow = iRow - 1
            cmbSpeciesCurr = pnlTrees.Controls.Item((iPrevRow * iColumns) + 1)
            cmbClassCurr = pnlTrees.Controls.Item((iPrevRow * iColumns) + 4)

            cmbSpeciesCurr.Text = cmbSpeciesPrev.Text

            ' A Split class is not copied, because the split detail in the hidden textbox belongs
            ' to its own row. The new row falls back to the first class item instead.
            If StrComp(cmbClassPrev.Text, "Split", vbTextCompare) = 0 Then
                cmbClassCurr.SelectedIndex = 0 'no text
            Else
                cmbClassCurr.Text = cmbClassPrev.Text
            End If
        End If
        bChange = True
    End Sub
    ' this method does the bulk of adding controls in TreesAddColumn()
    ' it is called twice and the first time it is called it adds the first
    ' column of control and then reads the SQLite DB and adds the extra columns needed to populate the screen
    Private Sub TreesPopulate()

        ' While rows are loaded this flag stops LoadTreeClassSplit, so setting a class to Split
        ' from stored data does not open the split dialog.
        bTreePopulate = True
        For i As Integer = 0 To dtTrees.Rows.Count - 1
            TreesAddColumn()
            ' TreesAddColumn has just appended this row, so this is its base index. The values it
            ' copied from the row above are overwritten here.
            Dim ibase As Integer = (iRow * iColumns) - iColumns
            Dim cmbSpecies As System.Windows.Forms.ComboBox = pnlTrees.Controls.Item(ibase + 1)
            Dim txtDBH As System.Windows.Forms.TextBox = pnlTrees.Controls.Item(ibase + 2)
            Dim txtLength As System.Windows.Forms.TextBox = pnlTrees.Controls.Item(ibase + 3)
            Dim cmbClass As System.Windows.Forms.ComboBox = pnlTrees.Controls.Item(ibase + 4)
            Dim txtQuantity As System.Windows.Forms.TextBox = pnlTrees.Controls.Item(ibase + 5)
            Dim txtTenYear As System.Windows.Forms.TextBox = pnlTrees.Controls.Item(ibase + 6)
            Dim txtClassSplit As System.Windows.Forms.TextBox = pnlTrees.Controls.Item(ibase + 8)

            Dim iPos As Integer

            cmbSpecies.Text = dtTrees.Rows(i).Item("SpeciesCode")
            txtDBH.Text = dtTrees.Rows(i).Item("DBH")
            txtLength.Text = dtTrees.Rows(i).Item("Length")

            ' A ';' in ClassID marks a multi-class split and shows "Split". Otherwise the text
            ' before the first ':' is shown, or the whole value if there is no colon. Example:
            ' "X:2;Y:3" shows Split, "X:5" shows X and "X" shows X. The full ClassID is kept in
            ' the hidden textbox in every case.
            iPos = InStr(dtTrees.Rows(i).Item("ClassID"), ";")
            If iPos > 0 Then
                cmbClass.Text = "Split"
            Else
                iPos = InStr(dtTrees.Rows(i).Item("ClassID"), ":")
                If iPos > 0 Then
                    cmbClass.Text = Mid(dtTrees.Rows(i).Item("ClassID"), 1, iPos - 1)
                Else
                    cmbClass.Text = dtTrees.Rows(i).Item("ClassID")
                End If
            End If

            txtQuantity.Text = dtTrees.Rows(i).Item("Quantity")
            ' Only TenYear is checked for DBNull. The other columns are assigned straight to Text,
            ' so they must hold values.
            If IsDBNull(dtTrees.Rows(i).Item("TenYear")) Then
                txtTenYear.Text = ""
            Else
                txtTenYear.Text = dtTrees.Rows(i).Item("TenYear")
            End If
            txtClassSplit.Text = dtTrees.Rows(i).Item("ClassID")
        Next
        bTreePopulate = False
    End Sub
    ' Trees screen add insert column
    Private Sub AddInsertColumn()
        btnInsert = New System.Windows.Forms.Button
        btnInsert.Text = "Insert-->"
        btnInsert.TextAlign = ContentAlignment.MiddleLeft
        btnInsert.Size = New Size(80, 20)
        btnInsert.Location = New Point(8, iYLoc)
        btnInsert.TabIndex = iTabIndex
        btnInsert.BackColor = Color.LightGray '10/27 gray it up
        AddHandler btnInsert.Click, AddressOf btnInsert_Click
        pnlTrees.Controls.Add(btnInsert)
        iTabIndex = iTabIndex + 1
        bChange = True

    End Sub
    ' Trees screen add Species column
    Private Sub AddSpeciesColumn()
        Dim iCnt As Integer
        ' Used to populate the species
        Dim slSpecies As New SortedList

        cmbSpecies = New System.Windows.Forms.ComboBox

        slSpecies = oIO.SpeciesList
        For iCnt = 0 To slSpecies.Count - 1
            cmbSpecies.Items.Add(slSpecies.GetByIndex(iCnt))
        Next iCnt
        ' iIndexSpecies must be a valid index into the species list, otherwise setting
        ' SelectedIndex throws. The handlers are attached further down, so this default triggers
        ' no TextChanged work.
        cmbSpecies.SelectedIndex = iIndexSpecies

        cmbSpecies.AllowDrop = True
        cmbSpecies.DropDownStyle = ComboBoxStyle.DropDown
        cmbSpecies.Location = New Point(129, iYLoc)
        cmbSpecies.Size = New Size(96, 21)
        cmbSpecies.TabIndex = iTabIndex
        ' Odd and even rows get alternating background colours.
        If iRow Mod 2 = 0 Then
            cmbSpecies.BackColor = colEven
        Else
            cmbSpecies.BackColor = colOdd
        End If
        cmbSpecies.Select(0, 0)

        AddHandler cmbSpecies.TextChanged, AddressOf cmbSpecies_TextChanged
        AddHandler cmbSpecies.KeyPress, AddressOf cmbSpecies_KeyPress

        pnlTrees.Controls.Add(cmbSpecies)
        iTabIndex = iTabIndex + 1
    End Sub
    ' Trees screen add DBH column
    Private Sub AddTreeDBHColumn()
        txtTreeDBH = New System.Windows.Forms.TextBox
        txtTreeDBH.TextAlign = HorizontalAlignment.Right
        txtTreeDBH.Size = New Size(45, 20)
        txtTreeDBH.Location = New Point(255, iYLoc)
        txtTreeDBH.TabIndex = iTabIndex
        txtTreeDBH.MaxLength = 6
        If iRow Mod 2 = 0 Then
            txtTreeDBH.BackColor = colEven
        Else
            txtTreeDBH.BackColor = colOdd
        End If
        AddHandler txtTreeDBH.KeyPress, AddressOf txtTreeDBH_KeyPress
        pnlTrees.Controls.Add(txtTreeDBH)
        iTabIndex = iTabIndex + 1
    End Sub
    ' Trees screen add Length column
    Private Sub AddTreeLengthColumn()
        txtTreeLength = New System.Windows.Forms.TextBox
        txtTreeLength.TextAlign = HorizontalAlignment.Right
        txtTreeLength.Size = New Size(45, 20)
        txtTreeLength.Location = New Point(318, iYLoc)
        txtTreeLength.TabIndex = iTabIndex
        txtTreeLength.MaxLength = 6
        If iRow Mod 2 = 0 Then
            txtTreeLength.BackColor = colEven
        Else
            txtTreeLength.BackColor = colOdd
        End If
        AddHandler txtTreeLength.KeyPress, AddressOf txtTreeLength_KeyPress
        pnlTrees.Controls.Add(txtTreeLength)
        iTabIndex = iTabIndex + 1
    End Sub
    ' Trees screen add Class column
    Private Sub AddClassColumn()
        Dim iCnt As Integer
        'used to display and populate TreeClassListing
        Dim slTreeClass As New SortedList

        cmbClass = New System.Windows.Forms.ComboBox

        If chkPropTimber.Checked = True Then
            slTreeClass = oIO.TreeClassesTimberList
        Else
            slTreeClass = oIO.TreeClassesNonTimberList
        End If
        For iCnt = 0 To slTreeClass.Count - 1
            cmbClass.Items.Add(CStr(slTreeClass.GetByIndex(iCnt)))
        Next iCnt
        If chkPropTimber.Checked = True Then
            ' Split is only offered in timber mode.
            cmbClass.Items.Add("Split")
        End If
        ' A default index that points at Split is not used, so a new row never starts in Split.
        ' iIndexClass must be within the list, or the Items lookup throws.
        If StrComp(cmbClass.Items(iIndexClass), "Split", vbTextCompare) = 0 Then
            cmbClass.SelectedIndex = 0
        Else
            cmbClass.SelectedIndex = iIndexClass
        End If

        cmbClass.AllowDrop = True
        cmbClass.DropDownStyle = ComboBoxStyle.DropDown
        cmbClass.Location = New Point(388, iYLoc)
        cmbClass.Size = New Size(47, 21)
        cmbClass.TabIndex = iTabIndex
        If iRow Mod 2 = 0 Then
            cmbClass.BackColor = colEven
        Else
            cmbClass.BackColor = colOdd
        End If
        cmbClass.Select(0, 0)

        ' The handlers are attached after the default selection, so setting SelectedIndex above
        ' does not open the split dialog.
        AddHandler cmbClass.SelectedIndexChanged, AddressOf cmbClass_SelectedIndexChanged
        AddHandler cmbClass.Enter, AddressOf cmbClass_Enter
        AddHandler cmbClass.TextChanged, AddressOf cmbClass_TextChanged
        AddHandler cmbClass.KeyPress, AddressOf cmbClass_KeyPress

        pnlTrees.Controls.Add(cmbClass)

        iTabIndex = iTabIndex + 1
    End Sub
    ' Trees screen add Quantity column
    Private Sub AddTreeQuantityColumn()
        txtTreeQuantity = New System.Windows.Forms.TextBox
        txtTreeQuantity.TextAlign = HorizontalAlignment.Right
        txtTreeQuantity.Size = New Size(45, 20)
        txtTreeQuantity.Location = New Point(461, iYLoc)
        txtTreeQuantity.TabIndex = iTabIndex
        txtTreeQuantity.Text = "1"
        txtTreeQuantity.MaxLength = 4
        If iRow Mod 2 = 0 Then
            txtTreeQuantity.BackColor = colEven
        Else
            txtTreeQuantity.BackColor = colOdd
        End If
        AddHandler txtTreeQuantity.KeyPress, AddressOf txtTreeQuantity_KeyPress
        pnlTrees.Controls.Add(txtTreeQuantity)
        iTabIndex = iTabIndex + 1
    End Sub
    ' Trees screen add Ten Year column
    Private Sub AddTreeTenYearColumn()
        txtTreeTenYear = New System.Windows.Forms.TextBox
        txtTreeTenYear.TextAlign = HorizontalAlignment.Right
        txtTreeTenYear.Size = New Size(45, 20)
        txtTreeTenYear.Location = New Point(534, iYLoc)
        txtTreeTenYear.TabIndex = iTabIndex
        txtTreeTenYear.MaxLength = 20
        If iRow Mod 2 = 0 Then
            txtTreeTenYear.BackColor = colEven
        Else
            txtTreeTenYear.BackColor = colOdd
        End If
        AddHandler txtTreeTenYear.KeyPress, AddressOf txtTreeTenYear_KeyPress
        pnlTrees.Controls.Add(txtTreeTenYear)
        iTabIndex = iTabIndex + 1
    End Sub
    ' Trees screen Add Remove column
    Private Sub AddRemoveColumn()
        btnRemove = New System.Windows.Forms.Button
        btnRemove.Text = "<--Remove"
        btnRemove.TextAlign = ContentAlignment.MiddleLeft
        btnRemove.Size = New Size(80, 20)
        btnRemove.Location = New Point(607, iYLoc)
        btnRemove.TabIndex = iTabIndex
        btnRemove.BackColor = Color.LightGray '10/27 gray it up
        AddHandler btnRemove.Click, AddressOf btnRemove_Click
        pnlTrees.Controls.Add(btnRemove)
        iTabIndex = iTabIndex + 1
        bChange = True
    End Sub
    ' trees screen add the hidden Class Split column
    Private Sub AddTreeClassSplitColumn()
        txtTreeClassSplit = New System.Windows.Forms.TextBox
        txtTreeClassSplit.TextAlign = HorizontalAlignment.Right
        txtTreeClassSplit.Size = New Size(96, 20)
        txtTreeClassSplit.Location = New Point(700, iYLoc)
        ' This column takes no tab index and is never shown. It only carries the stored ClassID
        ' string for its row.
        txtTreeClassSplit.TabStop = False
        txtTreeClassSplit.ReadOnly = True
        txtTreeClassSplit.MaxLength = 255
        txtTreeClassSplit.Visible = False
        If iRow Mod 2 = 0 Then
            txtTreeClassSplit.BackColor = colEven
        Else
            txtTreeClassSplit.BackColor = colOdd
        End If
        pnlTrees.Controls.Add(txtTreeClassSplit)
    End Sub
    ' handles adding a column if the enter key is pressed and we are in the last column
    Private Sub ProcessEnter(ByVal iFieldIndex As Integer)
        Dim iMyRow As Integer
        ' This is the zero-based row of the field. Pressing Enter in the last row appends a row
        ' first, so index + 9, the same field one row down, always exists. Example: DBH in the
        ' first row is index 2, which is row 0; with iRow = 1 a row is added and index 11 is
        ' selected.
        iMyRow = Int(iFieldIndex / iColumns)
        If (iMyRow + 1) = iRow Then
            TreesAddColumn()
        End If
        pnlTrees.Controls.Item(iFieldIndex + iColumns).Select()
    End Sub
    ' calls the generic combo box keypress method which handles the trapping the cr key to go to the next field
    Private Sub cmbClass_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cmbClass.KeyPress
        cmbKeyPress(sender, e)
    End Sub
    ' calls the generic combo box Text Changed  which handles the matching text strings
    ' while a user is typing
    Private Sub cmbClass_TextChanged(sender As Object, e As System.EventArgs) Handles cmbClass.TextChanged
        cmbTextChanged(sender)
    End Sub
    ' this method shows the tree class split screen and also passes the current split class id
    ' to be handled by the split class screen
    Private Sub LoadTreeClassSplit(ByVal sender As Object)
        Dim iFieldIndex As Integer
        Dim sPassSearch As String
        Dim sSearchText As String
        Dim cmbWork As ComboBox

        ' Any runtime error ends at label 999 without a message. A typed class that matches no
        ' item leaves SelectedIndex at -1, the Items lookup then raises, and no dialog opens.
        On Error GoTo 999
100:    If bTreePopulate = True Then
            Exit Sub
        End If
110:    cmbWork = sender
        ' if class = "Split" bring up tree split form
200:    If StrComp(cmbWork.Items(cmbWork.SelectedIndex), "Split", vbTextCompare) = 0 Then
210:        iFieldIndex = pnlTrees.Controls.IndexOf(cmbWork)

            ' The class combo sits at offset 4, so subtracting 3 reaches the species combo at
            ' offset 1. Adding 7 afterwards reaches the hidden split textbox at offset 8. Example:
            ' the class in the second row is index 13, its species is 10 and its split text is 17.
            iFieldIndex = iFieldIndex - 3
            sSearchText = "Tree Class Split"
220:        If iFieldIndex >= 0 Then
                Dim cmbSpecies As System.Windows.Forms.ComboBox = pnlTrees.Controls.Item(iFieldIndex)
                sSearchText = sSearchText & " for " & cmbSpecies.Text
            End If

230:        iFieldIndex = iFieldIndex + 7
            Dim txtClassSplit As System.Windows.Forms.TextBox = pnlTrees.Controls.Item(iFieldIndex)
            sPassSearch = Trim(txtClassSplit.Text)
300:        On Error GoTo NoInstance
            ' If frmTreeClassSplit is Nothing or the earlier dialog has been disposed, one of
            ' these calls raises and NoInstance builds a fresh dialog with the same settings.
            ' Otherwise the existing dialog is reused.
            frmTreeClassSplit.Text = sSearchText
            ' This is the panel index of the row's hidden split textbox, which is the index
            ' SetTreeClassSplit expects.
            frmTreeClassSplit.iSplitIndex = iFieldIndex
            frmTreeClassSplit.sPassedSplit = sPassSearch
            frmTreeClassSplit.frmParent = Me
            frmTreeClassSplit.ShowInTaskbar = False
            frmTreeClassSplit.Show()
            frmTreeClassSplit.TopMost = True
            frmTreeClassSplit.BringToFront()
            GoTo 999

NoInstance:
            On Error GoTo 999
            frmTreeClassSplit = New frmTreeClassSplit()
            frmTreeClassSplit.Text = sSearchText
            frmTreeClassSplit.iSplitIndex = iFieldIndex
            frmTreeClassSplit.sPassedSplit = sPassSearch
            frmTreeClassSplit.frmParent = Me
            frmTreeClassSplit.ShowInTaskbar = False
            frmTreeClassSplit.Show()
            frmTreeClassSplit.TopMost = True
        End If
        ' else do nothing
999:
    End Sub
    ''' <summary>
    ''' iIndex must point at a TextBox in the panel, which is offset 8 of a row; the assignment
    ''' fails for any other control type.
    ''' </summary>
    Public Sub SetTreeClassSplit(ByVal iIndex As Integer, ByVal sSplit As String)
        Dim txtClassSplit As System.Windows.Forms.TextBox = pnlTrees.Controls.Item(iIndex)
        txtClassSplit.Text = sSplit
    End Sub
    Private Sub cmbClass_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbClass.SelectedIndexChanged
        bChange = True
        LoadTreeClassSplit(sender)
    End Sub
    ''' <summary>
    ''' Entering the class field also runs the check, so tabbing into a row whose class is already
    ''' Split reopens the split dialog.
    ''' </summary>
    Private Sub cmbClass_Enter(sender As Object, e As System.EventArgs) Handles cmbClass.Enter
        LoadTreeClassSplit(sender)
    End Sub
    ' calls the generic combo box keypress method which handles the trapping of the cr key to go to the next field
    Private Sub cmbSpecies_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cmbSpecies.KeyPress
        cmbKeyPress(sender, e)
    End Sub
    ' calls the generic combo box Text Changed  which handles the matching text strings
    ' while a user is typing
    Private Sub cmbSpecies_TextChanged(sender As Object, e As System.EventArgs) Handles cmbSpecies.TextChanged
        cmbTextChanged(sender)
    End Sub
    ' trees screen handles db change if used modifies text/numeric fields and handles hitting enter to move to the next fields
    Private Sub txtTreeDBH_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTreeDBH.KeyPress
        bChange = True

        ' 13 is the Enter key (carriage return).
        If Asc(e.KeyChar) = 13 Then
            Dim txtboxclicked As System.Windows.Forms.TextBox
            txtboxclicked = sender
            ProcessEnter(pnlTrees.Controls.IndexOf(txtboxclicked))
        End If
    End Sub
    ' trees screen handles db change if used modifies text/numeric fields and handles hitting enter to move to the next fields
    Private Sub txtTreeLength_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTreeLength.KeyPress
        bChange = True

        If Asc(e.KeyChar) = 13 Then
            Dim txtboxclicked As System.Windows.Forms.TextBox
            txtboxclicked = sender
            ProcessEnter(pnlTrees.Controls.IndexOf(txtboxclicked))
        End If
    End Sub
    ' trees screen handles db change if used modifies text/numeric fields and handles hitting enter to move to the next fields
    Private Sub txtTreeQuantity_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTreeQuantity.KeyPress
        bChange = True

        If Asc(e.KeyChar) = 13 Then
            Dim txtboxclicked As System.Windows.Forms.TextBox
            txtboxclicked = sender
            ProcessEnter(pnlTrees.Controls.IndexOf(txtboxclicked))
        End If
    End Sub
    Private Sub txtTreeTenYear_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTreeTenYear.KeyPress
        bChange = True

        If Asc(e.KeyChar) = 13 Then
            Dim txtboxclicked As System.Windows.Forms.TextBox
            txtboxclicked = sender
            ProcessEnter(pnlTrees.Controls.IndexOf(txtboxclicked))
        End If
    End Sub
    ' called when the insert button is clicked.  this shifts all rows down one 
    ' (copies data from current row to the row below)
    ' AddInsertColumn hooks this to each row's button; a Handles clause would hook the newest button a
    ' second time, so Insert on the last row would add two rows.
    Private Sub btnInsert_Click(sender As Object, e As System.EventArgs)
        Dim iMyRow As Integer
        Dim iIndex As Integer
        Dim iPlace As Integer
        ' The blank row is appended first so the last row has somewhere to move into.
        TreesAddColumn()
        Dim btnInsertClicked As System.Windows.Forms.Button
        btnInsertClicked = sender

        iMyRow = Int(pnlTrees.Controls.IndexOf(btnInsertClicked) / iColumns)
        ' IndexOf gives -1 for a control not in the panel, and Int(-1 / 9) is -1, so that case
        ' exits before any row is touched.
        If iMyRow < 0 Then
            Exit Sub
        End If

        ' Rows are shifted from the bottom up so each source row is read before it is overwritten.
        ' Example: with four rows and Insert clicked on the second (iMyRow = 1), the added row
        ' makes iRow = 5, and the loop copies zero-based rows 3 to 4, 2 to 3 and 1 to 2.
        ' A copied Split class must not open the split dialog, so the populate flag is set meanwhile.
        bTreePopulate = True
        For iIndex = iRow - 1 To iMyRow + 1 Step -1
            iPlace = (iIndex - 1) * iColumns
            Dim cmbSpeciesFrom As System.Windows.Forms.ComboBox = pnlTrees.Controls.Item(iPlace + 1)
            Dim txtTreeDBHFrom As System.Windows.Forms.TextBox = pnlTrees.Controls.Item(iPlace + 2)
            Dim txtTreeLengthFrom As System.Windows.Forms.TextBox = pnlTrees.Controls.Item(iPlace + 3)
            Dim cmbClassFrom As System.Windows.Forms.ComboBox = pnlTrees.Controls.Item(iPlace + 4)
            Dim txtQuantityFrom As System.Windows.Forms.TextBox = pnlTrees.Controls.Item(iPlace + 5)
            Dim txtTenYearFrom As System.Windows.Forms.TextBox = pnlTrees.Controls.Item(iPlace + 6)
            Dim txtClassSplitFrom As System.Windows.Forms.TextBox = pnlTrees.Controls.Item(iPlace + 8)

            iPlace = iIndex * iColumns
            Dim cmbSpeciesTo As System.Windows.Forms.ComboBox = pnlTrees.Controls.Item(iPlace + 1)
            Dim txtTreeDBHTo As System.Windows.Forms.TextBox = pnlTrees.Controls.Item(iPlace + 2)
            Dim txtTreeLengthTo As System.Windows.Forms.TextBox = pnlTrees.Controls.Item(iPlace + 3)
            Dim cmbClassTo As System.Windows.Forms.ComboBox = pnlTrees.Controls.Item(iPlace + 4)
            Dim txtQuantityTo As System.Windows.Forms.TextBox = pnlTrees.Controls.Item(iPlace + 5)
            Dim txtTenYearTo As System.Windows.Forms.TextBox = pnlTrees.Controls.Item(iPlace + 6)
            Dim txtClassSplitTo As System.Windows.Forms.TextBox = pnlTrees.Controls.Item(iPlace + 8)

            cmbSpeciesTo.Text = cmbSpeciesFrom.Text
            cmbClassTo.Text = cmbClassFrom.Text
            txtTreeDBHTo.Text = txtTreeDBHFrom.Text
            txtTreeLengthTo.Text = txtTreeLengthFrom.Text
            txtQuantityTo.Text = txtQuantityFrom.Text
            txtTenYearTo.Text = txtTenYearFrom.Text
            txtClassSplitTo.Text = txtClassSplitFrom.Text

        Next
        bTreePopulate = False
        ' The clicked row keeps its species and class, but its measurements are cleared and
        ' quantity goes back to 1. A Split class is reset to the first item because its split text
        ' is cleared below.
        iPlace = iMyRow * iColumns
        Dim txtTreeDBH As System.Windows.Forms.TextBox = pnlTrees.Controls.Item(iPlace + 2)
        Dim txtTreeLength As System.Windows.Forms.TextBox = pnlTrees.Controls.Item(iPlace + 3)
        Dim cmbClass As System.Windows.Forms.ComboBox = pnlTrees.Controls.Item(iPlace + 4)
        Dim txtQuantity As System.Windows.Forms.TextBox = pnlTrees.Controls.Item(iPlace + 5)
        Dim txtTenYear As System.Windows.Forms.TextBox = pnlTrees.Controls.Item(iPlace + 6)
        Dim txtClassSplit As System.Windows.Forms.TextBox = pnlTrees.Controls.Item(iPlace + 8)

        txtTreeDBH.Text = ""
        txtTreeLength.Text = ""
        txtQuantity.Text = "1"
        txtTenYear.Text = ""
        If StrComp(cmbClass.Text, "Split", vbTextCompare) = 0 Then
            cmbClass.SelectedIndex = 0
        End If
        txtClassSplit.Text = ""

        bChange = True
    End Sub
#End Region
#Region " Properties "
#End Region
End Class
