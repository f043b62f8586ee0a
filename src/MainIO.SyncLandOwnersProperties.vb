' Two-way synchronisation of the LandOwners and Properties tables between the local SQLite
' connection oConn and the remote one oRemoteConn, matching rows by the text of their Created
' column. Each sync function first walks the local rows and looks each one up remotely, queuing a
' remote insert for a missing row or an update toward whichever copy has the later LastUpdate. A
' second pass walks the remote rows and queues local inserts for any that are absent locally. The
' queued statements run only after every reader is closed, local ones first, then remote. SqlText
' and SqlValue turn column values into SQL literal text for those statements.
Imports System.Data.SQLite
Imports System.Globalization
Partial Public Class MainIO

    ''' <summary>
    ''' Returns text for use inside single quotes: quotes are doubled, so it's becomes it''s, and
    ''' Nothing or DBNull becomes an empty string, not NULL.
    ''' </summary>
    Private Function SqlText(ByVal oValue As Object) As String
        If oValue Is Nothing OrElse IsDBNull(oValue) Then Return ""
        Return CStr(oValue).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Builds a complete literal. Null gives unquoted NULL, Boolean gives 1 or 0, and numbers use
    ''' the invariant culture so 2.5 never becomes 2,5. Double and Single use round-trip format so
    ''' no digits are lost, and any other type is quoted through SqlText.
    ''' </summary>
    Private Function SqlValue(ByVal oValue As Object) As String
        If oValue Is Nothing OrElse IsDBNull(oValue) Then Return "NULL"
        If TypeOf oValue Is Boolean Then Return If(CBool(oValue), "1", "0")
        If TypeOf oValue Is Double OrElse TypeOf oValue Is Single Then Return CDbl(oValue).ToString("R", CultureInfo.InvariantCulture)
        If TypeOf oValue Is Long OrElse TypeOf oValue Is Integer OrElse TypeOf oValue Is Short OrElse _
           TypeOf oValue Is Byte OrElse TypeOf oValue Is Decimal Then
            Return Convert.ToString(oValue, CultureInfo.InvariantCulture)
        End If
        Return "'" & SqlText(oValue) & "'"
    End Function

    ''' <summary>
    ''' Returns how many statements were queued across both connections, or -1 after an error. For
    ''' example, two rows found only locally plus one row newer on the remote side end with j = 3
    ''' and i = 2, and the function returns 3.
    ''' </summary>
    Private Function SyncLandOwner() As Integer
        ' The numeric labels exist so that Erl in the error handler reports which stage failed.
        On Error GoTo CheckError
100:
        Dim iSyncCount As Integer = 0
110:
        oCmd.Connection = oConn
120:
        Dim oRemoteCmd As New SQLiteCommand
        oRemoteCmd.Connection = oRemoteConn
200:
        oCmd.CommandText = "select * from LandOwners order by Created"
        Dim oLocalRS As SQLiteDataReader = oCmd.ExecuteReader
        ' Statements are buffered in these lists, keyed 1, 2, 3 and so on by the counters i and j,
        ' because the command objects are still in use by open readers while the scan runs.
        Dim oLocalSQL As New SortedList
        Dim oRemoteSQL As New SortedList
        Dim i As Integer = 1
        Dim j As Integer = 1
210:
        Dim oRemoteRS As SQLiteDataReader
        If oLocalRS.HasRows Then
            Do While oLocalRS.Read
220:
                ' Created is the only matching key. Rows whose Created text differs in any way are
                ' treated as separate records.
                oRemoteCmd.CommandText = "select * from LandOwners where Created = '" & SqlText(oLocalRS("Created")) & "'"
                oRemoteRS = oRemoteCmd.ExecuteReader
230:
                If Not oRemoteRS.HasRows Then
                    oRemoteSQL.Add(j, "insert into LandOwners (Name,AddressLine1,AddressLine2,City,State,PostalCode,Phone,EmailAddress,Created,LastUpdate) " & _
                                 "values ('" & SqlText(oLocalRS("Name")) & "','" & _
                                            SqlText(oLocalRS("AddressLine1")) & "','" & _
                                            SqlText(oLocalRS("AddressLine2")) & "','" & _
                                            SqlText(oLocalRS("City")) & "','" & _
                                            SqlText(oLocalRS("State")) & "','" & _
                                            SqlText(oLocalRS("PostalCode")) & "','" & _
                                            SqlText(oLocalRS("Phone")) & "','" & _
                                            SqlText(oLocalRS("EmailAddress")) & "','" & _
                                            SqlText(oLocalRS("Created")) & "','" & _
                                            SqlText(oLocalRS("LastUpdate")) & "')")
                    j = j + 1
                    iSyncCount = iSyncCount + 1
                Else
                    ' HasRows was true, so this positions the reader on the first match; any
                    ' further rows with the same Created are ignored.
                    oRemoteRS.Read()
240:
                    ' The remote copy is older, so the local values overwrite it. Created is left
                    ' out of the SET list because it is the key. If the two LastUpdate values are
                    ' equal, neither update is queued.
                    If CDate(oRemoteRS("LastUpdate")) < CDate(oLocalRS("LastUpdate")) Then
                        oRemoteSQL.Add(j, "Update LandOwners set " & _
                        "Name = '" & SqlText(oLocalRS("Name")) & "', " & _
                        "AddressLine1 = '" & SqlText(oLocalRS("AddressLine1")) & "', " & _
                        "AddressLine2 = '" & SqlText(oLocalRS("AddressLine2")) & "', " & _
                        "City = '" & SqlText(oLocalRS("City")) & "', " & _
                        "State = '" & SqlText(oLocalRS("State")) & "', " & _
                        "PostalCode = '" & SqlText(oLocalRS("PostalCode")) & "', " & _
                        "Phone = '" & SqlText(oLocalRS("Phone")) & "', " & _
                        "EmailAddress = '" & SqlText(oLocalRS("EmailAddress")) & "', " & _
                        "LastUpdate = '" & SqlText(oLocalRS("LastUpdate")) & "' " & _
                        "where Created = '" & SqlText(oLocalRS("Created")) & "'")
                        j = j + 1
                        iSyncCount = iSyncCount + 1
                    End If
250:
                    ' The mirror case: the remote copy is newer and its values are queued for the
                    ' local table, using the same i counter as the inserts queued in the second
                    ' pass.
                    If CDate(oRemoteRS("LastUpdate")) > CDate(oLocalRS("LastUpdate")) Then
                        oLocalSQL.Add(i, "Update LandOwners set " & _
                        "Name = '" & SqlText(oRemoteRS("Name")) & "', " & _
                        "AddressLine1 = '" & SqlText(oRemoteRS("AddressLine1")) & "', " & _
                        "AddressLine2 = '" & SqlText(oRemoteRS("AddressLine2")) & "', " & _
                        "City = '" & SqlText(oRemoteRS("City")) & "', " & _
                        "State = '" & SqlText(oRemoteRS("State")) & "', " & _
                        "PostalCode = '" & SqlText(oRemoteRS("PostalCode")) & "', " & _
                        "Phone = '" & SqlText(oRemoteRS("Phone")) & "', " & _
                        "EmailAddress = '" & SqlText(oRemoteRS("EmailAddress")) & "', " & _
                        "LastUpdate = '" & SqlText(oRemoteRS("LastUpdate")) & "' " & _
                        "where Created = '" & SqlText(oRemoteRS("Created")) & "'")
                        i = i + 1
                        iSyncCount = iSyncCount + 1
                    End If
                End If
299:
                oRemoteRS.Close()
            Loop
        End If
        oLocalRS.Close()
300:
        ' No queued statement has run yet, so this pass sees the remote table unchanged. Rows
        ' found on both sides were already settled above, so only local inserts are queued here.
        oRemoteCmd.CommandText = "select * from LandOwners order by Created"
        oRemoteRS = oRemoteCmd.ExecuteReader
310:
        If oRemoteRS.HasRows Then
            Do While oRemoteRS.Read
320:
                oCmd.CommandText = "select * from LandOwners where Created = '" & SqlText(oRemoteRS("Created")) & "'"
                oLocalRS = oCmd.ExecuteReader
330:
                If Not oLocalRS.HasRows Then
                    oLocalSQL.Add(i, "insert into LandOwners (Name,AddressLine1,AddressLine2,City,State,PostalCode,Phone,EmailAddress,Created,LastUpdate) " & _
                                 "values ('" & SqlText(oRemoteRS("Name")) & "','" & _
                                            SqlText(oRemoteRS("AddressLine1")) & "','" & _
                                            SqlText(oRemoteRS("AddressLine2")) & "','" & _
                                            SqlText(oRemoteRS("City")) & "','" & _
                                            SqlText(oRemoteRS("State")) & "','" & _
                                            SqlText(oRemoteRS("PostalCode")) & "','" & _
                                            SqlText(oRemoteRS("Phone")) & "','" & _
                                            SqlText(oRemoteRS("EmailAddress")) & "','" & _
                                            SqlText(oRemoteRS("Created")) & "','" & _
                                            SqlText(oRemoteRS("LastUpdate")) & "')")
                    i = i + 1
                    iSyncCount = iSyncCount + 1
                End If
399:
                oLocalRS.Close()
            Loop
        End If
        oRemoteRS.Close()
400:
        ' The counter ends one past the last key, so the loop covers every queued local statement
        ' in the order it was queued. If nothing was queued, i is 1 and the loop body never runs.
        For k As Integer = 1 To i - 1
410:
            ' The statement runs on a new command, so the oCmd used for the scans is not reused
            ' here.
            Using oCmd As New SQLiteCommand(oConn)
                oCmd.CommandText = oLocalSQL(k)
420:
                ' Statements run one at a time. An error partway through leaves the earlier ones
                ' applied and skips the rest, including every remote statement.
                oCmd.ExecuteNonQuery()
            End Using
        Next
500:
        ' Remote statements run only after all local ones have finished.
        For k As Integer = 1 To j - 1
510:
            Using oCmd As New SQLiteCommand(oRemoteConn)
                oCmd.CommandText = oRemoteSQL(k)
520:
                oCmd.ExecuteNonQuery()
            End Using
        Next

999:
        Return iSyncCount

' The readers are closed before the message so the connections can be used again. The message
' shows the label number of the failing stage and the error text.
CheckError:
        If Not oLocalRS Is Nothing Then oLocalRS.Close()
        If Not oRemoteRS Is Nothing Then oRemoteRS.Close()
        MsgBox("Error (" & Str(Erl) & "): " & Err.Description)
        Return -1

    End Function

    ''' <summary>
    ''' Applies the same two-pass scheme to Properties and returns the queued statement count, or -1
    ''' after an error. Timber is the only column written through SqlValue, so a null Timber stays
    ''' NULL while other null columns become empty strings.
    ''' </summary>
    Private Function SyncProperty() As Integer
        On Error GoTo CheckError
100:
        Dim iSyncCount As Integer = 0
110:
        oCmd.Connection = oConn
120:
        Dim oRemoteCmd As New SQLiteCommand
        oRemoteCmd.Connection = oRemoteConn
200:
        oCmd.CommandText = "select * from Properties order by Created"
        Dim oLocalRS As SQLiteDataReader = oCmd.ExecuteReader
        Dim oLocalSQL As New SortedList
        Dim oRemoteSQL As New SortedList
        Dim i As Integer = 1
        Dim j As Integer = 1
210:
        Dim oRemoteRS As SQLiteDataReader
        If oLocalRS.HasRows Then
            Do While oLocalRS.Read
220:
                ' Properties rows are matched by Created alone, just like land owners.
                oRemoteCmd.CommandText = "select * from Properties where Created = '" & SqlText(oLocalRS("Created")) & "'"
                oRemoteRS = oRemoteCmd.ExecuteReader
230:
                If Not oRemoteRS.HasRows Then
                    ' Timber is not wrapped in quotes here because SqlValue supplies its own
                    ' quoting, or NULL or a bare number.
                    oRemoteSQL.Add(j, "insert into Properties (Description,Section,Township,County,LandOwner,Created,LastUpdate,Range,State,Timber) " & _
                                 "values ('" & SqlText(oLocalRS("Description")) & "', '" & SqlText(oLocalRS("Section")) & "', '" & SqlText(oLocalRS("Township")) & "', '" & SqlText(oLocalRS("County")) & "', '" & SqlText(oLocalRS("LandOwner")) & "', '" & SqlText(oLocalRS("Created")) & "', '" & SqlText(oLocalRS("LastUpdate")) & "', '" & SqlText(oLocalRS("Range")) & "', '" & SqlText(oLocalRS("State")) & "', " & SqlValue(oLocalRS("Timber")) & ")")
                    j = j + 1
                    iSyncCount = iSyncCount + 1
                Else
                    oRemoteRS.Read()
240:
                    ' The remote row is older, so it takes the local values. Created is used only
                    ' in the WHERE clause.
                    If CDate(oRemoteRS("LastUpdate")) < CDate(oLocalRS("LastUpdate")) Then
                        oRemoteSQL.Add(j, "Update Properties set " & _
                        "Description = '" & SqlText(oLocalRS("Description")) & "', " & _
                        "Section = '" & SqlText(oLocalRS("Section")) & "', " & _
                        "Township = '" & SqlText(oLocalRS("Township")) & "', " & _
                        "County = '" & SqlText(oLocalRS("County")) & "', " & _
                        "LandOwner = '" & SqlText(oLocalRS("LandOwner")) & "', " & _
                        "LastUpdate = '" & SqlText(oLocalRS("LastUpdate")) & "', " & _
                        "Range = '" & SqlText(oLocalRS("Range")) & "', " & _
                        "State = '" & SqlText(oLocalRS("State")) & "', " & _
                        "Timber = " & SqlValue(oLocalRS("Timber")) & " " & _
                        "where Created = '" & SqlText(oLocalRS("Created")) & "'")
                        j = j + 1
                        iSyncCount = iSyncCount + 1
                    End If
250:
                    ' The remote row is newer, so the local row is updated from it. Equal
                    ' timestamps queue nothing.
                    If CDate(oRemoteRS("LastUpdate")) > CDate(oLocalRS("LastUpdate")) Then
                        oLocalSQL.Add(i, "Update Properties set " & _
                        "Description = '" & SqlText(oRemoteRS("Description")) & "', " & _
                        "Section = '" & SqlText(oRemoteRS("Section")) & "', " & _
                        "Township = '" & SqlText(oRemoteRS("Township")) & "', " & _
                        "County = '" & SqlText(oRemoteRS("County")) & "', " & _
                        "LandOwner = '" & SqlText(oRemoteRS("LandOwner")) & "', " & _
                        "LastUpdate = '" & SqlText(oRemoteRS("LastUpdate")) & "', " & _
                        "Range = '" & SqlText(oRemoteRS("Range")) & "', " & _
                        "State = '" & SqlText(oRemoteRS("State")) & "', " & _
                        "Timber = " & SqlValue(oRemoteRS("Timber")) & " " & _
                        "where Created = '" & SqlText(oRemoteRS("Created")) & "'")
                        i = i + 1
                        iSyncCount = iSyncCount + 1
                    End If
                End If
299:
                oRemoteRS.Close()
            Loop
        End If
        oLocalRS.Close()
300:
        ' This pass only adds rows that exist remotely but not locally. Its inserts share the i
        ' counter with the updates queued above.
        oRemoteCmd.CommandText = "select * from Properties order by Created"
        oRemoteRS = oRemoteCmd.ExecuteReader
310:
        If oRemoteRS.HasRows Then
            Do While oRemoteRS.Read
320:
                oCmd.CommandText = "select * from Properties where Created = '" & SqlText(oRemoteRS("Created")) & "'"
                oLocalRS = oCmd.ExecuteReader
330:
                If Not oLocalRS.HasRows Then
                    ' Columns are listed in the same order as in the remote insert above, so both
                    ' sides store identical values.
                    oLocalSQL.Add(i, "insert into Properties (Description,Section,Township,County,LandOwner,Created,LastUpdate,Range,State,Timber) " & _
                                 "values ('" & SqlText(oRemoteRS("Description")) & "', '" & SqlText(oRemoteRS("Section")) & "', '" & SqlText(oRemoteRS("Township")) & "', '" & SqlText(oRemoteRS("County")) & "', '" & SqlText(oRemoteRS("LandOwner")) & "', '" & SqlText(oRemoteRS("Created")) & "' ,'" & SqlText(oRemoteRS("LastUpdate")) & "', '" & SqlText(oRemoteRS("Range")) & "', '" & SqlText(oRemoteRS("State")) & "', " & SqlValue(oRemoteRS("Timber")) & ")")
                    i = i + 1
                    iSyncCount = iSyncCount + 1
                End If
399:
                oLocalRS.Close()
            Loop
        End If
        oRemoteRS.Close()
400:
        ' Local statements run first, keyed 1 to i - 1.
        For k As Integer = 1 To i - 1
410:
            Using oCmd As New SQLiteCommand(oConn)
                oCmd.CommandText = oLocalSQL(k)
420:
                oCmd.ExecuteNonQuery()
            End Using
        Next
500:
        ' Then the remote statements run, keyed 1 to j - 1.
        For k As Integer = 1 To j - 1
510:
            Using oCmd As New SQLiteCommand(oRemoteConn)
                oCmd.CommandText = oRemoteSQL(k)
520:
                oCmd.ExecuteNonQuery()
            End Using
        Next

999:
        ' This count covers both the inserts and the updates queued in either direction.
        Return iSyncCount

' The handler mirrors SyncLandOwner: it closes any open readers, reports the labelled stage, and
' returns -1.
CheckError:
        If Not oLocalRS Is Nothing Then oLocalRS.Close()
        If Not oRemoteRS Is Nothing Then oRemoteRS.Close()
        MsgBox("Error (" & Str(Erl) & "): " & Err.Description)
        Return -1

    End Function
End Class
