' Imports an XML export into the SQLite database and also provides lookup and maintenance routines
' for the EULA acceptance record, location pick lists, user-defined unit-of-measure tables and
' practices. The import reads the file into the typed Exporting dataset and walks land owners,
' then their properties, stands, plots and trees. It matches each row to a stored one by its
' Created value and queues an insert, or an update when the incoming LastUpdate is later, then
' runs the queue in order once the walk is done. The other routines each call EstablishConnection
' and then work through the shared oConn and oCmd. The parameterized ones clear oCmd.Parameters
' first because that command object is reused from call to call. Option Compare Text makes VB
' string comparisons here ignore case, such as the ".xml" extension check, but it does not reach
' comparisons done inside SQL.
Option Compare Text

Imports System.Data.SQLite
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Xml


Partial Public Class MainIO

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a '...' SQL literal; for example
    ''' O'Brien becomes O''Brien. Numeric fields spliced into statements below do not pass through
    ''' here.
    ''' </summary>
    Private Function EscapeSql(ByVal sValue As String) As String
        Return Replace(sValue, "'", "''")
    End Function

    ''' <summary>
    ''' Returns a SortedList of queued-statement counts under the keys LandOwner, Property, Stand,
    ''' Plot and Tree. On any error, or when the path does not end in .xml, it returns an empty
    ''' list, so a caller can tell failure by Count = 0: success always adds all five keys, even
    ''' when their counts are zero.
    ''' </summary>
    Public Function ImportXML(ByVal sLocation As String) As SortedList
        ' The numbered labels exist so that Err.Erl in the handler reports the last label passed
        ' before a failure.
        On Error GoTo ErrorHandler
100:
        Dim sError As String
        Dim r As SQLiteDataReader
        Dim oCmd As SQLiteCommand
        Dim i As Integer
        Dim j As Integer
        Dim iTree As Integer
        Dim iStand As Integer
        Dim iProperty As Integer
        Dim iPlot As Integer
        Dim iLandOwner As Integer

        Dim dsImport As Exporting
        Dim oLandOwner As Exporting.LandOwnersRow
        Dim oProperty As Exporting.PropertiesRow
        Dim oStand As Exporting.StandsRow
        Dim oPlot As Exporting.PlotsRow
        Dim oTree As Exporting.TreesRow

        Dim hshSQL As SortedList
        Dim hshStatistics As New SortedList

        ' Each counter counts statements queued for its level, not rows in the file. A row whose
        ' stored copy is as new or newer is neither queued nor counted.
        iLandOwner = 0
        iProperty = 0
        iStand = 0
        iPlot = 0
        iTree = 0

110:
        ' Because of Option Compare Text, a path such as "C:\data\Export.XML " matches after
        ' trimming. Any other ending skips this Case, falls out of End Select into ErrorHandler,
        ' and returns an empty list.
        Select Case Right(Trim(sLocation), 4)
            Case Is = ".xml"
120:
                If Not EstablishConnection() Then
                    GoTo ErrorHandler
                End If
                ' This local oCmd hides the class-level oCmd. PracticesReadByPractice, called
                ' while statements are built, therefore uses the shared command and not this one.
                oCmd = New SQLiteCommand
                oCmd.Connection = oConn

200:
                dsImport = New Exporting
                ' ReadXml fills the typed dataset. The Get...Rows calls below then reach each
                ' level's children through the dataset's relations, so a child without a matching
                ' parent row in the file is never visited.
                dsImport.ReadXml(sLocation)

                ' The key i counts up from 1, so the SortedList keeps statements in the order they
                ' were queued. Parents are queued before their children, so an owner's insert runs
                ' before its properties' inserts.
                hshSQL = New SortedList
                i = 1
300:
                For Each oLandOwner In dsImport.LandOwners.Rows
310:
                    ' Created is the matching key between an imported row and a stored one; only
                    ' the first stored row that matches is read.
                    oCmd.CommandText = "select * from LandOwners where Created = '" & EscapeSql(oLandOwner.Created) & "'"
                    r = oCmd.ExecuteReader
320:
                    If r.HasRows Then
                        r.Read()
                        ' Newer wins: the stored row is updated only when the incoming LastUpdate
                        ' is greater. An equal or older value leaves it untouched.
                        If oLandOwner.LastUpdate > r.Item("LastUpdate") Then
330:
                            hshSQL.Add(i, "Update LandOwners set " & _
                            "Name = '" & EscapeSql(oLandOwner.Name) & "'" & _
                            ", AddressLine1 = '" & EscapeSql(oLandOwner.AddressLine1) & "'" & _
                            ", AddressLine2 = '" & EscapeSql(oLandOwner.AddressLine2) & "'" & _
                            ", City = '" & EscapeSql(oLandOwner.City) & "'" & _
                            ", State = '" & EscapeSql(oLandOwner.State) & "'" & _
                            ", PostalCode = '" & EscapeSql(oLandOwner.PostalCode) & "'" & _
                            ", Phone = '" & EscapeSql(oLandOwner.Phone) & "'" & _
                            ", EmailAddress = '" & EscapeSql(oLandOwner.EmailAddress) & "'" & _
                            ", LastUpdate = '" & EscapeSql(oLandOwner.LastUpdate) & "'" & _
                            " where Created = '" & EscapeSql(oLandOwner.Created) & "'")
                            i += 1
                            iLandOwner += 1
                        End If
                    Else
340:
                        ' No stored row has this Created value, so a full insert is queued.
                        ' Created is carried over so that a later import of the same file matches
                        ' this row instead of inserting it again.
                        hshSQL.Add(i, "insert into LandOwners " & _
                        "(Name,AddressLine1,AddressLine2,City,State,PostalCode,Phone,EmailAddress,Created,LastUpdate) values " & _
                        "('" & EscapeSql(oLandOwner.Name) & "'" & _
                        ",'" & EscapeSql(oLandOwner.AddressLine1) & "'" & _
                        ",'" & EscapeSql(oLandOwner.AddressLine2) & "'" & _
                        ",'" & EscapeSql(oLandOwner.City) & "'" & _
                        ",'" & EscapeSql(oLandOwner.State) & "'" & _
                        ",'" & EscapeSql(oLandOwner.PostalCode) & "'" & _
                        ",'" & EscapeSql(oLandOwner.Phone) & "'" & _
                        ",'" & EscapeSql(oLandOwner.EmailAddress) & "'" & _
                        ",'" & EscapeSql(oLandOwner.Created) & "'" & _
                        ",'" & EscapeSql(oLandOwner.LastUpdate) & "')")
                        i += 1
                        iLandOwner += 1
                    End If

                    ' The reader is closed before the properties loop assigns r to the next
                    ' lookup.
                    r.Close()

400:
                    For Each oProperty In oLandOwner.GetPropertiesRows
410:
                        oCmd.CommandText = "select * from Properties where Created = '" & EscapeSql(oProperty.Created) & "'"
                        r = oCmd.ExecuteReader
                        ' The Boolean is written as a bare number. Trim(Str(j)) removes the
                        ' leading space that Str gives non-negative numbers, so Str(1) = " 1"
                        ' becomes "1".
                        If oProperty.Timber Then
                            j = 1
                        Else
                            j = 0
                        End If
420:
                        If r.HasRows Then
                            r.Read()
                            ' Same newer-wins rule as for land owners.
                            If oProperty.LastUpdate > r.Item("LastUpdate") Then
430:
                                hshSQL.Add(i, "Update Properties set " & _
                                "Description = '" & EscapeSql(oProperty.Description) & "'" & _
                                ", Section = '" & EscapeSql(oProperty.Section) & "'" & _
                                ", Township = '" & EscapeSql(oProperty.Township) & "'" & _
                                ", County = '" & EscapeSql(oProperty.County) & "'" & _
                                ", LandOwner = '" & EscapeSql(oProperty.LandOwner) & "'" & _
                                ", LastUpdate = '" & EscapeSql(oProperty.LastUpdate) & "'" & _
                                ", Range = '" & EscapeSql(oProperty.Range) & "'" & _
                                ", State = '" & EscapeSql(oProperty.State) & "'" & _
                                ", Timber = " & Trim(Str(j)) & _
                                " where Created = '" & EscapeSql(oProperty.Created) & "'")
                                i += 1
                                iProperty += 1
                            End If
                        Else
440:
                            ' The link column (LandOwner here; Property, Stand and Plot at the
                            ' levels below) is copied from the child row's own field exactly as
                            ' the XML carries it.
                            hshSQL.Add(i, "insert into Properties (Description,Section,Township,County,LandOwner,Created,LastUpdate,Range,State,Timber) values " & _
                            "('" & EscapeSql(oProperty.Description) & "'" & _
                            ", '" & EscapeSql(oProperty.Section) & "'" & _
                            ", '" & EscapeSql(oProperty.Township) & "'" & _
                            ", '" & EscapeSql(oProperty.County) & "'" & _
                            ", '" & EscapeSql(oProperty.LandOwner) & "'" & _
                            ", '" & EscapeSql(oProperty.Created) & "'" & _
                            ", '" & EscapeSql(oProperty.LastUpdate) & "'" & _
                            ", '" & EscapeSql(oProperty.Range) & "'" & _
                            ", '" & EscapeSql(oProperty.State) & "'" & _
                            ", " & Trim(Str(j)) & ")")
                            i += 1
                            iProperty += 1
                        End If
450:
                        r.Close()
500:
                        ' Stands are visited only through their property row, so all of a
                        ' property's stands are queued right after that property.
                        For Each oStand In oProperty.GetStandsRows
510:
                            oCmd.CommandText = "select * from Stands where Created = '" & EscapeSql(oStand.Created) & "'"
                            r = oCmd.ExecuteReader
                            ' StandingTree becomes 1 or 0 for the same unquoted numeric form as
                            ' Timber.
                            If oStand.StandingTree Then
                                j = 1
                            Else
                                j = 0
                            End If
520:
                            If r.HasRows Then
                                r.Read()
                                If oStand.LastUpdate > r.Item("LastUpdate") Then
530:
                                    ' Acreage, PrismFactor and Slope are spliced in unquoted as
                                    ' numbers. PracticeID comes from looking up the stand's
                                    ' practice name, so an unknown or blank name is written as 0.
                                    hshSQL.Add(i, "Update Stands set " & _
                                    "Description = '" & EscapeSql(oStand.Description) & "'" & _
                                    ", Acreage = " & oStand.Acreage & _
                                    ", ReadingDate = '" & EscapeSql(oStand.ReadingDate) & "'" & _
                                    ", PrismFactor = " & oStand.PrismFactor & _
                                    ", Slope = " & oStand.Slope & _
                                    ", GPS = '" & EscapeSql(oStand.GPS) & "'" & _
                                    ", Property = '" & EscapeSql(oStand._Property) & "'" & _
                                    ", LastUpdate = '" & EscapeSql(oStand.LastUpdate) & "'" & _
                                    ", StandingTree = " & Trim(Str(j)) & _
                                    ", Name = '" & EscapeSql(oStand.Name) & "'" & _
                                    ", PracticeID = " & PracticesReadByPractice(oStand.Practice) & _
                                    ", PracticeYear = '" & EscapeSql(oStand.PracticeYear) & "'" & _
                                    " where Created = '" & EscapeSql(oStand.Created) & "'")
                                    i += 1
                                    iStand += 1
                                End If
                            Else
540:
                                ' Same columns as the update above, plus Created; the practice ID
                                ' is resolved while the queue is built, not when the insert runs.
                                hshSQL.Add(i, "insert into Stands (Description,Acreage,ReadingDate,PrismFactor,Slope,GPS,Created,LastUpdate,Property,StandingTree,Name,PracticeID,PracticeYear) values " & _
                                "('" & EscapeSql(oStand.Description) & "', " & oStand.Acreage & ", '" & EscapeSql(oStand.ReadingDate) & "', " & oStand.PrismFactor & ", " & oStand.Slope & ", '" & EscapeSql(oStand.GPS) & "', '" & EscapeSql(oStand.Created) & "', '" & EscapeSql(oStand.LastUpdate) & "', '" & EscapeSql(oStand._Property) & "', " & Trim(Str(j)) & ", '" & EscapeSql(oStand.Name) & "', " & PracticesReadByPractice(oStand.Practice) & ", '" & EscapeSql(oStand.PracticeYear) & "')")
                                i += 1
                                iStand += 1
                            End If
550:
                            r.Close()
600:
                            For Each oPlot In oStand.GetPlotsRows
610:
                                oCmd.CommandText = "select * from Plots where Created = '" & EscapeSql(oPlot.Created) & "'"
                                r = oCmd.ExecuteReader
620:
                                If r.HasRows Then
                                    r.Read()
                                    ' Plots follow the same newer-wins rule and carry only Notes,
                                    ' Stand and the timestamps.
                                    If oPlot.LastUpdate > r.Item("LastUpdate") Then
630:
                                        hshSQL.Add(i, "Update Plots set " & _
                                        "Notes = '" & EscapeSql(oPlot.Notes) & "'" & _
                                        ", Stand = '" & EscapeSql(oPlot.Stand) & "'" & _
                                        ", LastUpdate = '" & EscapeSql(oPlot.LastUpdate) & "'" & _
                                        " where Created = '" & EscapeSql(oPlot.Created) & "'")
                                        i += 1
                                        iPlot += 1
                                    End If
                                Else
640:
                                    hshSQL.Add(i, "insert into Plots (Notes,Stand,Created,LastUpdate) values " & _
                                    "('" & EscapeSql(oPlot.Notes) & "','" & EscapeSql(oPlot.Stand) & "','" & EscapeSql(oPlot.Created) & "','" & EscapeSql(oPlot.LastUpdate) & "')")
                                    i += 1
                                    iPlot += 1
                                End If
650:
                                r.Close()
700:
                                ' Trees are the innermost level; each tree's statement lands
                                ' directly after its plot's in the queue.
                                For Each oTree In oPlot.GetTreesRows
710:
                                    oCmd.CommandText = "select * from Trees where Created = '" & EscapeSql(oTree.Created) & "'"
                                    r = oCmd.ExecuteReader
720:
                                    If r.HasRows Then
                                        r.Read()
                                        ' Unlike the other levels, the tree update matches on
                                        ' TreeID as well as Created, and the insert below writes
                                        ' TreeID explicitly rather than leaving it to the
                                        ' database.
                                        If oTree.LastUpdate > r.Item("LastUpdate") Then
730:
                                            hshSQL.Add(i, "Update Trees set " & _
                                            "SpeciesCode = '" & EscapeSql(oTree.SpeciesCode) & "'" & _
                                            ", ClassID = '" & EscapeSql(oTree.ClassID) & "'" & _
                                            ", DBH = " & oTree.DBH & _
                                            ", Length = " & oTree.Length & _
                                            ", TenYear = '" & EscapeSql(oTree.TenYear) & "'" & _
                                            ", Quantity = " & oTree.Quantity & _
                                            ", TaperFactor = " & oTree.TaperFactor & _
                                            ", Plot = '" & EscapeSql(oTree.Plot) & "'" & _
                                            ", LastUpdate = '" & EscapeSql(oTree.LastUpdate) & "'" & _
                                            " where Created = '" & EscapeSql(oTree.Created) & "'" & _
                                            " and TreeID = " & oTree.TreeID)
                                            i += 1
                                            iTree += 1
                                        End If
                                    Else
740:
                                        hshSQL.Add(i, "insert into Trees (SpeciesCode,ClassID,DBH,Length,TenYear,Quantity,TaperFactor,Plot,Created,LastUpdate,TreeID) values " & _
                                        "('" & EscapeSql(oTree.SpeciesCode) & "','" & EscapeSql(oTree.ClassID) & "'," & oTree.DBH & "," & oTree.Length & ",'" & EscapeSql(oTree.TenYear) & "'," & oTree.Quantity & "," & oTree.TaperFactor & ",'" & EscapeSql(oTree.Plot) & "','" & EscapeSql(oTree.Created) & "','" & EscapeSql(oTree.LastUpdate) & "'," & oTree.TreeID & ")")
                                        i += 1
                                        iTree += 1
                                    End If
750:
                                    r.Close()
                                Next oTree
                            Next oPlot
                        Next oStand
                    Next oProperty
                Next oLandOwner

800:
                ' The queue runs only after the whole walk, so every lookup above saw the database
                ' as it was before the import. If the file holds two rows with the same Created
                ' value, both get an insert queued. j is reused here as the loop counter after
                ' serving as the 0/1 flag. When nothing was queued (i = 1) the loop runs zero
                ' times.
                For j = 1 To i - 1
810:
                    ' Each statement gets its own command, disposed by Using. Statements already
                    ' run are not undone here if a later one fails.
                    Using cmd = New SQLiteCommand(oConn)
                        cmd.CommandText = hshSQL.Item(j)
820:
                        cmd.ExecuteNonQuery()
                    End Using
                Next j

830:
                ' The statistics keys are added once to a fresh list, so Add cannot meet a
                ' duplicate. The SortedList returns them alphabetically: LandOwner, Plot,
                ' Property, Stand, Tree.
                hshStatistics.Add("LandOwner", iLandOwner)
840:
                hshStatistics.Add("Property", iProperty)
850:
                hshStatistics.Add("Stand", iStand)
860:
                hshStatistics.Add("Plot", iPlot)
870:
                hshStatistics.Add("Tree", iTree)

900:
                CloseConnection()

999:
                Return hshStatistics
        End Select

        'ERROR HANDLING
ErrorHandler:
        ' Reached on a runtime error and also by falling out of the Select when the extension is
        ' not .xml. r is Nothing if no lookup had run yet, which is why it is tested before
        ' closing.
        sError = "Error (" & Err.Erl & "): " & Err.Description
        If Not r Is Nothing Then r.Close()
        CloseConnection()
        Return New SortedList
    End Function
    ''' <summary>
    ''' Scans the EULA rows ordered by the first column and returns the first Accepted value that
    ''' IsDate recognizes. Without a connection or a valid value it returns the fixed tick value set
    ''' here. There is no error handler, so a query failure reaches the caller.
    ''' </summary>
    Public Function EULAAccepted() As DateTime
        Dim dt As DateTime = New DateTime(599266080000000000)
        If EstablishConnection() Then
            oCmd.Connection = oConn
            oCmd.CommandText = "select * from EULA order by 1"
            Dim r As SQLiteDataReader
            r = oCmd.ExecuteReader()
            If r.HasRows Then
                While r.Read()
                    ' IsDate rejects DBNull and unparsable text, so those rows are skipped and the
                    ' scan moves on.
                    If IsDate(r.Item("Accepted")) = True Then
                        dt = CType(r.Item("Accepted"), DateTime)
                        Exit While
                    End If
                End While
            End If
            r.Close()
        End If
        Return dt
    End Function
    ''' <summary>
    ''' On success it returns the stored timestamp text rather than an empty string. Failures start
    ''' with "Error" or "Internal Error", so callers must tell them apart by content, not by
    ''' emptiness.
    ''' </summary>
    Public Function EULAAccept() As String
        On Error GoTo ErrorHandler
100:
        Dim sError As String = ""
110:
        If Not EstablishConnection() Then
            sError = "Error during save: Connection could not be established"
            'create date time string and insert
        Else
200:
            oCmd.Connection = oConn
210:
            Dim dt As DateTime
            dt = Now()
            Dim t As String
            ' ToString uses the current culture's date format. EULAAccepted later parses this text
            ' with IsDate and CType, which also use the current culture.
            t = dt.ToString
            oCmd.CommandText = "insert into EULA (Accepted) values ('" & t & "')"
            ' The timestamp is assigned before the insert runs; if ExecuteNonQuery fails, the
            ' handler returns its own message instead.
            sError = t
440:
            oCmd.ExecuteNonQuery()
        End If
999:
        Return sError
ErrorHandler:
        Return "Internal Error (" & Err.Erl & "): " & Err.Description
    End Function

    ''' <summary>
    ''' Builds a sorted, duplicate-free list of counties for the state: first the reference
    ''' PrincipalMeridian table, then any county already used on a stored property. Key and value
    ''' are the same text. With no connection it returns an empty list.
    ''' </summary>
    Public Function PrincipalMeridianCountyList(ByVal sState As String) As SortedList
        Dim sl As New SortedList
        If EstablishConnection() Then
            Dim r As SQLiteDataReader
            oCmd.Connection = oConn
            oCmd.CommandText = "select distinct County from PrincipalMeridian where State = '" & EscapeSql(sState) & "' order by County"
            r = oCmd.ExecuteReader
            Do While r.Read
                sl.Add(r.Item("County"), r.Item("County"))
            Loop
            r.Close()
            oCmd.CommandText = "select distinct County from Properties where State = '" & EscapeSql(sState) & "' order by County"
            r = oCmd.ExecuteReader
            Do While r.Read
                ' ContainsKey stops a county found in both tables from being added twice, which
                ' SortedList.Add would reject with an exception.
                If Not sl.ContainsKey(r.Item("County")) Then
                    sl.Add(r.Item("County"), r.Item("County"))
                End If
            Loop
            r.Close()
        End If
        Return sl
    End Function
    ''' <summary>
    ''' Same merge as the county list, narrowed to one state and county and returning townships.
    ''' </summary>
    Public Function PrincipalMeridianTownshipList(ByVal sState As String, ByVal sCounty As String) As SortedList
        Dim sl As New SortedList
        If EstablishConnection() Then
            Dim r As SQLiteDataReader
            oCmd.Connection = oConn
            oCmd.CommandText = "select distinct Township from PrincipalMeridian where State = '" & EscapeSql(sState) & "' and County = '" & EscapeSql(sCounty) & "' order by Township"
            r = oCmd.ExecuteReader
            Do While r.Read
                sl.Add(r.Item("Township"), r.Item("Township"))
            Loop
            r.Close()
            oCmd.CommandText = "select distinct Township from Properties where State = '" & EscapeSql(sState) & "' and County = '" & EscapeSql(sCounty) & "' order by Township"
            r = oCmd.ExecuteReader
            Do While r.Read
                If Not sl.ContainsKey(r.Item("Township")) Then
                    sl.Add(r.Item("Township"), r.Item("Township"))
                End If
            Loop
            r.Close()
        End If
        Return sl
    End Function
    ''' <summary>
    ''' Same merge again, narrowed to state, county and township and returning ranges. No error
    ''' handler, so a failing query reaches the caller.
    ''' </summary>
    Public Function PrincipalMeridianRangeList(ByVal sState As String, ByVal sCounty As String, ByVal sTownship As String) As SortedList
        Dim sl As New SortedList
        If EstablishConnection() Then
            Dim r As SQLiteDataReader
            oCmd.Connection = oConn
            oCmd.CommandText = "select distinct Range from PrincipalMeridian where State = '" & EscapeSql(sState) & "' and County = '" & EscapeSql(sCounty) & "' and Township = '" & EscapeSql(sTownship) & "' order by Range"
            r = oCmd.ExecuteReader
            Do While r.Read
                sl.Add(r.Item("Range"), r.Item("Range"))
            Loop
            r.Close()
            oCmd.CommandText = "select distinct Range from Properties where State = '" & EscapeSql(sState) & "' and County = '" & EscapeSql(sCounty) & "' and Township = '" & EscapeSql(sTownship) & "' order by Range"
            r = oCmd.ExecuteReader
            Do While r.Read
                If Not sl.ContainsKey(r.Item("Range")) Then
                    sl.Add(r.Item("Range"), r.Item("Range"))
                End If
            Loop
            r.Close()
        End If
        Return sl
    End Function

    ''' <summary>
    ''' Removes every stored unit-of-measure row and returns "" on success.
    ''' UnitOfMeasureUserDefinedSave relies on this before re-inserting.
    ''' </summary>
    Public Function UnitOfMeasureUserDefinedDelete() As String
        On Error GoTo ErrorHandler
100:
        Dim sError As String
110:
        sError = ""
200:
        If Not EstablishConnection() Then
            sError = "Error during save: Connection could not be established"
        Else
210:
            oCmd.Connection = oConn
220:
            oCmd.CommandText = "delete from UnitOfMeasureUserDefined"
230:
            oCmd.ExecuteNonQuery()
        End If
999:
        Return sError
ErrorHandler:
        Return "Error during save: Please retry."
    End Function
    ''' <summary>
    ''' Returns the stored rows ordered by StandingTree, DBH and Length, or Nothing without a
    ''' connection. UnitOfMeasureUserDefinedDisplayRead returns an empty table in that case instead.
    ''' Storing into the typed columns converts each value; one that cannot convert throws to the
    ''' caller, as there is no handler.
    ''' </summary>
    Public Function UnitOfMeasureUserDefinedRead() As DataTable
        Dim dt As DataTable
        Dim dr As DataRow
        Dim r As SQLiteDataReader

        dt = New DataTable
        dt.Columns.Add("StandingTree", Type.GetType("System.Int32"))
        dt.Columns.Add("DBH", Type.GetType("System.Int32"))
        dt.Columns.Add("Length", Type.GetType("System.Decimal"))
        dt.Columns.Add("Volume", Type.GetType("System.Int32"))

        If EstablishConnection() Then
            oCmd.Connection = oConn
            oCmd.CommandText = "select * from UnitOfMeasureUserDefined order by StandingTree, DBH, Length"
            r = oCmd.ExecuteReader
            If r.HasRows Then
                While r.Read
                    dr = dt.NewRow
                    dr.Item("StandingTree") = r.Item("StandingTree")
                    dr.Item("DBH") = r.Item("DBH")
                    dr.Item("Length") = r.Item("Length")
                    dr.Item("Volume") = r.Item("Volume")
                    dt.Rows.Add(dr)
                End While
            End If
            ' Assigning the function name sets the return value without leaving, so r.Close still
            ' runs before the function ends.
            UnitOfMeasureUserDefinedRead = dt
            r.Close()
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Replace-all save: it deletes every stored row, then inserts each row of the given table. If
    ''' an insert fails partway, the deleted rows are not restored here and the rows inserted so far
    ''' remain.
    ''' </summary>
    Public Function UnitOfMeasureUserDefinedSave(ByVal dtUnitOfMeasureUserDefined As DataTable) As String
        On Error GoTo ErrorHandler
100:
        Dim dr As DataRow
        Dim sError As String

110:
        sError = ""
200:
        If Not EstablishConnection() Then
            sError = "Error during save: Connection could not be established"
        Else
210:
            ' A non-empty message from the delete is returned as is, and no inserts run.
            sError = UnitOfMeasureUserDefinedDelete()
            If Len(sError) <= 0 Then
300:
                oCmd.Connection = oConn
310:
                For Each dr In dtUnitOfMeasureUserDefined.Rows
320:
                    ' The four values are spliced in unquoted, so each must render as a plain
                    ' number.
                    oCmd.CommandText = "insert into UnitOfMeasureUserDefined (StandingTree, DBH, Length, Volume) values (" & dr.Item("StandingTree") & ", " & dr.Item("DBH") & ", " & dr.Item("Length") & ", " & dr.Item("Volume") & ");"
340:
                    oCmd.ExecuteNonQuery()
                Next dr
            End If
        End If
999:
        Return sError
ErrorHandler:
        Return "Internal Error (" & Err.Erl & "): " & Err.Description
    End Function

    ''' <summary>
    ''' Same pattern as UnitOfMeasureUserDefinedDelete, aimed at the display table.
    ''' </summary>
    Public Function UnitOfMeasureUserDefinedDisplayDelete() As String
        On Error GoTo ErrorHandler
100:
        Dim sError As String
110:
        sError = ""
200:
        If Not EstablishConnection() Then
            sError = "Error during save: Connection could not be established"
        Else
210:
            oCmd.Connection = oConn
220:
            oCmd.CommandText = "delete from UnitOfMeasureUserDefinedDisplay"
230:
            oCmd.ExecuteNonQuery()
        End If
999:
        Return sError
ErrorHandler:
        Return "Error during save: Please retry."
    End Function

    ''' <summary>
    ''' Returns the stored display row (the 16-ft flag and the display name), or an empty table with
    ''' both columns when there is none or no connection.
    ''' </summary>
    Public Function UnitOfMeasureUserDefinedDisplayRead() As DataTable
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim r As SQLiteDataReader

        dt.Columns.Add("SixteenFt", Type.GetType("System.Int32"))
        dt.Columns.Add("DisplayName", Type.GetType("System.String"))

        If EstablishConnection() Then
            oCmd.Connection = oConn
            oCmd.CommandText = "select SixteenFt, DisplayName from UnitOfMeasureUserDefinedDisplay"
            r = oCmd.ExecuteReader
            While r.Read
                dr = dt.NewRow
                dr.Item("SixteenFt") = r.Item("SixteenFt")
                dr.Item("DisplayName") = r.Item("DisplayName")
                dt.Rows.Add(dr)
            End While
            r.Close()
        End If
        Return dt
    End Function

    ''' <summary>
    ''' Replaces the stored display rows with the rows of the given table. Returns "" on success.
    ''' </summary>
    Public Function UnitOfMeasureUserDefinedDisplaySave(ByVal dtDisplay As DataTable) As String
        On Error GoTo ErrorHandler
        Dim dr As DataRow
        Dim sError As String

        ' No EstablishConnection call of its own: it relies on the delete having opened oConn, so
        ' the delete must run first.
        sError = UnitOfMeasureUserDefinedDisplayDelete()
        If Len(sError) <= 0 Then
            oCmd.Connection = oConn
            oCmd.CommandText = "insert into UnitOfMeasureUserDefinedDisplay (SixteenFt, DisplayName) values (@SixteenFt, @DisplayName)"
            For Each dr In dtDisplay.Rows
                ' AddWithValue appends, so parameters are cleared for each row. Without this, a
                ' second row would add a second @SixteenFt parameter alongside the first.
                oCmd.Parameters.Clear()
                oCmd.Parameters.AddWithValue("@SixteenFt", dr.Item("SixteenFt"))
                oCmd.Parameters.AddWithValue("@DisplayName", dr.Item("DisplayName"))
                oCmd.ExecuteNonQuery()
            Next dr
        End If
        Return sError
ErrorHandler:
        Return "Internal Error (" & Err.Erl & "): " & Err.Description
    End Function

    ''' <summary>
    ''' Returns the practices (PracticeID first, then Practice), an empty table when there is no
    ''' connection.
    ''' </summary>
    Public Function PracticesRead() As DataTable
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim r As SQLiteDataReader

        dt.Columns.Add("PracticeID", Type.GetType("System.Int32"))
        dt.Columns.Add("Practice", Type.GetType("System.String"))

        If EstablishConnection() Then
            oCmd.Connection = oConn
            ' Rows come back ordered by practice name, not by ID.
            oCmd.CommandText = "select PracticeID, Practice from Practices order by Practice"
            r = oCmd.ExecuteReader
            While r.Read
                dr = dt.NewRow
                dr.Item("PracticeID") = r.Item("PracticeID")
                dr.Item("Practice") = r.Item("Practice")
                dt.Rows.Add(dr)
            End While
            r.Close()
        End If
        Return dt
    End Function

    ''' <summary>
    ''' Returns the ID of the named practice, 0 when there is none.
    ''' </summary>
    Public Function PracticesReadByPractice(ByVal sPractice As String) As Integer
        ' On Error jumps to the label at the end, so a failure returns the value already set, 0.
        ' Trim lets a name with surrounding spaces match the stored name. Option Compare Text does
        ' not apply to the SQL "=" comparison.
        On Error GoTo ErrorHandler
        PracticesReadByPractice = 0
        If EstablishConnection() Then
            oCmd.Connection = oConn
            oCmd.CommandText = "select PracticeID from Practices where Practice = @Practice"
            oCmd.Parameters.Clear()
            oCmd.Parameters.AddWithValue("@Practice", Trim(sPractice))
            Dim oID As Object = oCmd.ExecuteScalar
            ' ExecuteScalar gives Nothing when no row matches. IsNumeric rejects that and DBNull,
            ' leaving the result at 0.
            If IsNumeric(oID) Then PracticesReadByPractice = CInt(oID)
        End If
' The label is also reached by falling through on success; no statement follows it, so the
' function simply returns.
ErrorHandler:
    End Function

    ''' <summary>
    ''' Returns the name of the practice with this ID, "" for 0 or an unknown ID.
    ''' </summary>
    Public Function PracticesReadByPracticeID(ByVal iPracticeID As Integer) As String
        On Error GoTo ErrorHandler
        PracticesReadByPracticeID = ""
        If EstablishConnection() Then
            oCmd.Connection = oConn
            oCmd.CommandText = "select Practice from Practices where PracticeID = @PracticeID"
            oCmd.Parameters.Clear()
            oCmd.Parameters.AddWithValue("@PracticeID", iPracticeID)
            Dim oPractice As Object = oCmd.ExecuteScalar
            ' A null or missing name leaves the result as "".
            If Not IsNothing(oPractice) AndAlso Not IsDBNull(oPractice) Then PracticesReadByPracticeID = oPractice
        End If
ErrorHandler:
    End Function

    ''' <summary>
    ''' PracticeID 0 inserts a new practice (the database gives the ID), any other ID updates that
    ''' practice. Returns "" on success.
    ''' </summary>
    Public Function PracticesSave(ByVal drPractices As DataRow) As String
        On Error GoTo ErrorHandler
        If Not EstablishConnection() Then
            Return "Error during save: Connection could not be established"
        End If
        oCmd.Connection = oConn
        oCmd.Parameters.Clear()
        ' A new practice's ID, assigned by the database, is not returned; callers learn it by
        ' reading the practices again. Parameters are cleared first because the shared command may
        ' still hold values from an earlier call.
        If drPractices.Item("PracticeID") = 0 Then
            oCmd.CommandText = "insert into Practices (Practice) values (@Practice)"
        Else
            oCmd.CommandText = "update Practices set Practice = @Practice where PracticeID = @PracticeID"
            oCmd.Parameters.AddWithValue("@PracticeID", drPractices.Item("PracticeID"))
        End If
        oCmd.Parameters.AddWithValue("@Practice", drPractices.Item("Practice"))
        oCmd.ExecuteNonQuery()
        Return ""
ErrorHandler:
        Return "Error during save: Please retry."
    End Function

    ''' <summary>
    ''' Deletes the practice with this ID. Returns "" on success.
    ''' </summary>
    Public Function PracticesDelete(ByVal iPracticeID As Integer) As String
        On Error GoTo ErrorHandler
        If Not EstablishConnection() Then
            Return "Error during save: Connection could not be established"
        End If
        oCmd.Connection = oConn
        oCmd.CommandText = "delete from Practices where PracticeID = @PracticeID"
        oCmd.Parameters.Clear()
        oCmd.Parameters.AddWithValue("@PracticeID", iPracticeID)
        ' The number of affected rows is not checked, so an ID that does not exist still returns
        ' "".
        oCmd.ExecuteNonQuery()
        Return ""
ErrorHandler:
        Return "Error during save: Please retry."
    End Function

End Class
