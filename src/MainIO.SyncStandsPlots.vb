Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SQLite
Partial Public Class MainIO

    ''' <summary>
    ''' Two passes keyed on Created. The first pass walks local rows and queues remote inserts, and
    ''' updates in whichever direction has the newer LastUpdate. The second walks remote rows and
    ''' queues only local inserts, since conflicts were already settled. No statement runs until
    ''' both reads finish, so neither pass sees the other's writes.
    ''' </summary>
    Private Function SyncStand() As Integer
        ' Err.Erl reports the nearest numeric label (100, 220, 420…), so the labels double as
        ' error locations in the message box.
        On Error GoTo bye
100:    Dim counter As Integer
        ' iCount is the return value, raised once per queued statement in either direction, so one
        ' remote insert plus one local update returns 2.
        Dim iCount As Integer = 0
110:    oCmd.Connection = oConn
120:    Dim oRemoteCmd As New SQLiteCommand
        ' A second command is needed because oCmd's reader stays open through the whole first
        ' pass, so lookups on the remote side go through oRemoteCmd.
        oRemoteCmd.Connection = oRemoteConn
200:    oCmd.CommandText = "select * from Stands order by Created"
        ' oReader drives the outer loop of each pass: first over local Stands, then, after it is
        ' reassigned at 300, over remote Stands.
        Dim oReader = oCmd.ExecuteReader
        ' Starting at Nothing lets the bye handler skip Close when the failure comes before any
        ' lookup reader has opened.
        Dim oReader2 As SQLiteDataReader = Nothing
        ' The queues are split by the connection they will run on: sqlLocalUpdate runs on oConn
        ' and sqlRemoteUpdate on oRemoteConn.
        Dim sqlLocalUpdate As New SortedList
        Dim sqlRemoteUpdate As New SortedList
        ' Each counter is the next free key for its queue. A counter still at 1 means that queue
        ' is empty, and its run loop is skipped.
        Dim sqlLocalUpdateCtr = 1
        Dim sqlRemoteUpdateCtr = 1
210:    If oReader.HasRows = True Then
            ' For each local row, one remote lookup decides between queuing an insert and
            ' comparing LastUpdate values.
            Do While oReader.Read()
220:            oRemoteCmd.CommandText = "select * from Stands where Created = '" & Replace(oReader!Created & "", "'", "''") & "'"
                ' This reader is opened and closed once per outer row, at 299, so only one lookup
                ' reader is open at a time.
                oReader2 = oRemoteCmd.ExecuteReader
230:            If oReader2.HasRows = False Then
                    ' sqlRemoteUpdate is executed on oRemoteConn, so this inserts
                    ' the local-only row remotely.
                    sqlRemoteUpdate.Add(sqlRemoteUpdateCtr, QueuedStatement("insert into Stands (Description,Acreage,ReadingDate,PrismFactor,Slope,GPS,Created,LastUpdate,Property,StandingTree,Name,PracticeID,PracticeYear) values (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12)", oReader!Description & "", oReader!Acreage, oReader!ReadingDate & "", oReader!PrismFactor, oReader!Slope, oReader!GPS & "", oReader!Created & "", oReader!LastUpdate & "", oReader!Property & "", oReader!StandingTree, oReader!Name & "", oReader!PracticeID, oReader!PracticeYear & ""))
                    sqlRemoteUpdateCtr = sqlRemoteUpdateCtr + 1
                    iCount += 1
                Else
                    ' Only the first matching remote row is read and compared.
                    oReader2.Read()
240:                If CDate(oReader2!LastUpdate) < CDate(oReader!LastUpdate) Then
                        ' Local is newer, so this update goes to the remote side. Created is
                        ' passed last because it fills @p12 in the where clause.
                        sqlRemoteUpdate.Add(sqlRemoteUpdateCtr, QueuedStatement("Update Stands set Description = @p0, Acreage = @p1, ReadingDate = @p2, PrismFactor = @p3, Slope = @p4, GPS = @p5, Property = @p6, LastUpdate = @p7, StandingTree = @p8, Name = @p9, PracticeID = @p10, PracticeYear = @p11 where Created = @p12", oReader!Description & "", oReader!Acreage, oReader!ReadingDate & "", oReader!PrismFactor, oReader!Slope, oReader!GPS & "", oReader!Property & "", oReader!LastUpdate & "", oReader!StandingTree, oReader!Name & "", oReader!PracticeID, oReader!PracticeYear & "", oReader!Created & ""))
                        sqlRemoteUpdateCtr = sqlRemoteUpdateCtr + 1
                        ' At most one of the two comparisons can be true, so a matched row adds no
                        ' more than one statement.
                        iCount += 1
                    End If
250:                If CDate(oReader2!LastUpdate) > CDate(oReader!LastUpdate) Then
                        ' Remote is newer, so its values overwrite the local row through
                        ' sqlLocalUpdate.
                        sqlLocalUpdate.Add(sqlLocalUpdateCtr, QueuedStatement("Update Stands set Description = @p0, Acreage = @p1, ReadingDate = @p2, PrismFactor = @p3, Slope = @p4, GPS = @p5, Property = @p6, LastUpdate = @p7, StandingTree = @p8, Name = @p9, PracticeID = @p10, PracticeYear = @p11 where Created = @p12", oReader2!Description & "", oReader2!Acreage, oReader2!ReadingDate & "", oReader2!PrismFactor, oReader2!Slope, oReader2!GPS & "", oReader2!Property & "", oReader2!LastUpdate & "", oReader2!StandingTree, oReader2!Name & "", oReader2!PracticeID, oReader2!PracticeYear & "", oReader2!Created & ""))
                        sqlLocalUpdateCtr = sqlLocalUpdateCtr + 1
                        iCount += 1
                    End If
                End If
299:            oReader2.Close()
            Loop
        End If
        ' Closed here because oReader is pointed at the remote scan next.
        oReader.Close()
300:    oRemoteCmd.CommandText = "select * from Stands order by Created"
        oReader = oRemoteCmd.ExecuteReader
310:    If oReader.HasRows = True Then
            Do While oReader.Read()
320:            oCmd.CommandText = "select * from Stands where Created = '" & Replace(oReader("Created") & "", "'", "''") & "'"
                ' The roles swap: oRemoteCmd now drives the outer reader, so the local lookup uses
                ' oCmd, whose first-pass reader was closed at 378.
                oReader2 = oCmd.ExecuteReader
330:            If oReader2.HasRows = False Then
                    ' Rows found only remotely are inserted locally.
                    sqlLocalUpdate.Add(sqlLocalUpdateCtr, QueuedStatement("insert into Stands (Description,Acreage,ReadingDate,PrismFactor,Slope,GPS,Created,LastUpdate,Property,StandingTree,Name,PracticeID,PracticeYear) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,@p11,@p12)", oReader!Description & "", oReader!Acreage, oReader!ReadingDate & "", oReader!PrismFactor, oReader!Slope, oReader!GPS & "", oReader!Created & "", oReader!LastUpdate & "", oReader!Property & "", oReader!StandingTree, oReader!Name & "", oReader!PracticeID, oReader!PracticeYear & ""))
                    ' sqlLocalUpdateCtr continues from the first pass, so these inserts get keys
                    ' after any local updates queued there and run after them.
                    sqlLocalUpdateCtr = sqlLocalUpdateCtr + 1
                    iCount += 1
                End If
399:            oReader2.Close()
            Loop
        End If
        oReader.Close()
400:    For counter = 1 To sqlLocalUpdateCtr - 1
410:        Using cmd As New SQLiteCommand(oConn)
                ' Keys run 1 to sqlLocalUpdateCtr - 1 with no gaps, so Item(counter) never misses.
                BindQueuedStatement(cmd, sqlLocalUpdate.Item(counter))
420:            cmd.ExecuteNonQuery()
            End Using
        Next
500:    For counter = 1 To sqlRemoteUpdateCtr - 1
510:        Using RemoteCmd As New SQLiteCommand(oRemoteConn)
                ' Remote writes run after local ones. An error here still leaves the local changes
                ' applied.
                BindQueuedStatement(RemoteCmd, sqlRemoteUpdate.Item(counter))
520:            RemoteCmd.ExecuteNonQuery()
            End Using
        Next
        ' oRemoteCmd is disposed here on success and in bye on failure.
        oRemoteCmd.Dispose()
999:    Return iCount

' iCount counts queued statements, not affected rows. On any error -1 is returned, and statements
' already executed are not undone.
bye:    If Not oReader Is Nothing Then oReader.Close()
        ' Each cleanup step checks for Nothing because the failure may come before that object was
        ' assigned.
        If Not oReader2 Is Nothing Then oReader2.Close()
        If Not oRemoteCmd Is Nothing Then oRemoteCmd.Dispose()
        ' Str pads a positive number with a leading space, so label 220 shows as "Error ( 220):
        ' ...".
        MsgBox("Error (" & Str(Err.Erl) & "): " & Err.Description)
        ' -1 stays distinct from 0, which means no statement was queued because both tables
        ' already matched.
        Return -1
    End Function
    ''' <summary>
    ''' Same two-pass scheme as SyncStand for Plots, which compare only Notes, Stand and LastUpdate.
    ''' </summary>
    Private Function SyncPlot() As Integer
        ' The labels here differ from SyncStand: 130 is the opening query and 200, 210 and 220
        ' cover the first-pass loop. The same Erl number therefore points to a different step in
        ' each function.
        On Error GoTo bye
100:    Dim counter As Integer
        Dim iCount As Integer = 0
110:    oCmd.Connection = oConn
120:    Dim oRemoteCmd As New SQLiteCommand
        oRemoteCmd.Connection = oRemoteConn
130:    oCmd.CommandText = "select * from Plots order by Created"
        Dim oReader = oCmd.ExecuteReader
        Dim oReader2 As SQLiteDataReader = Nothing
        Dim sqlLocalUpdate As New SortedList
        Dim sqlRemoteUpdate As New SortedList
        Dim sqlLocalUpdateCtr = 1
        Dim sqlRemoteUpdateCtr = 1

200:    If oReader.HasRows = True Then
            ' As with Stands, each local Plot is looked up remotely by its Created text alone.
            Do While oReader.Read()
210:            oRemoteCmd.CommandText = "select * from Plots where Created = '" & Replace(oReader("Created") & "", "'", "''") & "'"
                oReader2 = oRemoteCmd.ExecuteReader
220:            If oReader2.HasRows = False Then
                    ' Every Plots column is passed with & "", so a null Notes or Stand is written
                    ' as an empty string, not NULL.
                    sqlRemoteUpdate.Add(sqlRemoteUpdateCtr, QueuedStatement("insert into Plots (Notes,Stand,Created,LastUpdate) values (@p0,@p1,@p2,@p3)", oReader!Notes & "", oReader!Stand & "", oReader!Created & "", oReader!LastUpdate & ""))
                    sqlRemoteUpdateCtr = sqlRemoteUpdateCtr + 1
                    iCount += 1
                Else
                    oReader2.Read()
230:                If CDate(oReader2!LastUpdate) < CDate(oReader!LastUpdate) Then
                        ' There are four placeholders: Notes, Stand and LastUpdate set the row,
                        ' and Created fills @p3 in the where clause.
                        sqlRemoteUpdate.Add(sqlRemoteUpdateCtr, QueuedStatement("Update Plots set Notes = @p0, Stand = @p1, LastUpdate = @p2 where Created = @p3", oReader!Notes & "", oReader!Stand & "", oReader!LastUpdate & "", oReader!Created & ""))
                        sqlRemoteUpdateCtr = sqlRemoteUpdateCtr + 1
                        iCount += 1
                    End If
250:                If CDate(oReader2!LastUpdate) > CDate(oReader!LastUpdate) Then
                        ' The values come from oReader2, the remote row, because it holds the
                        ' later LastUpdate.
                        sqlLocalUpdate.Add(sqlLocalUpdateCtr, QueuedStatement("Update Plots set Notes = @p0, Stand = @p1, LastUpdate = @p2 where Created = @p3", oReader2!Notes & "", oReader2!Stand & "", oReader2!LastUpdate & "", oReader2!Created & ""))
                        sqlLocalUpdateCtr = sqlLocalUpdateCtr + 1
                        iCount += 1
                    End If
                End If
299:            oReader2.Close()
            Loop
        End If
        oReader.Close()
300:    oRemoteCmd.CommandText = "select * from Plots order by Created"
        ' From here oReader walks remote Plots, and oCmd is free for local lookups.
        oReader = oRemoteCmd.ExecuteReader
310:    If oReader.HasRows = True Then
            Do While oReader.Read()
320:            oCmd.CommandText = "select * from Plots where Created = '" & Replace(oReader("Created") & "", "'", "''") & "'"
                oReader2 = oCmd.ExecuteReader
330:            If oReader2.HasRows = False Then
                    sqlLocalUpdate.Add(sqlLocalUpdateCtr, QueuedStatement("insert into Plots (Notes,Stand,Created,LastUpdate) values (@p0,@p1,@p2,@p3)", oReader!Notes & "", oReader!Stand & "", oReader!Created & "", oReader!LastUpdate & ""))
                    sqlLocalUpdateCtr = sqlLocalUpdateCtr + 1
                    iCount += 1
                End If
399:            oReader2.Close()
            Loop
        End If
        oReader.Close()
400:    For counter = 1 To sqlLocalUpdateCtr - 1
410:        Using cmd As New SQLiteCommand(oConn)
                ' Each queued entry gets a fresh command on oConn, so no parameters carry over
                ' from the previous statement.
                BindQueuedStatement(cmd, sqlLocalUpdate.Item(counter))
420:            cmd.ExecuteNonQuery()
            End Using
        Next
500:    For counter = 1 To sqlRemoteUpdateCtr - 1
510:        Using RemoteCmd As New SQLiteCommand(oRemoteConn)
                ' Remote statements get their own fresh command on oRemoteConn in the same way,
                ' and they run only after every local statement.
                BindQueuedStatement(RemoteCmd, sqlRemoteUpdate.Item(counter))
520:            RemoteCmd.ExecuteNonQuery()
            End Using
        Next
        oRemoteCmd.Dispose()
999:    Return iCount
bye:    If Not oReader Is Nothing Then oReader.Close()
        If Not oReader2 Is Nothing Then oReader2.Close()
        If Not oRemoteCmd Is Nothing Then oRemoteCmd.Dispose()
        MsgBox("Error (" & Str(Err.Erl) & "): " & Err.Description)
        Return -1
    End Function

    ''' <summary>
    ''' Packs the SQL and its values as {sql, values}, deferring execution until
    ''' BindQueuedStatement.
    ''' </summary>
    Private Shared Function QueuedStatement(ByVal sql As String, ByVal ParamArray values() As Object) As Object()
        ' values is the ParamArray array itself, so QueuedStatement("sql", a, b) returns {"sql",
        ' {a, b}}. The callers store this pair in their SortedLists until the run loops.
        Return New Object() {sql, values}
    End Function

    ''' <summary>
    ''' statement must be the two-element array built by QueuedStatement. Any other shape fails the
    ''' DirectCast and raises an error, which in the sync functions lands in bye.
    ''' </summary>
    Private Shared Sub BindQueuedStatement(ByVal cmd As SQLiteCommand, ByVal statement As Object)
        Dim parts() As Object = DirectCast(statement, Object())
        Dim values() As Object = DirectCast(parts(1), Object())
        ' CommandText is set before any parameter is added, and the command arrives new from the
        ' caller's Using block.
        cmd.CommandText = CStr(parts(0))
        ' Parameter names follow position, so values(0) binds to @p0 and values(12) to @p12. The
        ' argument order in each QueuedStatement call must match the placeholders in its SQL.
        For i As Integer = 0 To values.Length - 1
            ' Numeric columns are passed without & "", so DBNull reaches the command unchanged.
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
    End Sub


End Class
