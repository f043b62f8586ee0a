' Saves and deletes plots, and saves, reads and deletes each plot's trees in a SQLite database
' through the shared oConn connection and oCmd command. It also writes per-tree calculation rows
' and fills in their average diameters. Plots are keyed by the text of their Created date, and
' trees point at their plot through Plot. TreesCalc rows join to trees on Created plus TreeID, so
' every lookup depends on dates being written and compared in the same text form. TreesSave
' replaces a plot's trees inside one transaction, and PlotsDelete and TreesSave both remove trees
' through TreesDelete.
Imports System.Data.SQLite

Partial Public Class MainIO

#Region "methods"

#Region "plots"

    ''' <summary>
    ''' Returns an empty string on success or a message for the user. Notes must be non-blank and
    ''' Stand must parse as a date, since stands are joined by their Created date. Errors jump to
    ''' PROC_ERR, whose message carries Err.Erl, the last numbered label reached, such as 440 when
    ''' the execute fails.
    ''' </summary>
    Public Function PlotsSave(ByVal drPlots As DataRow) As String
        On Error GoTo PROC_ERR

100:    Dim sMessage As String = ""

200:    If Len(Trim(drPlots("Notes"))) = 0 Then
            sMessage = "Error during save: Please verify description is entered"
        Else
210:        If Not IsDate(drPlots("Stand")) Then
                sMessage = "Error during save: Please verify stand is selected"
            End If
        End If

400:    If Len(Trim(sMessage)) = 0 Then

            ' Without a connection only the message is returned and nothing is written.
            If Not EstablishConnection() Then
                sMessage = "Error during save: Connection could not be established"
            Else

410:            oCmd.Connection = oConn

                ' oCmd is shared by every method here, so leftover parameters are cleared before
                ' new ones are added.
                oCmd.Parameters.Clear()
                oCmd.Parameters.AddWithValue("@Notes", CStr(drPlots("Notes")))
                oCmd.Parameters.AddWithValue("@Stand", CStr(drPlots("Stand")))
                ' Now goes in as its string form and, on insert, becomes both Created and
                ' LastUpdate; that text is the plot's key from then on.
                oCmd.Parameters.AddWithValue("@Now", CStr(Now()))

                ' insert or update
420:            If DateDiff(DateInterval.Day, #1/1/1900#, drPlots("Created")) < 1 Then
                    ' A Created on 1/1/1900 or earlier counts as a new plot. A default Date of
                    ' 1/1/0001 gives a large negative DateDiff and #1/1/1900# gives 0, both below
                    ' 1, so the row is inserted; any later Created selects the update.
                    oCmd.CommandText = "insert into Plots (Notes,Stand,Created,LastUpdate) values (" & _
                    "@Notes,@Stand,@Now,@Now)"
                Else
430:                oCmd.Parameters.AddWithValue("@Created", CStr(drPlots("Created")))
                    ' The plot is found by the text of its Created value. An update that matches
                    ' no row changes nothing and still returns an empty string.
                    oCmd.CommandText = "update Plots set Notes = @Notes, LastUpdate = @Now, " & _
                    "Stand = @Stand where Created = @Created"
                End If

440:            oCmd.ExecuteNonQuery()
                oCmd.Parameters.Clear()
            End If

        End If

999:    Return sMessage

PROC_ERR:
        Return "Internal Error (" & Err.Erl & "): " & Err.Description

    End Function

    ''' <summary>
    ''' Deletes the plot whose Created text equals dtCreated.ToString, then its trees. The message
    ''' TreesDelete returns is not passed on, so the result reflects only the connection check and
    ''' the plot delete. If the plot delete throws, the trees are left untouched and the generic
    ''' retry message is returned.
    ''' </summary>
    Public Function PlotsDelete(ByVal dtCreated As Date) As String
        On Error GoTo PROC_ERR

100:    Dim sMessage As String = ""

200:    If Not EstablishConnection() Then
            sMessage = "Error during save: Connection could not be established"

        Else

210:        oCmd.Connection = oConn

220:        oCmd.CommandText = "delete from Plots where Created = '" & _
                dtCreated.ToString & "'"
230:        oCmd.ExecuteNonQuery()

300:        TreesDelete(dtCreated)
        End If


999:    Return sMessage

PROC_ERR:
        Return "Error during save: Please retry."

    End Function

#End Region

#Region "trees"

    ''' <summary>
    ''' Returns one plot's trees in a table with fixed column types, an empty table when the plot
    ''' has none, or Nothing without a connection. Trees are matched on dtPlot.ToString and sorted
    ''' by the tenth Trees column, descending. No error handler guards it, so a failed query or a
    ''' value that does not fit its column throws to the caller.
    ''' </summary>
    Public Function TreesRead(ByVal dtPlot As Date) As DataTable
        Dim row As DataRow
        Dim oDataTable As New DataTable

        oDataTable.Columns.Add("SpeciesCode", System.Type.GetType("System.String"))
        oDataTable.Columns.Add("DBH", System.Type.GetType("System.Int32"))
        oDataTable.Columns.Add("Length", System.Type.GetType("System.Decimal"))
        oDataTable.Columns.Add("ClassID", System.Type.GetType("System.String"))
        oDataTable.Columns.Add("TenYear", System.Type.GetType("System.String"))
        oDataTable.Columns.Add("Quantity", System.Type.GetType("System.Int32"))
        oDataTable.Columns.Add("TaperFactor", System.Type.GetType("System.Int32"))
        oDataTable.Columns.Add("Plot", System.Type.GetType("System.DateTime"))
        oDataTable.Columns.Add("Created", System.Type.GetType("System.DateTime"))
        oDataTable.Columns.Add("LastUpdate", System.Type.GetType("System.DateTime"))
        oDataTable.Columns.Add("TreeID", System.Type.GetType("System.Int32"))

        If EstablishConnection() Then

            oCmd.Connection = oConn
            oCmd.CommandText = "select * from Trees where Plot = '" & dtPlot.ToString & "' order by 10 desc"

            Dim reader As SQLiteDataReader
            reader = oCmd.ExecuteReader

            If reader.HasRows Then
                While reader.Read()
                    row = oDataTable.NewRow
                    row("SpeciesCode") = reader("SpeciesCode")
                    row("DBH") = reader("DBH")
                    row("Length") = reader("Length")
                    row("ClassID") = reader("ClassID")
                    row("TenYear") = reader("TenYear")
                    row("Quantity") = reader("Quantity")
                    row("TaperFactor") = reader("TaperFactor")
                    row("Plot") = reader("Plot")
                    row("Created") = reader("Created")
                    row("LastUpdate") = reader("LastUpdate")
                    row("TreeID") = reader("TreeID")
                    oDataTable.Rows.Add(row)
                End While
            End If

            reader.Close()

            Return oDataTable

        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Replaces a plot's trees with the rows of dtTrees and stamps each with the current time as
    ''' Created and LastUpdate. Because Created is fresh on every save, TreesCalc rows written
    ''' against an earlier save no longer join to these trees.
    ''' </summary>
    Public Function TreesSave(ByVal dtPlot As Date, ByVal dtTrees As DataTable) As String
        On Error GoTo PROC_ERR

100:    Dim sMessage As String = ""

110:    Dim row As DataRow
120:    Dim tblSpecies As DataTable = SpeciesRead()
        ' Starts as Nothing so PROC_ERR can tell whether a transaction was opened before the
        ' error, for example when SpeciesRead fails first.
        Dim oTrans As SQLiteTransaction = Nothing

200:    If Not EstablishConnection() Then
            sMessage = "Error during save: Connection could not be established"
        Else

            ' The delete and the inserts stand or fall together, so a row that fails keeps the old trees.
            oTrans = oConn.BeginTransaction()
210:        sMessage = TreesDelete(dtPlot)

            ' When TreesDelete reports a message, the inserts are skipped, the transaction is
            ' still committed, and that message is returned.
            If Len(sMessage) <= 0 Then

220:            Dim treeID As Integer = 0
                Dim taperFactor As Integer
300:            oCmd.Connection = oConn

310:            For Each row In dtTrees.Rows
                    ' TreeID restarts at 1 on each save and follows the row order of dtTrees, so
                    ' it is unique only within one plot's save.
                    treeID = treeID + 1
320:                Dim rows As DataRow() = tblSpecies.Select("Code = '" & row("SpeciesCode") & "'")
                    ' The taper factor comes from the species whose Code matches. A species with
                    ' TaperFactor 80 gives 80; a missing species or a non-numeric TaperFactor
                    ' gives 78, so unknown codes still save.
                    If rows.Length() = 0 Then
                        taperFactor = 78
                    Else
                        If IsNumeric(rows(0)("TaperFactor")) Then
                            taperFactor = rows(0)("TaperFactor")
                        Else
                            taperFactor = 78
                        End If
                    End If

330:                oCmd.Parameters.Clear()
                    oCmd.Parameters.AddWithValue("@SpeciesCode", row("SpeciesCode").ToString())
                    oCmd.Parameters.AddWithValue("@ClassID", row("ClassID").ToString())
                    oCmd.Parameters.AddWithValue("@TenYear", row("TenYear").ToString())
                    ' A blank or non-numeric DBH, Length or Quantity makes CInt or CDbl fail. The
                    ' method then returns the internal error and the plot's old trees stay.
                    oCmd.Parameters.AddWithValue("@DBH", CInt(row("DBH")))
                    oCmd.Parameters.AddWithValue("@Length", CDbl(row("Length")))
                    oCmd.Parameters.AddWithValue("@Quantity", CInt(row("Quantity")))
                    ' Str plus Trim turns 80 into "80" without the leading space Str gives
                    ' positive numbers. The plot date is written in its default string form, which
                    ' must match the text the plot was keyed with.
                    oCmd.CommandText = "insert into Trees (SpeciesCode,ClassID,DBH,Length,TenYear,Quantity,TaperFactor,Plot,Created,LastUpdate,TreeID) values (" & _
                        "@SpeciesCode" & _
                        ",@ClassID," & _
                        "@DBH," & _
                        "@Length," & _
                        "@TenYear," & _
                        "@Quantity," & _
                        Trim(Str(taperFactor)) & ",'" & _
                        dtPlot & "'," & _
                        "'" & Now() & "','" & Now() & "'," & _
                        Trim(Str(treeID)) & ")"

340:                oCmd.ExecuteNonQuery()
                Next

                oCmd.Parameters.Clear()

            End If
            oTrans.Commit()

        End If

999:    Return sMessage

PROC_ERR:
        ' Rollback runs only when BeginTransaction was reached.
        If Not oTrans Is Nothing Then oTrans.Rollback()
        Return "Internal Error (" & Err.Erl & "): " & Err.Description

    End Function

    ''' <summary>
    ''' Removes every tree whose Plot text equals dtPlot.ToString. It returns an empty string, the
    ''' connection message, or the generic retry message on any error.
    ''' </summary>
    Public Function TreesDelete(ByVal dtPlot As Date) As String
        On Error GoTo PROC_ERR

100:    Dim sMessage As String = ""

200:    If Not EstablishConnection() Then
            sMessage = "Error during save: Connection could not be established"

        Else

210:        oCmd.Connection = oConn

220:        oCmd.CommandText = "delete from Trees where Plot = '" & _
                dtPlot.ToString & "'"
230:        oCmd.ExecuteNonQuery()

        End If


999:    Return sMessage

PROC_ERR:
        Return "Error during save: Please retry."

    End Function

#End Region

#Region "treescalc"

    ''' <summary>
    ''' Inserts one calculation row keyed by the tree's Created text and TreeID, with every value
    ''' written into the SQL text. Str uses a period as the decimal separator in any culture, and
    ''' Trim drops its leading space, so 12.5 becomes "12.5". The average columns, TotalNo and
    ''' TotalNoByClass start at 0; the two averaging methods below fill AveDiameterBySpecies and
    ''' AveDiameterByClass.
    ''' </summary>
    Public Function TreesCalcSave(ByVal dtCreated As Date, ByVal iTreeID As Integer, ByVal dTreeCount As Decimal, _
                                  ByVal dBasalArea As Decimal, ByVal dVolume As Decimal, ByVal iNumberOfPlots As Integer, _
                                  ByVal i2InchDiameter As Integer, ByVal dWeighted As Decimal) As String

        On Error GoTo PROC_ERR

100:    If Not EstablishConnection() Then Return "Error"

200:    oCmd.Connection = oConn

210:    oCmd.CommandText = "insert into TreesCalc (Created,TreeID,TreeCount,BasalArea,Volume,NumberOfPlots,TwoInchDiameter,AveDiameterBySpecies,AveDiameterByClass,AveDiameterByClassSpecies,Weighted,TotalNo,TotalNoByClass) values ('" & _
        dtCreated.ToString() & "'," & _
        Trim(Str(iTreeID)) & "," & _
        Trim(Str(dTreeCount)) & "," & _
        Trim(Str(dBasalArea)) & "," & _
        Trim(Str(dVolume)) & "," & _
        Trim(Str(iNumberOfPlots)) & "," & _
        Trim(Str(i2InchDiameter)) & "," & _
        "0,0,0," & _
        Trim(Str(dWeighted)) & ",0,0);"

220:    oCmd.ExecuteNonQuery()

999:    Return ""

PROC_ERR:
        Return "Internal Error (" & Err.Erl & "): " & Err.Description

    End Function

    ''' <summary>
    ''' Inserts one timber row with TreeVolume 0. Only the trimmed ClassID is a parameter, and the
    ''' numbers use TreesCalcSave's Str and Trim formatting and its return values.
    ''' </summary>
    Public Function TreesCalcTimberSave(ByVal dtCreated As Date, ByVal iTreeID As Integer, ByVal sClassID As String, _
        ByVal dSplit As Decimal, ByVal dVolume As Decimal) As String

        On Error GoTo PROC_ERR

100:    If Not EstablishConnection() Then Return "Error"

200:    oCmd.Connection = oConn

210:    oCmd.Parameters.Clear()
        oCmd.Parameters.AddWithValue("@ClassID", Trim(sClassID))
        oCmd.CommandText = "insert into TreesCalcTimber (Created,TreeID,ClassID,Split,Volume,TreeVolume) values ('" & _
        dtCreated.ToString() & "'," & _
        Trim(Str(iTreeID)) & "," & _
        "@ClassID," & _
        Trim(Str(dSplit)) & "," & _
        Trim(Str(dVolume)) & ",0);"

220:    oCmd.ExecuteNonQuery()
        oCmd.Parameters.Clear()

999:    Return ""

PROC_ERR:
        Return "Internal Error (" & Err.Erl & "): " & Err.Description

    End Function

    ''' <summary>
    ''' A first query sums TreeCount times Quantity per property, stand and species. Per group, a
    ''' second query reads each tree's DBH and TreeCount and queues DBH times TreeCount over that
    ''' sum as AveDiameterBySpecies. Example: trees with DBH 10, TreeCount 2 and DBH 14, TreeCount
    ''' 1, both Quantity 1, sum to 3, giving 6.667 and 4.667, which add to the weighted mean 11.333.
    ''' EstablishConnection is not called and no handler exists, so oConn must be open and failures
    ''' throw.
    ''' </summary>
    Public Function TreesCalcAveDiameterBySpecies()

        ' set connection
        oCmd.Connection = oConn
        ' A tree without a matching TreesCalc row drops out of the join and adds nothing to the
        ' sums.
        oCmd.CommandText = "select a.Property, b.Stand, c.SpeciesCode, sum((d.TreeCount * c.Quantity)) " & _
                            "from Stands a, Plots b, Trees c, TreesCalc d " & _
                            "where a.Created = b.Stand " & _
                            "and b.Created = c.Plot " & _
                            "and c.Created = d.Created " & _
                            "and c.TreeID = d.TreeID " & _
                            "group by a.Property, b.Stand, c.SpeciesCode " & _
                            "order by a.Property, b.Stand, c.SpeciesCode"

        ' read
        Dim reader As SQLiteDataReader
        reader = oCmd.ExecuteReader()
        Dim row As DataRow, dt As New DataTable()

        ' create datatable
        dt.Columns.Add("Property", GetType(String))
        dt.Columns.Add("Stand", GetType(String))
        dt.Columns.Add("SpeciesCode", GetType(String))
        dt.Columns.Add("SumQty", GetType(Decimal))

        If reader.HasRows Then
            While reader.Read()

                ' create row, add to collection
                row = dt.NewRow
                row("Property") = reader("Property")
                row("Stand") = reader("Stand")
                row("SpeciesCode") = reader("SpeciesCode")
                row("SumQty") = reader(3)
                dt.Rows.Add(row)

            End While

        End If

        ' close reader
        reader.Close()

        ' placeholder for updates
        Dim sl As New SortedList()
        ' count keys the queued updates from 1 across all groups; with no rows the final loop runs
        ' zero times.
        Dim count As Integer = 1

        ' loop thru datatable
        For Each row In dt.Rows

            ' select
            oCmd.Parameters.Clear()
            oCmd.Parameters.AddWithValue("@Property", row("Property").ToString())
            oCmd.Parameters.AddWithValue("@Stand", row("Stand").ToString())
            oCmd.Parameters.AddWithValue("@SpeciesCode", row("SpeciesCode").ToString())
            oCmd.CommandText = "select c.Created, c.TreeID, c.DBH, d.TreeCount " & _
                                "from Stands a, Plots b, Trees c, TreesCalc d " & _
                                "where a.Created = b.Stand " & _
                                "and b.Created = c.Plot " & _
                                "and c.Created = d.Created " & _
                                "and c.TreeID = d.TreeID " & _
                                "and a.Property = @Property " & _
                                "and Stand = @Stand " & _
                                "and SpeciesCode = @SpeciesCode " & _
                                "order by a.Property, b.Stand, c.Created, c.TreeID"

            ' read
            reader = oCmd.ExecuteReader()

            ' loop
            Try
                While reader.Read()

                    ' calc avg
                    Dim dia As Decimal

                    dia = reader("DBH") * reader("TreeCount")
                    ' A SumQty of 0 makes this Decimal division throw. Because updates run only
                    ' after all reading, none is applied then.
                    dia = dia / row("SumQty")

                    ' save the sql to a sortedlist
                    sl.Add(count, "update TreesCalc set AveDiameterBySpecies = " & Trim(Str(dia)) & _
                          " where Created = '" & reader("Created") & "' and TreeID = " & reader("TreeID"))

                    ' set counter
                    count = count + 1

                End While
            Finally

                ' close
                reader.Close()
            End Try

        Next

        oCmd.Parameters.Clear()

        ' loop and process
        For j As Integer = 1 To (count - 1)
            ' Updates run only after every reader is closed, each through its own command on
            ' oConn, so oCmd and its parameters are not disturbed.
            Using oCmd2 As New SQLiteCommand(oConn)

                ' set command
                oCmd2.CommandText = sl(j)

                ' execute
                oCmd2.ExecuteNonQuery()

            End Using
        Next

        GC.Collect()

        Return ""

    End Function

    ''' <summary>
    ''' Works like the species version but groups by ClassID and writes AveDiameterByClass. It has
    ''' the same preconditions: an open oConn, no error handler, and a zero class sum that throws
    ''' before any update is applied.
    ''' </summary>
    Public Function TreesCalcAveDiameterByClass()

        ' set connection
        oCmd.Connection = oConn
        oCmd.CommandText = "select a.Property, b.Stand, c.ClassID, sum((d.TreeCount * c.Quantity)) " & _
                            "from Stands a, Plots b, Trees c, TreesCalc d " & _
                            "where a.Created = b.Stand " & _
                            "and b.Created = c.Plot " & _
                            "and c.Created = d.Created " & _
                            "and c.TreeID = d.TreeID " & _
                            "group by a.Property, b.Stand, c.ClassID " & _
                            "order by a.Property, b.Stand, c.ClassID"

        ' read
        Dim reader As SQLiteDataReader
        reader = oCmd.ExecuteReader()
        Dim row As DataRow, dt As New DataTable()

        ' create datatable
        dt.Columns.Add("Property", GetType(String))
        dt.Columns.Add("Stand", GetType(String))
        dt.Columns.Add("ClassID", GetType(String))
        dt.Columns.Add("SumQty", GetType(Decimal))

        If reader.HasRows Then
            While reader.Read()

                ' create row, add to collection
                row = dt.NewRow
                row("Property") = reader("Property")
                row("Stand") = reader("Stand")
                row("ClassID") = reader("ClassID")
                row("SumQty") = reader(3)
                dt.Rows.Add(row)

            End While

        End If

        ' close reader
        reader.Close()

        ' placeholder for updates
        Dim sl As New SortedList()
        Dim count As Integer = 1

        ' loop thru datatable
        For Each row In dt.Rows

            ' select
            oCmd.Parameters.Clear()
            oCmd.Parameters.AddWithValue("@Property", row("Property").ToString())
            oCmd.Parameters.AddWithValue("@Stand", row("Stand").ToString())
            oCmd.Parameters.AddWithValue("@ClassID", row("ClassID").ToString())
            oCmd.CommandText = "select c.Plot, c.Created, c.TreeID, c.DBH, d.TreeCount " & _
                                "from Stands a, Plots b, Trees c, TreesCalc d " & _
                                "where a.Created = b.Stand " & _
                                "and b.Created = c.Plot " & _
                                "and c.Created = d.Created " & _
                                "and c.TreeID = d.TreeID " & _
                                "and a.Property = @Property " & _
                                "and Stand = @Stand " & _
                                "and ClassID = @ClassID " & _
                                "order by a.Property, b.Stand, c.Created, c.TreeID"

            ' read
            reader = oCmd.ExecuteReader()

            ' loop
            Try
                While reader.Read()

                    ' calc avg
                    Dim dia As Decimal

                    dia = reader("DBH") * reader("TreeCount")
                    ' The queued update targets the row by the same Created text and TreeID pair
                    ' the join used.
                    dia = dia / row("SumQty")

                    ' save the sql to a sortedlist
                    sl.Add(count, "update TreesCalc set AveDiameterByClass = " & Trim(Str(dia)) & _
                          " where Created = '" & reader("Created") & "' and TreeID = " & reader("TreeID"))

                    ' set counter
                    count = count + 1

                End While
            Finally

                ' close
                reader.Close()
            End Try

        Next

        oCmd.Parameters.Clear()

        ' loop and process
        For j As Integer = 1 To (count - 1)
            Using oCmd2 As New SQLiteCommand(oConn)

                ' set command
                oCmd2.CommandText = sl(j)

                ' execute
                oCmd2.ExecuteNonQuery()

            End Using
        Next

        GC.Collect()

        Return ""

    End Function

#End Region

#End Region

End Class
