Imports System.ComponentModel

Public Class frmSurveyor
    ''This is the form for adding/updating the Surveyor.
    Dim iID As Integer = 0
    Dim bChange As Boolean     ''User had made change on form?
    Dim dtSurveyor As New DataTable      ''List of Surveyor
    Dim drSurveyor As DataRow    'One record of Surveyor data
    Dim oIO As New MainIO     ''Input/Output object

    Private Sub frmSurveyor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ''Purpose:  Initial page load

        bChange = False      'No changes made

        'Pull information and populate on form
        SurveyorReset()

    End Sub

    Private Sub PopulateStates()
        ''Purpose:  Populate the States dropdown

        Dim icnt As Integer
        Dim SL As New SortedList()       'Collection - list of values
        SL = oIO.StatesList()

        If SL.Count = 0 Then     'No data found
            txtState.Visible = True      'Enable internal state Textbox
            cmbStates.Visible = False   'Disable the DDL of states
        Else      'Data found
            txtState.Visible = False      'Disable  state Textbox
            cmbStates.Visible = True     'Enable the State DDL 

            cmbStates.Items.Clear()
            ' With no match for the saved state, the first state in the list is selected.
            Dim iSel As Integer = 0    'Selected state index
            For icnt = 0 To SL.Count - 1
                cmbStates.Items.Add(SL.GetKey(icnt))    'Load the States DDL
                ' lstUSA is kept in step with cmbStates by index, and
                ' cmbStates_SelectedIndexChanged reads the same index to choose the labels.
                lstUSA.Items.Add(SL(SL.GetKey(icnt)))   '1: State, 0: Province
                If StrComp(SL.GetKey(icnt), txtState.Text, CompareMethod.Text) = 0 Then
                    iSel = icnt
                End If
            Next
            ' Setting the index raises SelectedIndexChanged, which writes the key back into
            ' txtState and changes the labels.
            cmbStates.SelectedIndex = iSel

        End If

    End Sub

    Private Sub txtFirstName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFirstName.TextChanged
        bChange = True
    End Sub

    Private Sub txtLastName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLastName.TextChanged
        bChange = True
    End Sub

    Private Sub txtAddr1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddr1.TextChanged
        bChange = True
    End Sub

    Private Sub txtAddr2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddr2.TextChanged
        bChange = True
    End Sub

    Private Sub txtCity_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCity.TextChanged
        bChange = True
    End Sub

    Private Sub txtState_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtState.TextChanged
        bChange = True
    End Sub

    Private Sub txtPostalCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostalCode.TextChanged
        bChange = True
    End Sub

    ''' <summary>
    ''' Each keystroke rebuilds the text as digits only, with a dash after the 3rd and 6th digit:
    ''' "5551234567" becomes "555-123-4567", which is 12 characters and fills MaxLength exactly.
    ''' </summary>
    Private Sub txtPhone_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPhone.TextChanged
        bChange = True
        Dim iPos As Integer
        Dim strPh As String = Trim(txtPhone.Text)
        Dim iCurPos As Integer = txtPhone.SelectionStart
        Dim strRes As String = ""

        'Remove any embedded "-"
        strPh = Replace(strPh, "-", "")

        For iPos = 1 To Len(strPh)
            If IsNumeric(Mid(strPh, iPos, 1)) Then
                strRes &= Mid(strPh, iPos, 1)
            End If
        Next

        If Len(strRes) > 3 Then
            strRes = Mid(strRes, 1, 3) & "-" & Mid(strRes, 4)
        End If

        If Len(strRes) > 7 Then
            strRes = Mid(strRes, 1, 7) & "-" & Mid(strRes, 8)
        End If

        txtPhone.Text = strRes
        'Maintain the text cursor flow
        If iCurPos = 4 Or iCurPos = 8 Then
            iCurPos += 1
        End If
        txtPhone.SelectionStart = iCurPos

    End Sub
    Private Sub txtEMail_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEMail.TextChanged
        bChange = True
    End Sub

    Private Sub CallCloseForm()
        'Purpose: Close the form normally
        Me.Close()
    End Sub

    Private Sub SurveyorReset()
        'Purpose:  To reset all TextBoxes and pull current values from Database

        dtSurveyor = oIO.SurveyorRead()   'Get the latest data 

        txtLastName.Text = ""     'Reset everything to blank
        txtFirstName.Text = ""
        txtAddr1.Text = ""
        txtAddr2.Text = ""
        txtCity.Text = ""
        txtState.Text = ""
        txtPostalCode.Text = ""
        txtPhone.Text = ""
        txtEMail.Text = ""


        'Check if record exists
        If dtSurveyor Is Nothing Then     'Table not defined
            MsgBox("Error when connecting to data.  Please retry.", MsgBoxStyle.Critical, "Error Connection")
            ' Closing still raises frmSurveyor_Closing, so the connection is closed on this path
            ' too.
            CallCloseForm()    'Close form
            Exit Sub
        End If


        ' The table needs at least one row and only the first is used. Only AddressLine2 is
        ' allowed to be DBNull.
        drSurveyor = dtSurveyor.Rows(0)     'Should only be one record

        ' The ID is kept so SaveRtn writes back to the same record.
        iID = drSurveyor("ID")

        txtLastName.Text = drSurveyor("LastName")
        txtFirstName.Text = drSurveyor("FirstName")
        txtAddr1.Text = drSurveyor("AddressLine1")
        If Not IsDBNull(drSurveyor("AddressLine2")) Then
            txtAddr2.Text = drSurveyor("AddressLine2")
        End If
        txtCity.Text = drSurveyor("City")
        txtState.Text = drSurveyor("State")    'Get text equivalent of State object
        txtPostalCode.Text = drSurveyor("PostalCode")
        txtPhone.Text = drSurveyor("Phone")
        txtEMail.Text = drSurveyor("EMailAddress")

        ' txtState must already hold the saved state, because PopulateStates matches it to pick
        ' the dropdown entry.
        PopulateStates()    'Load the States dropdown
        ' Filling the boxes and setting the dropdown index both raise change events that set
        ' bChange, so it is cleared only after both are done.
        bChange = False     'No changes currently

    End Sub

    Private Sub cmbStates_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbStates.SelectedIndexChanged
        'Purpose: State has been chosen.  Save it.
        'Parameters:  sender(input) - Object
        '             e(input) - Event args

        bChange = True
        Dim bUSA As Boolean
        Dim iIndex As Integer = cmbStates.SelectedIndex
        bUSA = CBool(lstUSA.Items(iIndex))     '1: State, 0: Province

        If bUSA Then
            lblState.Text = "State:"
            lblPostalCode.Text = "Zip Code:"
        Else
            lblState.Text = "Province:"
            lblPostalCode.Text = "Postal Code:"
        End If
        txtState.Text = cmbStates.Items(iIndex)   'Save as text

    End Sub

    Private Sub itmSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmSave.Click
        'Purpose:  Save the surveyor

        SaveRtn()

    End Sub

    Private Function SaveRtn() As Boolean
        'Purpose: Routine to save the record on file.

        drSurveyor("ID") = iID

        drSurveyor("LastName") = txtLastName.Text
        drSurveyor("FirstName") = txtFirstName.Text

        drSurveyor("AddressLine1") = txtAddr1.Text
        drSurveyor("AddressLine2") = txtAddr2.Text
        drSurveyor("City") = txtCity.Text
        drSurveyor("State") = txtState.Text
        drSurveyor("PostalCode") = txtPostalCode.Text
        drSurveyor("Phone") = txtPhone.Text
        drSurveyor("EMailAddress") = txtEMail.Text

        Dim bRes As Boolean     'Return value:  True = Save o.k.; False=failed
        ' An empty string means success. Any other text is an error message to show the user.
        Dim strRes As String = oIO.SurveyorSave(drSurveyor)

        If Len(strRes) = 0 Then    'Save uneventful
            bChange = False
            bRes = True
            ' The reload also clears bChange again after the field changes it makes.
            SurveyorReset()    'Get any new data
        Else    'Error occurred when Saving!
            MsgBox(strRes, MsgBoxStyle.Critical, "Change Notification")
            bRes = False
        End If

        ' False keeps the form open when the save was started from Close.
        Return bRes

    End Function

    Private Sub itmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmClose.Click
        'Purpose:  Close the form.  If changes are made, then give option to save.
        'Parameters:   sender(input) - Object that triggered the event
        '              e(input) - Arguments related to the event


        If bChange Then
            Dim iRes As Integer = MsgBox("Changes have been made.  Do you wish to save them before continuing?", MsgBoxStyle.YesNo, "Change Notification")
            ' Answering No closes the form and drops the changes.
            If iRes = MsgBoxResult.Yes Then
                'Save the row
                If Not SaveRtn() Then
                    Exit Sub       'Errors occurred.  Go back to form.
                End If

            End If
        End If

        CallCloseForm()


    End Sub

    Private Sub itmReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles itmReset.Click
        'Purpose:  Replace all TextBoxes with original values
        SurveyorReset()
    End Sub


    ''' <summary>
    ''' Auto-completes a ComboBox. The text up to the cursor is compared, ignoring case, with each
    ''' item, and the first item that starts with it replaces the text. Example: typing "n" with
    ''' item "NY" gives "NY" with the cursor after "N".
    ''' </summary>
    Private Sub cmbTextChanged(ByVal sender As Object)
        ''Purpose:  Support routine for populating text in a ComboBox

        Dim bFound As Boolean    'Matching found with combination
        Dim cmb As ComboBox = DirectCast(sender, ComboBox)    'Cast over obj
        Dim iSelst As Integer
        Dim iCnt As Integer

        Dim sText As String = cmb.Text
        iSelst = cmb.SelectionStart
        ' A cursor at 0 means nothing has been typed before it, so there is nothing to match.
        If iSelst <> 0 Then  'Change is valid
            bFound = False
            For iCnt = 0 To cmb.Items.Count - 1
                If UCase(Mid(cmb.Items(iCnt), 1, iSelst)) = UCase(Mid(sText, 1, iSelst)) Then
                    ' Setting Text raises TextChanged again, and this routine runs once more with
                    ' the same prefix.
                    cmb.Text = cmb.Items(iCnt)
                    cmb.SelectionStart = iSelst      'Keep the cursor in same place
                    bFound = True
                    Exit For
                End If
            Next

            If Not bFound Then   'No matches found. Delete last char
                ' Removes the character just typed before the cursor. Example: "N" then "Q" with
                ' no item starting "NQ" leaves "N".
                cmb.Text = Mid(sText, 1, iSelst - 1) & Mid(sText, iSelst + 1)
                cmb.SelectionStart = iSelst - 1
            End If
        End If

    End Sub

    Private Sub cmbKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ''Purpose:  Support routine when KeyPress event has been initiated.

        If Asc(e.KeyChar) = 8 Then    'Backspace
            Dim cmb As ComboBox = DirectCast(sender, ComboBox)    'Cast over obj
            Dim iSelst As Integer = cmb.SelectionStart
            ' A backspace at or before the first character selects the first item instead of
            ' leaving a partial entry.
            If iSelst <= 1 Then
                cmb.SelectedIndex = 0
            End If
        End If

    End Sub

    Private Sub cmbStates_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbStates.KeyPress
        'Purpose:  Key was pressed.  On backspace, back out text entirely.
        'Parameters:   sender(input) - Object that triggered the event
        '              e(input) - Arguments related to the event

        cmbKeyPress(sender, e)
    End Sub

    Private Sub cmbStates_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbStates.TextChanged
        'Purpose: Changed text in the ComboBox
        'Parameters;  sender(input) - Object that triggered
        '             e(input) - Event arguments

        cmbTextChanged(sender)      'Call routine to complete the text

    End Sub

    Private Sub frmSurveyor_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'Purpose: Form is closing.  Make sure to cancel connections.

        oIO.CloseConnection()

    End Sub
End Class
