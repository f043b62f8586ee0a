Imports System.Data.SQLite

Partial Public Class MainIO

    ''' <summary>
    ''' Builds a table with fixed column types and copies every LandOwners row into it. It returns
    ''' Nothing when EstablishConnection fails. It returns an empty table when there are no owners.
    ''' "order by 1" sorts on the table's first column.
    ''' </summary>
    Public Function LandOwnersRead() As DataTable

        Dim drRow As DataRow
        Dim dt As New DataTable
        Dim dr As SQLiteDataReader

        dt.Columns.Add("Name", Type.GetType("System.String"))
        dt.Columns.Add("AddressLine1", Type.GetType("System.String"))
        dt.Columns.Add("AddressLine2", Type.GetType("System.String"))
        dt.Columns.Add("City", Type.GetType("System.String"))
        dt.Columns.Add("State", Type.GetType("System.String"))
        dt.Columns.Add("PostalCode", Type.GetType("System.String"))
        dt.Columns.Add("Phone", Type.GetType("System.String"))
        dt.Columns.Add("EMailAddress", Type.GetType("System.String"))
        dt.Columns.Add("Created", Type.GetType("System.DateTime"))
        dt.Columns.Add("LastUpdate", Type.GetType("System.DateTime"))

        If EstablishConnection() = True Then
            oCmd.Connection = oConn
            ' The reader runs on the shared oCmd, so whatever CommandText and Connection a
            ' previous method left there are overwritten here.
            oCmd.CommandText = "select * from LandOwners order by 1"
            dr = oCmd.ExecuteReader
            If dr.HasRows Then
                Do While dr.Read
                    drRow = dt.NewRow
                    drRow("Name") = dr.Item("Name")
                    drRow("AddressLine1") = dr.Item("AddressLine1")
                    drRow("AddressLine2") = dr.Item("AddressLine2")
                    drRow("City") = dr.Item("City")
                    drRow("State") = dr.Item("State")
                    drRow("PostalCode") = dr.Item("PostalCode")
                    drRow("Phone") = dr.Item("Phone")
                    drRow("EMailAddress") = dr.Item("EMailAddress")
                    drRow("Created") = dr.Item("Created")
                    drRow("LastUpdate") = dr.Item("LastUpdate")
                    dt.Rows.Add(drRow)
                Loop
            End If
            ' The return value is assigned before the reader is closed, so the returned table
            ' already holds all rows copied while reading.
            LandOwnersRead = dt
            dr.Close()
        Else
            LandOwnersRead = Nothing
        End If

    End Function

    ''' <summary>
    ''' Same column layout and copy loop as LandOwnersRead, but sSearch is placed as-is after
    ''' "where". The caller must pass a complete SQLite condition with any text literals already
    ''' quoted, such as City = 'Ames'. An empty sSearch leaves "where order by 1", and with no error
    ''' handler the failure reaches the caller.
    ''' </summary>
    Public Function LandOwnersSearch(ByVal sSearch As String) As DataTable

        Dim drRow As DataRow
        Dim dt As New DataTable
        Dim dr As SQLiteDataReader

        dt.Columns.Add("Name", Type.GetType("System.String"))
        dt.Columns.Add("AddressLine1", Type.GetType("System.String"))
        dt.Columns.Add("AddressLine2", Type.GetType("System.String"))
        dt.Columns.Add("City", Type.GetType("System.String"))
        dt.Columns.Add("State", Type.GetType("System.String"))
        dt.Columns.Add("PostalCode", Type.GetType("System.String"))
        dt.Columns.Add("Phone", Type.GetType("System.String"))
        dt.Columns.Add("EMailAddress", Type.GetType("System.String"))
        dt.Columns.Add("Created", Type.GetType("System.DateTime"))
        dt.Columns.Add("LastUpdate", Type.GetType("System.DateTime"))

        If EstablishConnection() = True Then
            oCmd.Connection = oConn
            ' The condition is not bracketed, so an "or" inside sSearch is still followed directly
            ' by the order clause, which stays valid SQL.
            oCmd.CommandText = "select * from LandOwners where " & sSearch & " order by 1"
            dr = oCmd.ExecuteReader
            If dr.HasRows Then
                Do While dr.Read
                    drRow = dt.NewRow
                    drRow("Name") = dr.Item("Name")
                    drRow("AddressLine1") = dr.Item("AddressLine1")
                    drRow("AddressLine2") = dr.Item("AddressLine2")
                    drRow("City") = dr.Item("City")
                    drRow("State") = dr.Item("State")
                    drRow("PostalCode") = dr.Item("PostalCode")
                    drRow("Phone") = dr.Item("Phone")
                    drRow("EMailAddress") = dr.Item("EMailAddress")
                    drRow("Created") = dr.Item("Created")
                    drRow("LastUpdate") = dr.Item("LastUpdate")
                    dt.Rows.Add(drRow)
                Loop
            End If
            LandOwnersSearch = dt
            dr.Close()
        Else
            LandOwnersSearch = Nothing
        End If

    End Function

    ''' <summary>
    ''' Deletes one owner, matched by its Created text from dtCreated.ToString(), then removes
    ''' everything under it through LandOwnersSubDelete. It returns "" on success or a message on
    ''' failure. The match only works when the stored Created text has the same current-culture
    ''' format that ToString produces.
    ''' </summary>
    Public Function LandOwnersDelete(ByVal dtCreated As Date) As String

        On Error GoTo ErrorHandler

100:
110:    Dim sError As String = ""

200:    If EstablishConnection() = False Then
            sError = "Error during save: Connection could not be established"
            GoTo EndProcessing
        End If

210:    oCmd.Connection = oConn
220:    oCmd.CommandText = "delete from LandOwners where Created = '" & dtCreated.ToString() & "'"
230:    oCmd.ExecuteNonQuery()

300:    LandOwnersSubDelete(dtCreated)

EndProcessing:
999:
        ' Reached on success with sError still "", and on a failed connection with the message set
        ' above.
        LandOwnersDelete = sError
        Exit Function

ErrorHandler:
        ' Any runtime error from the delete or the cascade lands here with a fixed message and no
        ' detail.
        LandOwnersDelete = "Error during save: Please retry."
        Exit Function

    End Function

    ''' <summary>
    ''' Walks the hierarchy top-down: properties of the owner, then the stands of each property,
    ''' plots of each stand and trees of each plot. Each child level is found by the parent row's
    ''' Created. Rows are deleted bottom-up, so a parent goes only after its children. Each Read
    ''' returns a filled in-memory table, so deleting rows does not disturb the loops. PlotsDelete
    ''' also calls TreesDelete for the same key, so trees are removed before it and the second
    ''' delete finds none.
    ''' </summary>
    Private Sub LandOwnersSubDelete(ByVal dtCreated As Date)

        ' Any error jumps to the exit without a report. Rows already deleted stay deleted, and the
        ' rest of the cascade is skipped.
        On Error GoTo ErrorHandler

        Dim dtProperties As New DataTable
        Dim dtStands As New DataTable
        Dim dtPlots As New DataTable
        Dim dtTrees As DataTable
        Dim drProperties As DataRow
        Dim drStands As DataRow
        Dim drPlots As DataRow
        Dim drTrees As DataRow

        dtTrees = New DataTable

100:    dtProperties = PropertiesRead(dtCreated)
110:    For Each drProperties In dtProperties.Rows
200:        dtStands = StandsRead(drProperties.Item("Created"))
210:        For Each drStands In dtStands.Rows
300:            dtPlots = PlotsRead(drStands.Item("Created"))
310:            For Each drPlots In dtPlots.Rows
400:                dtTrees = TreesRead(drPlots.Item("Created"))
410:                For Each drTrees In dtTrees.Rows
500:                    TreesDelete(drTrees("Created"))
                    Next
510:                PlotsDelete(drPlots.Item("Created"))
                Next
520:            StandsDelete(drStands.Item("Created"))
            Next
530:        PropertiesDelete(drProperties.Item("Created"))
        Next

ErrorHandler:
999:
        Exit Sub

    End Sub

    ''' <summary>
    ''' Validates an owner row, then inserts or updates it. The string returned is a message
    ''' starting with "Error" or "Internal Error" on failure. On success it is the row's Created
    ''' value as text, so callers must tell the two apart by content, not by emptiness. Checks run
    ''' in order and the first failure wins. A validation failure jumps past the quote doubling and
    ''' the database work.
    ''' </summary>
    Public Function LandOwnersSave(ByVal drLandOwners As DataRow) As String

        On Error GoTo ErrorHandler

100:
110:
        Dim nPos As Integer
        Dim bUSA As Boolean
        Dim sPostal As String
        Dim sDash As String
        Dim sPostal4 As String
        Dim sPostalCode As String
        Dim sError As String = ""
        Dim dtNow As DateTime

200:    If Len(Trim(drLandOwners("Name"))) = 0 Then
            sError = "Error during save: Please verify name is entered"
            GoTo EndProcessing
        End If

210:    If Len(Trim(drLandOwners("AddressLine1"))) = 0 Then
            sError = "Error during save: Please verify first line of address is entered"
            GoTo EndProcessing
        End If

220:    If Len(Trim(drLandOwners("City"))) = 0 Then
            sError = "Error during save: Please verify city is entered"
            GoTo EndProcessing
        End If

230:    If Len(Trim(drLandOwners("State"))) <> 2 Then
            sError = "Error during save: Please verify state is entered"
            GoTo EndProcessing
        End If

240:    bUSA = StatesCheckUSA(Trim(drLandOwners("State")))

250:    If bUSA = True Then
            ' For US states, the postal code is either 5 numeric characters or 10 characters in
            ' the form 12345-6789. For the 10-character form, Mid gives "12345", "-" and "6789",
            ' and each part is checked. Any other length goes to InvalidPostalCode.
            If Len(Trim(drLandOwners("PostalCode"))) = 5 Then
                If IsNumeric(Trim(drLandOwners("PostalCode"))) = True Then
                    GoTo Skip1
                Else
                    sError = "Error during save: Please verify postal code is entered correctly"
                    GoTo EndProcessing
                End If
            ElseIf Len(Trim(drLandOwners("PostalCode"))) = 10 Then
                sPostal = Mid(Trim(drLandOwners("PostalCode")), 1, 5)
                sDash = Mid(Trim(drLandOwners("PostalCode")), 6, 1)
                sPostal4 = Mid(Trim(drLandOwners("PostalCode")), 7, 4)
                If sDash <> "-" Or IsNumeric(sPostal) = False Or IsNumeric(sPostal4) = False Then
                    sError = "Error during save: Please verify postal code is entered correctly"
                    GoTo EndProcessing
                Else
                    GoTo Skip1
                End If
            Else
                GoTo InvalidPostalCode
            End If
        End If

        ' Only non-US states reach here, because every US branch has already jumped away. The code
        ' is upper-cased and trimmed back into the row before the pattern check.
        drLandOwners("PostalCode") = Trim(UCase(drLandOwners("PostalCode")))
        If Len(drLandOwners("PostalCode")) = 7 Then
            sPostalCode = Trim(drLandOwners("PostalCode"))
            ' The first and last space both at position 4 means exactly one space, in the middle
            ' of the 7 characters.
            nPos = InStr(sPostalCode, " ")
            If nPos = 4 Then
                nPos = InStrRev(sPostalCode, " ")
                If nPos = 4 Then
                    ' The six other positions must alternate non-digit and digit, as in A1B 2C3.
                    ' Any other 7-character code, or any other length, falls through to
                    ' InvalidPostalCode.
                    If IsNumeric(Mid(drLandOwners("PostalCode"), 1, 1)) = False And IsNumeric(Mid(drLandOwners("PostalCode"), 2, 1)) = True And IsNumeric(Mid(drLandOwners("PostalCode"), 3, 1)) = False And IsNumeric(Mid(drLandOwners("PostalCode"), 5, 1)) = True And IsNumeric(Mid(drLandOwners("PostalCode"), 6, 1)) = False And IsNumeric(Mid(drLandOwners("PostalCode"), 7, 1)) = True Then
                        GoTo Skip1
                    End If
                End If
            End If
        End If

InvalidPostalCode:
        sError = "Error during save: Please verify zip or postal codes is entered"
        GoTo EndProcessing

' Every accepted postal code path ends here.
Skip1:
260:    If Len(Trim(drLandOwners("Phone"))) = 0 Then
            sError = "Error during save: Please verify phone number is entered"
            GoTo EndProcessing
        End If

270:    If Len(Trim(drLandOwners("EMailAddress"))) > 0 Then
            ' A blank e-mail address is allowed; a non-blank one only needs to contain "@".
            If InStr(drLandOwners("EMailAddress"), "@") = 0 Then
                sError = "Error during save: Please verify e-mail is entered correctly"
                GoTo EndProcessing
            End If
        End If

300:    drLandOwners("Name") = Replace(drLandOwners("Name"), "'", "''")
        ' Doubling each single quote lets the text sit inside the quoted literals of the insert or
        ' update statements. The caller's row keeps the doubled text after the call.
        drLandOwners("AddressLine1") = Replace(drLandOwners("AddressLine1"), "'", "''")
        drLandOwners("AddressLine2") = Replace(drLandOwners("AddressLine2"), "'", "''")
        drLandOwners("City") = Replace(drLandOwners("City"), "'", "''")
        drLandOwners("State") = Replace(drLandOwners("State"), "'", "''")
        drLandOwners("PostalCode") = Replace(drLandOwners("PostalCode"), "'", "''")
        drLandOwners("Phone") = Replace(drLandOwners("Phone"), "'", "''")
        drLandOwners("EMailAddress") = Replace(drLandOwners("EMailAddress"), "'", "''")

' Reached both after validation passes and after a failure; the database step runs only when
' sError is still empty.
EndProcessing:

400:    If Len(Trim(sError)) = 0 Then

            ' A failed connection skips the command and returns this message.
            If EstablishConnection() = False Then
                sError = "Error during save: Connection could not be established"
                GoTo Length_Exit
            End If

410:        oCmd.Connection = oConn

420:        If DateDiff(DateInterval.Day, New Date(1900, 1, 1), drLandOwners("Created")) < 1 Then
                ' A Created on or before 1/1/1900 gives a DateDiff below 1 and marks a new owner.
                ' For example, 1/1/1900 gives 0 and inserts, while 1/2/1900 gives 1 and updates.
                ' dtNow is read once so Created and LastUpdate get the same moment.
                dtNow = Now
                oCmd.CommandText = "insert into LandOwners (Name,AddressLine1,AddressLine2,City,State,PostalCode,Phone,EMailAddress,Created,LastUpdate) " & _
                                    "values ('" & drLandOwners("Name") & "'" & "," & _
                                                  "'" & drLandOwners("AddressLine1") & "'" & "," & _
                                                  "'" & drLandOwners("AddressLine2") & "'" & "," & _
                                                  "'" & drLandOwners("City") & "'" & "," & _
                                                  "'" & drLandOwners("State") & "'" & "," & _
                                                  "'" & drLandOwners("PostalCode") & "'" & "," & _
                                                  "'" & drLandOwners("Phone") & "'" & "," & _
                                                  "'" & drLandOwners("EMailAddress") & "'" & "," & _
                                                  "'" & dtNow & "'" & "," & _
                                                  "'" & dtNow & "'" & ")"
                ' The new Created text is returned, so the caller learns the key the row was
                ' stored under.
                sError = dtNow.ToString
430:
            Else
                ' The update finds the owner by the exact Created text, and only LastUpdate takes
                ' the current time; Created is never changed.
                oCmd.CommandText = "update LandOwners set Name = '" & drLandOwners("Name") & "', " & _
                                                                  "AddressLine1 = '" & drLandOwners("AddressLine1") & "', " & _
                                                                  "AddressLine2 = '" & drLandOwners("AddressLine2") & "', " & _
                                                                  "City = '" & drLandOwners("City") & "', " & _
                                                                  "State = '" & drLandOwners("State") & "', " & _
                                                                  "PostalCode = '" & drLandOwners("PostalCode") & "', " & _
                                                                  "Phone = '" & drLandOwners("Phone") & "', " & _
                                                                  "EMailAddress = '" & drLandOwners("EMailAddress") & "', " & _
                                                                  "LastUpdate = '" & Now & "' " & _
                                                                  " where Created = '" & drLandOwners("Created") & "'"
                sError = drLandOwners("Created")
            End If

440:        oCmd.ExecuteNonQuery()

        End If

Length_Exit:
999:
        LandOwnersSave = sError
        Exit Function

ErrorHandler:
        ' Err.Erl gives the last numeric label passed, such as 440, so the message shows which
        ' step failed.
        LandOwnersSave = "Internal Error (" & Err.Erl & "): " & Err.Description
        Exit Function

    End Function

    ''' <summary>
    ''' Reads the properties whose LandOwner column holds the owner's Created text. It returns
    ''' Nothing without a connection and an empty table when the owner has none. Rows are sorted on
    ''' the table's first four columns.
    ''' </summary>
    Public Function PropertiesRead(ByVal dtLandOwner As Date) As DataTable

        Dim drRow As DataRow
        Dim dt As New DataTable
        Dim dr As SQLiteDataReader

        dt.Columns.Add("State", Type.GetType("System.String"))
        dt.Columns.Add("County", Type.GetType("System.String"))
        dt.Columns.Add("Township", Type.GetType("System.String"))
        dt.Columns.Add("Range", Type.GetType("System.String"))
        dt.Columns.Add("Section", Type.GetType("System.String"))
        dt.Columns.Add("Description", Type.GetType("System.String"))
        dt.Columns.Add("LandOwner", Type.GetType("System.DateTime"))
        dt.Columns.Add("Created", Type.GetType("System.DateTime"))
        dt.Columns.Add("LastUpdate", Type.GetType("System.DateTime"))
        dt.Columns.Add("Timber", Type.GetType("System.Boolean"))

        If EstablishConnection() = True Then
            oCmd.Connection = oConn
            oCmd.CommandText = "select * from Properties where LandOwner = '" & dtLandOwner.ToString() & "' order by 1,2,3,4"
            dr = oCmd.ExecuteReader
            If dr.HasRows Then
                Do While dr.Read
                    drRow = dt.NewRow
                    drRow("Description") = dr.Item("Description")
                    drRow("Section") = dr.Item("Section")
                    drRow("Township") = dr.Item("Township")
                    drRow("County") = dr.Item("County")
                    drRow("LandOwner") = dr.Item("LandOwner")
                    drRow("Created") = dr.Item("Created")
                    drRow("LastUpdate") = dr.Item("LastUpdate")
                    drRow("Range") = dr.Item("Range")
                    drRow("State") = dr.Item("State")
                    ' Timber is stored as a number: 0 reads as False and any other value as True.
                    If dr.Item("Timber") = 0 Then drRow("Timber") = False Else drRow("Timber") = True
                    dt.Rows.Add(drRow)
                Loop
            End If
            PropertiesRead = dt
            dr.Close()
        Else
            PropertiesRead = Nothing
        End If

    End Function

    ''' <summary>
    ''' Finds the property whose LastUpdate text equals dtLastUpdate. If that property has no
    ''' stands, it saves a default "Timber" stand, then a default "Timber" plot keyed to dtNow when
    ''' no plot exists under that key. It returns True only when the plot save returns "". It
    ''' returns False when no property matches, when stands already exist, or when any save or call
    ''' fails.
    ''' </summary>
    Public Function PropertiesTimberCreated(ByVal dtLastUpdate As Date) As Boolean

100:    On Error GoTo ErrorHandler

        Dim bCreated As Boolean = False
        Dim bFound As Boolean
        Dim drRow As DataRow
        Dim dtNow As DateTime
        Dim dt As DataTable
        Dim dr As SQLiteDataReader
        Dim dtCreated As Date

110:    bFound = False

120:    If EstablishConnection() = True Then

            oCmd.Connection = oConn

            ' When several properties share this LastUpdate text, only the first row read is used.
            oCmd.CommandText = "select Created from Properties where LastUpdate = '" & dtLastUpdate.ToString() & "'"
130:        dr = oCmd.ExecuteReader

140:        If dr.HasRows Then
                dr.Read()
150:            dtCreated = dr.Item("Created")
                bFound = True
            End If

160:        dr.Close()

        End If

190:    If bFound = False Then
            ' No matching property leaves bCreated False.
            GoTo EndProcessing
        End If

200:    dt = New DataTable

210:    dtNow = Now

220:    dt = StandsRead(dtCreated)
        If dt.Rows.Count = 0 Then

230:        drRow = dt.NewRow
            ' The stand's fields are filled with fixed defaults: acreage 1, prism factor 5, slope
            ' 1 and practice 0, with ReadingDate and LastUpdate both set to dtNow.
            drRow("Created") = New Date(1900, 1, 1)
            drRow("Property") = dtCreated
            drRow("Description") = "Timber"
            drRow("GPS") = ""
            drRow("Acreage") = 1
            drRow("ReadingDate") = dtNow
            drRow("PrismFactor") = 5
            drRow("Slope") = 1
            drRow("LastUpdate") = dtNow
            drRow("Name") = "Timber"
            drRow("PracticeID") = 0
            drRow("PracticeYear") = ""
            drRow("StandingTree") = True

240:        If Len(Trim(StandsSave(drRow))) = 0 Then

300:            Dim dtPlots As New DataTable

                ' Plots are looked up under dtNow as the stand key, the same value written into
                ' the new plot's Stand field.
                dtPlots = PlotsRead(dtNow)

320:            If dtPlots.Rows.Count = 0 Then

                    drRow = dtPlots.NewRow
                    ' PlotsSave treats a Created no later than 1/1/1900 as a new plot and inserts
                    ' it with the current time as its Created.
                    drRow("Created") = New Date(1900, 1, 1)
                    drRow("Stand") = dtNow
                    drRow("Notes") = "Timber"
                    drRow("LastUpdate") = Now

330:                If Len(Trim(PlotsSave(drRow))) = 0 Then
                        bCreated = True
                    End If

                End If
            End If
        End If

' Errors and normal completion share this exit, so an error returns whatever bCreated held at that
' moment, False unless the plot save had already succeeded.
EndProcessing:
ErrorHandler:
999:
        PropertiesTimberCreated = bCreated
        Exit Function

    End Function

End Class
