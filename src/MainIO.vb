' Handles all access to a local SQLite database. It opens one shared connection and reuses it,
' together with one shared command object. It reads the surveyor, version and state tables into
' DataTables or a SortedList, and it checks and saves a single surveyor record. Every read and
' save first calls EstablishConnection, which opens the connection only when it is not already
' open, so callers never open it themselves. Each call overwrites the shared command's CommandText
' and Parameters, so queries run one at a time through it. A second connection can be opened to a
' database file at a path the caller gives.
Imports System.Data.SQLite

Partial Public Class MainIO

    'version and license information
    Public Const iTrial As Integer = 60
    Public Const sWebsite As String = "http://www.contoso.example/"
    Private Const sRptExt As String = ".rpt"

    'file names
    Private Const sXML As String = "ForestStats.xml"
    Private Const sExportCSV As String = "ForestStats.csv"
    Private Const sExportTXT As String = "ForestStats.txt"
    Private Const sExecutable As String = "ForestStats.exe"

    'external titles
    Private Const sMainTitle As String = "ForestStats"

    ''' <summary>
    ''' Shared by every method here and kept open between calls until CloseConnection runs, which
    ''' lets EstablishConnection return at once on later calls.
    ''' </summary>
    Private oConn As New SQLiteConnection 'current connection to a database
    ''' <summary>
    ''' Assigned to oConn only by EstablishConnection, and only while the connection is closed.
    ''' </summary>
    Private Const sConnect As String = "URI=file:ForestStats.db"
    ''' <summary>
    ''' Names the same file that sConnect opens.
    ''' </summary>
    Private Const sDatabase As String = "ForestStats.db"
    ''' <summary>
    ''' Reused by every query and by SurveyorSave, so the CommandText and Parameters from the
    ''' previous call stay on it until they are replaced or cleared.
    ''' </summary>
    Private oCmd As New SQLiteCommand   'generic command object
    Private oRemoteConn As New SQLiteConnection
    ''' <summary>
    ''' Only a prefix: EstablishRemoteConnection appends the caller's path, so 'C:\Data\Other.db'
    ''' becomes 'URI=file:C:\Data\Other.db'.
    ''' </summary>
    Private Const sRemoteConnect As String = "URI=file:"

    'error handler
    Private Const sErrorStatement As String = "Error during save: "

    Public Const sChangeNotificationTitle As String = "Change Notification"
    Public Const sChangeNotificationMessage As String = "Changes have been made.  Do you wish to save them before continuing?"

    Public Const sDeleteNotificationTitle As String = "Delete Notification"
    Public Const sDeleteNotificationMessage As String = "Do you wish delete all information related to this record?"

    Public Const sVersion As String = "1.000"

    Public Const sConnectionErrorTitle As String = "Error Connection"
    Public Const sConnectionErrorMessage As String = "Error when connecting to data.  Please retry."

    Public Const sLicense As String = "While Contoso Software make every effort to deliver high quality products, we do not " &
        "guarantee that our products are free from defects. Our software is provided 'as is,' and you use the software " &
        "at your own risk." & vbCrLf & vbCrLf &
        "We make no warranties as to performance, merchantability, fitness for a particular purpose, or any other " &
        "warranties whether expressed or implied." & vbCrLf & vbCrLf &
        "No oral or written communication from or information provided by Contoso Software shall create a warranty." & vbCrLf & vbCrLf &
        "Under no circumstances shall Contoso Software be liable for direct, indirect, special, incidental, or consequential damages " &
        "resulting from the use, misuse, or inability to use this software, even if Contoso Software has been advised of the possibility " &
        "of such damages." & vbCrLf & vbCrLf &
        "These exclusions and limitations may not apply in all jurisdictions. You may have additional " &
        "rights and some of these limitations may not apply to you."

    ''' <summary>
    ''' Returns True when the shared connection is open, whether it was already open or opens now.
    ''' Any exception from opening is swallowed and reported only as False, so callers get no detail
    ''' about the failure.
    ''' </summary>
    Public Function EstablishConnection() As Boolean

        Dim bReturnValue As Boolean

        'check to see if connection already open
        If oConn.State = ConnectionState.Open Then
            ' An open connection is reused as it is, and its connection string is not compared
            ' with sConnect.
            bReturnValue = True
        Else

            'make the connection
            Try
                oConn.ConnectionString = sConnect
                oConn.Open()
                bReturnValue = True
            Catch ex As Exception
                bReturnValue = False
            End Try

        End If

        Return bReturnValue

    End Function

    ''' <summary>
    ''' Any exception from Close is ignored, so this returns normally whether the connection was
    ''' open or not.
    ''' </summary>
    Public Sub CloseConnection()
        'close connection
        Try
            oConn.Close()
        Catch ex As Exception

        End Try
        Return
    End Sub


    ''' <summary>
    ''' Works like EstablishConnection but on a separate connection whose file comes from sLocation.
    ''' If that connection is already open, sLocation is ignored and the earlier file stays
    ''' connected.
    ''' </summary>
    Public Function EstablishRemoteConnection(sLocation As String) As Boolean

        Dim bReturnValue As Boolean

        'check to see if connection already open
        If oRemoteConn.State = ConnectionState.Open Then
            bReturnValue = True
        Else

            'make the connection
            Try
                oRemoteConn.ConnectionString = sRemoteConnect & sLocation
                oRemoteConn.Open()
                bReturnValue = True
            Catch ex As Exception
                bReturnValue = False
            End Try

        End If

        Return bReturnValue

    End Function


    ''' <summary>
    ''' Unlike CloseConnection, this does not catch exceptions from Close, so they reach the caller.
    ''' </summary>
    Public Sub CloseRemoteConnection()

        oRemoteConn.Close()

    End Sub

    ''' <summary>
    ''' Returns a DataTable with the ten surveyor columns, or Nothing when the connection cannot be
    ''' opened. An empty Surveyor table still yields one row with ID 0 and empty strings, so a
    ''' connected caller always gets a row to bind and edit. SurveyorSave treats that ID 0 as a new
    ''' record.
    ''' </summary>
    Public Function SurveyorRead() As DataTable
        'read all the surveyor information
        Dim oDT As New DataTable
        Dim dr As DataRow
        Dim oData As SQLiteDataReader
        'create table
        oDT.Columns.Add("ID", Type.GetType("System.Int32"))
        oDT.Columns.Add("LastName", Type.GetType("System.String"))
        oDT.Columns.Add("FirstName", Type.GetType("System.String"))
        oDT.Columns.Add("AddressLine1", Type.GetType("System.String"))
        oDT.Columns.Add("AddressLine2", Type.GetType("System.String"))
        oDT.Columns.Add("City", Type.GetType("System.String"))
        oDT.Columns.Add("State", Type.GetType("System.String"))
        oDT.Columns.Add("PostalCode", Type.GetType("System.String"))
        oDT.Columns.Add("Phone", Type.GetType("System.String"))
        oDT.Columns.Add("EMailAddress", Type.GetType("System.String"))
        'make connection
        If EstablishConnection() = True Then
            'read table
            oCmd.Connection = oConn
            ' Ordering by 1 sorts on the first column of the result set.
            oCmd.CommandText = "select * from Surveyor order by 1"
            oData = oCmd.ExecuteReader
            'get the rows
            Using (oData)
                If oData.HasRows = True Then
                    'row present - read data
                    Do While oData.Read
                        'put together row
                        dr = oDT.NewRow
                        ' A row whose ID is not numeric is still added, but it is blanked to the
                        ' same ID 0 placeholder values instead of copying its fields.
                        If IsNumeric(oData.Item("ID")) = True Then
                            dr.Item("ID") = oData.Item("ID")
                            dr.Item("LastName") = oData.Item("LastName")
                            dr.Item("FirstName") = oData.Item("FirstName")
                            dr.Item("AddressLine1") = oData.Item("AddressLine1")
                            dr.Item("AddressLine2") = oData.Item("AddressLine2")
                            dr.Item("City") = oData.Item("City")
                            dr.Item("State") = oData.Item("State")
                            dr.Item("PostalCode") = oData.Item("PostalCode")
                            dr.Item("Phone") = oData.Item("Phone")
                            dr.Item("EMailAddress") = oData.Item("EMailAddress")
                        Else
                            dr.Item("ID") = 0
                            dr.Item("LastName") = ""
                            dr.Item("FirstName") = ""
                            dr.Item("AddressLine1") = ""
                            dr.Item("AddressLine2") = ""
                            dr.Item("City") = ""
                            dr.Item("State") = ""
                            dr.Item("PostalCode") = ""
                            dr.Item("Phone") = ""
                            dr.Item("EMailAddress") = ""
                        End If
                        oDT.Rows.Add(dr)
                    Loop
                Else
                    'no data
                    dr = oDT.NewRow
                    dr.Item("ID") = 0
                    dr.Item("LastName") = ""
                    dr.Item("FirstName") = ""
                    dr.Item("AddressLine1") = ""
                    dr.Item("AddressLine2") = ""
                    dr.Item("City") = ""
                    dr.Item("State") = ""
                    dr.Item("PostalCode") = ""
                    dr.Item("Phone") = ""
                    dr.Item("EMailAddress") = ""
                    oDT.Rows.Add(dr)
                End If
            End Using
            'close the reader
            oData.Close()
            Return oDT
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns the State of the first row after sorting by State, which is the lowest State value
    ''' in the database's ordering. It returns an empty string when the table is empty or the
    ''' connection fails.
    ''' </summary>
    Public Function SurveyorState() As String
        'read the surveyor's state
        Dim oData As SQLiteDataReader
        'make connection
        If EstablishConnection() = True Then
            'read table
            oCmd.Connection = oConn
            oCmd.CommandText = "select State from Surveyor order by 1"
            oData = oCmd.ExecuteReader
            'get the rows
            Using (oData)
                If oData.Read = True Then
                    SurveyorState = oData.Item("State")
                Else
                    SurveyorState = ""
                End If
            End Using
            'close the reader
            oData.Close()
        Else
            SurveyorState = ""
        End If
    End Function

    ''' <summary>
    ''' Checks the row field by field and stops at the first failure, returning sErrorStatement
    ''' followed by a reason. Only when every check passes does it insert or update, and an empty
    ''' string means success. Runtime errors jump to Err_Trap, whose message carries Err.Erl, the
    ''' last numeric line label reached; for example, 440 means ExecuteNonQuery failed.
    ''' </summary>
    Public Function SurveyorSave(ByVal drSurveyor As DataRow) As String
        'return values:   sReturnValue -> "" then good save, otherwise bad save and sReturnValue is reason
        Dim sReturnValue As String
        Dim bIsUSA As Boolean
        Dim iPosition As Integer
        On Error GoTo Err_Trap
        sReturnValue = ""
        'verify values
100:
110:
200:    If Len(Trim(drSurveyor.Item("LastName"))) = 0 Then
            sReturnValue = sErrorStatement & "Please verify last name is entered"
            GoTo Exit_Save
        End If
210:    If Len(Trim(drSurveyor.Item("FirstName"))) = 0 Then
            sReturnValue = sErrorStatement & "Please verify fist name is entered"
            GoTo Exit_Save
        End If
220:    If Len(Trim(drSurveyor.Item("AddressLine1"))) = 0 Then
            sReturnValue = sErrorStatement & "Please verify first line of address is entered"
            GoTo Exit_Save
        End If
230:    If Len(Trim(drSurveyor.Item("City"))) = 0 Then
            sReturnValue = sErrorStatement & "Please verify city is entered"
            GoTo Exit_Save
        End If
240:    If Len(Trim(drSurveyor.Item("State"))) <> 2 Then
            ' Reached when the trimmed State is not exactly two characters long, for example
            ' 'Ohio' or 'O'.
            sReturnValue = sErrorStatement & "Please verify state is entered"
            GoTo Exit_Save
        End If
250:    bIsUSA = StatesCheckUSA(Trim(drSurveyor.Item("State")))
260:    If bIsUSA = True Then
            ' A True result from StatesCheckUSA selects the five-character or ten-character postal
            ' rules below. Any other result goes to the seven-character pattern in the Else
            ' branch.
            If Len(Trim(drSurveyor.Item("PostalCode"))) = 5 Then
                ' IsNumeric tests whether the text parses as a number, so a five-character value
                ' such as '1.5e3' passes here as well as '12345'.
                If IsNumeric(Trim(drSurveyor.Item("PostalCode"))) = False Then
                    sReturnValue = sErrorStatement & "Please verify postal code is entered correctly"
                    GoTo Exit_Save
                End If
            ElseIf Len(Trim(drSurveyor.Item("PostalCode"))) = 10 Then
                Dim sPostal As String
                Dim sDash As String
                Dim sPostal4 As String
                ' Splits a ten-character value by position: '12345-6789' gives '12345', '-' and
                ' '6789'. The middle part must be a dash and both outer parts must be numeric for
                ' the save to go on.
                sPostal = Mid(Trim(drSurveyor.Item("PostalCode")), 1, 5)
                sDash = Mid(Trim(drSurveyor.Item("PostalCode")), 6, 1)
                sPostal4 = Mid(Trim(drSurveyor.Item("PostalCode")), 7, 4)
                If StrComp(sDash, "-") <> 0 Or IsNumeric(sPostal) = False Or IsNumeric(sPostal4) = False Then
                    sReturnValue = sErrorStatement & "Please verify postal code is entered correctly"
                    GoTo Exit_Save
                End If
            Else
                ' Any length other than 5 or 10 after trimming fails here, for example '1234' or
                ' '123456789'.
                sReturnValue = sErrorStatement & "Please verify zip or postal codes is entered"
                GoTo Exit_Save
            End If
        Else
            ' Writes the trimmed, upper-cased code back into the caller's DataRow, so the row
            ' changes even if a later check fails. This normalised value is what gets saved.
            drSurveyor.Item("PostalCode") = Trim(UCase(drSurveyor.Item("PostalCode")))
            'check if canadian postal code
            sReturnValue = sErrorStatement & "Please verify zip or postal codes is entered"
            ' The failure message set just above is cleared only when the value matches the
            ' pattern: seven characters with exactly one space, at position 4. For example, 'K1A
            ' 0B1' passes, while 'K1A0B1' (six characters) and 'K1 A0B1' (space at position 3)
            ' keep the error.
            If Len(drSurveyor.Item("PostalCode")) = 7 Then
                iPosition = InStr(Trim(drSurveyor.Item("PostalCode")), " ")
                If iPosition = 4 Then
                    iPosition = InStrRev(Trim(drSurveyor.Item("PostalCode")), " ")
                    If iPosition = 4 Then
                        ' Position 4 holds the space and is not tested again. IsNumeric on a
                        ' single character is True for a digit, so the other six positions must
                        ' alternate non-digit and digit; '11A 0B1' fails on its first character.
                        If IsNumeric(Mid(drSurveyor.Item("PostalCode"), 1, 1)) = False And _
                            IsNumeric(Mid(drSurveyor.Item("PostalCode"), 2, 1)) = True And _
                            IsNumeric(Mid(drSurveyor.Item("PostalCode"), 3, 1)) = False And _
                            IsNumeric(Mid(drSurveyor.Item("PostalCode"), 5, 1)) = True And _
                            IsNumeric(Mid(drSurveyor.Item("PostalCode"), 6, 1)) = False And _
                            IsNumeric(Mid(drSurveyor.Item("PostalCode"), 7, 1)) = True Then
                            sReturnValue = ""
                        End If
                    End If
                End If
            End If
            ' A message still set at this point means the pattern did not match, so the save stops
            ' before the phone and e-mail checks.
            If Len(sReturnValue) <> 0 Then
                GoTo Exit_Save
            End If
        End If
270:    If Len(Trim(drSurveyor.Item("Phone"))) = 0 Then
            sReturnValue = sErrorStatement & "Please verify phone number is entered"
            GoTo Exit_Save
        End If
280:    If Len(Trim(drSurveyor.Item("EMailAddress"))) = 0 Then
            sReturnValue = sErrorStatement & "Please verify e-mail is entered"
            GoTo Exit_Save
        End If
290:    If InStr(drSurveyor.Item("EMailAddress"), "@") = 0 Then
            ' Only the presence of an '@' somewhere in the value is tested, so 'a@' passes.
            sReturnValue = sErrorStatement & "Please verify e-mail is entered correctly"
            GoTo Exit_Save
        End If
300:
400:    If Len(Trim(sReturnValue)) = 0 Then
            'make connection
            If EstablishConnection() = False Then
                ' All checks have passed by this point, so a failed connection is the only error
                ' left before the write.
                sReturnValue = sErrorStatement & "Connection could not be established"
                GoTo Exit_Save
            End If
410:        oCmd.Connection = oConn
            ' Removes any parameters left on the shared command before binding this row's values.
            oCmd.Parameters.Clear()
            oCmd.Parameters.AddWithValue("@LastName", drSurveyor.Item("LastName"))
            oCmd.Parameters.AddWithValue("@FirstName", drSurveyor.Item("FirstName"))
            oCmd.Parameters.AddWithValue("@AddressLine1", drSurveyor.Item("AddressLine1"))
            oCmd.Parameters.AddWithValue("@AddressLine2", drSurveyor.Item("AddressLine2"))
            oCmd.Parameters.AddWithValue("@City", drSurveyor.Item("City"))
            oCmd.Parameters.AddWithValue("@State", drSurveyor.Item("State"))
            oCmd.Parameters.AddWithValue("@PostalCode", drSurveyor.Item("PostalCode"))
            oCmd.Parameters.AddWithValue("@Phone", drSurveyor.Item("Phone"))
            oCmd.Parameters.AddWithValue("@EMailAddress", drSurveyor.Item("EMailAddress"))
420:        If drSurveyor.Item("ID") = 0 Then
                ' An ID of 0 marks a new surveyor, such as the placeholder from SurveyorRead. The
                ' insert writes the literal ID 1 instead of a bound value, so no @ID parameter is
                ' added on this path.
                oCmd.CommandText = "insert into Surveyor" & _
                                            " (ID," & _
                                            "LastName," & _
                                            "FirstName," & _
                                            "AddressLine1," & _
                                            "AddressLine2," & _
                                            "City," & _
                                            "State," & _
                                            "PostalCode," & _
                                            "Phone," & _
                                            "EMailAddress)" & _
                                            " values (1," & _
                                            "@LastName," & _
                                            "@FirstName," & _
                                            "@AddressLine1," & _
                                            "@AddressLine2," & _
                                            "@City," & _
                                            "@State," & _
                                            "@PostalCode," & _
                                            "@Phone," & _
                                            "@EMailAddress);"
            Else
430:            oCmd.Parameters.AddWithValue("@ID", drSurveyor.Item("ID"))
                ' @ID is bound only on the update path, and every field of the row with that ID is
                ' replaced. The affected-row count from ExecuteNonQuery is not checked, so an ID
                ' with no matching row still returns an empty string.
                oCmd.CommandText = "update Surveyor" & _
                                                    " set LastName = @LastName" & _
                                                    ", FirstName = @FirstName" & _
                                                    ", AddressLine1 = @AddressLine1" & _
                                                    ", AddressLine2 = @AddressLine2" & _
                                                    ", City = @City" & _
                                                    ", State = @State" & _
                                                    ", PostalCode = @PostalCode" & _
                                                    ", Phone = @Phone" & _
                                                    ", EMailAddress = @EMailAddress" & _
                                                    "  where ID = @ID"
            End If
440:        oCmd.ExecuteNonQuery()
            ' Leaves the shared command with no parameters for the next caller. This step is
            ' skipped when ExecuteNonQuery raises, because control jumps straight to Err_Trap.
            oCmd.Parameters.Clear()
        End If
' Every failed check jumps here with its message already set, skipping the write.
Exit_Save:
999:    Return sReturnValue
        'error
Err_Trap:
        ' Err.Erl is the most recent numbered label passed before the error; for example, a
        ' failure inside the StatesCheckUSA call gives 'Internal Error (250): ' followed by the
        ' description.
        Return "Internal Error (" & Err.Erl & "): " & Err.Description
    End Function

    ''' <summary>
    ''' Sorts Version rows in descending order by the first column. An empty table still yields one
    ''' row of empty strings, and a failed connection returns Nothing.
    ''' </summary>
    Public Function VersionRead() As DataTable
        'read all the version information
        Dim oDT As New DataTable
        Dim dr As DataRow
        Dim oData As SQLiteDataReader
        'create table
        oDT.Columns.Add("Version", Type.GetType("System.String"))
        oDT.Columns.Add("Updated", Type.GetType("System.String"))
        'make connection
        If EstablishConnection() = True Then
            'read table
            oCmd.Connection = oConn
            oCmd.CommandText = "select * from Version order by 1 desc"
            oData = oCmd.ExecuteReader
            'get the rows
            Using (oData)
                If oData.HasRows = True Then
                    'row present - read data
                    Do While oData.Read
                        'put together row
                        dr = oDT.NewRow
                        dr.Item("Version") = oData.Item("Version")
                        dr.Item("Updated") = oData.Item("Updated")
                        oDT.Rows.Add(dr)
                    Loop
                Else
                    'no data
                    dr = oDT.NewRow
                    dr.Item("Version") = ""
                    dr.Item("Updated") = ""
                    oDT.Rows.Add(dr)
                End If
            End Using
            'close the reader
            oData.Close()
            Return oDT
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Unlike the other readers, an empty States table yields an empty DataTable with no
    ''' placeholder row. A failed connection still returns Nothing.
    ''' </summary>
    Public Function StatesRead() As DataTable
        'read all the states information
        Dim oDT As New DataTable
        Dim dr As DataRow
        Dim oData As SQLiteDataReader
        'create table
        oDT.Columns.Add("Abbreviation", Type.GetType("System.String"))
        oDT.Columns.Add("Name", Type.GetType("System.String"))
        oDT.Columns.Add("USA", Type.GetType("System.Boolean"))
        'make connection
        If EstablishConnection() = True Then
            'read table
            oCmd.Connection = oConn
            ' Sorts by USA descending and then by Name, so with 0 and 1 values the rows marked 1
            ' come first, each group in Name order.
            oCmd.CommandText = "select * from States order by USA desc, Name"
            oData = oCmd.ExecuteReader
            'get the rows
            If oData.HasRows = True Then
                'row present - read data
                Do While oData.Read
                    'put together row
                    dr = oDT.NewRow
                    dr.Item("Abbreviation") = oData.Item("Abbreviation")
                    dr.Item("Name") = oData.Item("Name")
                    ' Only a stored 0 maps to False, and any other value maps to True.
                    If oData.Item("USA") = 0 Then
                        dr.Item("USA") = False
                    Else
                        dr.Item("USA") = True
                    End If
                    oDT.Rows.Add(dr)
                Loop
            End If
            'return dataset
            StatesRead = oDT
            'close the reader
            oData.Close()
        Else
            StatesRead = Nothing
        End If
    End Function

    ''' <summary>
    ''' Maps each Abbreviation to its USA value as read from the database, without converting it to
    ''' Boolean. An Abbreviation that appears twice makes SortedList.Add throw, and nothing here
    ''' catches it. A failed connection returns an empty list rather than Nothing.
    ''' </summary>
    Public Function StatesList() As SortedList
        'read the states list
        Dim slState As New SortedList
        Dim oData As SQLiteDataReader
        'make connection
        If EstablishConnection() = True Then
            'read table
            oCmd.Connection = oConn
            ' SortedList keeps its keys in its own sorted order, so this ORDER BY does not change
            ' the order of the result.
            oCmd.CommandText = "select * from States order by Abbreviation, USA"
            oData = oCmd.ExecuteReader
            'get the rows
            Using (oData)
                Do While oData.Read
                    slState.Add(oData.Item("Abbreviation"), oData.Item("USA"))
                Loop
            End Using
            'close reader
            oData.Close()
        End If
        'return values
        StatesList = slState
    End Function

End Class
