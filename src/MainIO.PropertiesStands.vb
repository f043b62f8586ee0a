' Saves, reads and deletes property, stand and plot records in a SQLite database through the
' class's shared oCmd and oConn, which EstablishConnection must make ready before each use. Each
' record is keyed by its Created timestamp, stored as text, and a child row points at its parent
' by that same value: a stand's Property and a plot's Stand. Save methods validate a DataRow, then
' insert when Created is still a placeholder date or update the row with matching Created,
' returning "" on success or a message otherwise. Property and stand deletes remove their own row,
' then walk down through stands, plots and trees and delete the innermost records first.
Imports System.Data.SQLite

Partial Public Class MainIO

#Region "Properties"

    ''' <summary>
    ''' Validates one property row and writes it. The first failed check sets the message and stops
    ''' the write, so only one problem is reported per call.
    ''' </summary>
    Public Function PropertiesSave(ByVal drProperties As System.Data.DataRow) As String

        ' Err.Erl reports the last numeric label passed in the internal error text, so "Internal
        ' Error (420)" points at the insert or update step. Keep the labels with their steps when
        ' moving code.
        On Error GoTo PropertiesSave_Error

100:
        Dim sMsg As String
110:
        sMsg = ""

120:
        Dim sTimber As String = "0"
        ' Timber is reduced to the literal "0" or "1" here because it is joined into the SQL text
        ' below rather than bound as a parameter.
        If CBool(drProperties("Timber")) Then sTimber = "1"

200:
        If Len(Trim(drProperties("State"))) = 0 Then
            sMsg = "Error during save: Please verify State is entered"
210:
        ElseIf Len(Trim(drProperties("Section"))) = 0 Then
            sMsg = "Error during save: Please verify section is entered"

220:
        ElseIf Len(Trim(drProperties("Township"))) = 0 Then
            sMsg = "Error during save: Please verify township is entered"

230:
        ElseIf Len(Trim(drProperties("County"))) = 0 Then
            sMsg = "Error during save: Please verify county is entered"

240:
        ElseIf Not IsDate(drProperties("LandOwner")) Then
            ' LandOwner has to pass IsDate, so a blank or non-date value is rejected as not
            ' selected.
            sMsg = "Error during save: Please verify landowner is selected"

250:
        ElseIf Len(Trim(drProperties("Range"))) = 0 Then
            sMsg = "Error during save: Please verify range is entered"

        End If

400:
        ' Only an empty message lets the write go ahead, so the connection is not touched when
        ' validation fails.
        If Len(Trim(sMsg)) = 0 Then
            If Not EstablishConnection() Then
                sMsg = "Error during save: Connection could not be established"
            Else

410:
                ' oCmd and oConn are shared across these methods, so each method that runs SQL
                ' re-points the command at the connection and clears leftover parameters before
                ' adding its own.
                oCmd.Connection = oConn

420:
                oCmd.Parameters.Clear()
                ' ToSqlText turns a null column into empty text, so missing values are stored as
                ' "" rather than NULL.
                oCmd.Parameters.AddWithValue("@Description", ToSqlText(drProperties("Description")))
                oCmd.Parameters.AddWithValue("@Section", ToSqlText(drProperties("Section")))
                oCmd.Parameters.AddWithValue("@Township", ToSqlText(drProperties("Township")))
                oCmd.Parameters.AddWithValue("@County", ToSqlText(drProperties("County")))
                oCmd.Parameters.AddWithValue("@LandOwner", ToSqlText(drProperties("LandOwner")))
                oCmd.Parameters.AddWithValue("@Range", ToSqlText(drProperties("Range")))
                oCmd.Parameters.AddWithValue("@State", ToSqlText(drProperties("State")))
                ' @Now is the current time as text in the current culture's format. On insert it
                ' becomes both Created and LastUpdate, and that text is the key that later saves
                ' and deletes match on.
                oCmd.Parameters.AddWithValue("@Now", CStr(Now()))

                ' A Created on or before 1/1/1900 marks an unsaved row. For example, Created =
                ' 1/1/1900 gives 0 days and takes the insert branch, while Created = 3/15/2021
                ' gives a large positive count and takes the update branch. A new row must
                ' therefore carry such a placeholder date rather than a real one.
                If DateDiff(DateInterval.Day, #1/1/1900#, drProperties("Created")) < 1 Then

                    oCmd.CommandText = "insert into Properties " & _
                        "(Description,Section,Township,County,LandOwner,Created,LastUpdate,Range,State,Timber) " & _
                        "values (@Description,@Section,@Township,@County,@LandOwner,@Now,@Now,@Range,@State," & _
                        sTimber & ")"

430:
                Else
                    ' The update finds its row by comparing Created as text, so the string form of
                    ' this value has to match what was written at insert time.
                    oCmd.Parameters.AddWithValue("@Created", ToSqlText(drProperties("Created")))
                    oCmd.CommandText = "update Properties set " & _
                        "Description = @Description, " &
                        "Section = @Section, " &
                        "Township = @Township, " &
                        "County = @County, " &
                        "LandOwner = @LandOwner, " & _
                        "Range = @Range, " & _
                        "State = @State, " & _
                        "LastUpdate = @Now, " & _
                        "Timber = " & sTimber & " " & _
                        "where Created = @Created"
                End If

440:
                oCmd.ExecuteNonQuery()
                ' Parameters are cleared again after running, so the shared command carries
                ' nothing into the next call.
                oCmd.Parameters.Clear()
            End If
        End If

999:

        Return sMsg

PropertiesSave_Error:

        ' Any runtime error after On Error lands here with the label of the failing step. For
        ' example, CBool on a Timber value that is not boolean reports Internal Error (120).
        Return "Internal Error (" & Err.Erl & "): " & Err.Description

    End Function

    ''' <summary>
    ''' Deletes one property by its Created value, then its stands, plots and trees. Any error,
    ''' including one re-raised from the cascade, is returned as a generic retry message instead of
    ''' the error text.
    ''' </summary>
    Public Function PropertiesDelete(ByVal dtCreated As Date) As String

        On Error GoTo PropertiesDelete_Error

100:
        Dim sMsg As String
110:
        sMsg = ""

200:
        If Not EstablishConnection() Then
            sMsg = "Error during save: Connection could not be established"
        Else

210:
            oCmd.Connection = oConn

220:
            oCmd.Parameters.Clear()
            ' dtCreated.ToString() has to produce the same text that was stored in Created,
            ' because the delete compares strings.
            oCmd.Parameters.AddWithValue("@Created", dtCreated.ToString())
            oCmd.CommandText = "delete from Properties where Created = @Created"

230:
            oCmd.ExecuteNonQuery()
            oCmd.Parameters.Clear()

300:
            ' The children are found through StandsRead using the same Created value, so the walk
            ' does not need the property row that was just removed.
            PropertiesSubDelete(dtCreated)

        End If

999:
        Return sMsg

PropertiesDelete_Error:
        Return "Error during save: Please retry."

    End Function

    ''' <summary>
    ''' Deletes everything under one property, leaves first: every tree of a plot, then the plot,
    ''' and after all its plots, the stand. StandsRead and PlotsRead hand back filled DataTables
    ''' with their readers closed, so the shared command is free for the delete calls inside the
    ''' loops.
    ''' </summary>
    Private Sub PropertiesSubDelete(ByVal dtCreated As Date)

        On Error GoTo PropertiesSubDelete_Error

        Dim dtStands As New DataTable
        Dim dtPlots As New DataTable
        Dim dtTrees As New DataTable

        Dim drStands As DataRow
        Dim drPlots As DataRow
        Dim drTrees As DataRow

200:
        ' StandsRead returns Nothing when no connection is made. The For Each on its Rows then
        ' raises, and the handler below passes that error up.
        dtStands = StandsRead(dtCreated)

210:
        For Each drStands In dtStands.Rows

300:
            dtPlots = PlotsRead(drStands("Created"))

310:
            For Each drPlots In dtPlots.Rows

400:
                dtTrees = TreesRead(drPlots("Created"))

410:
                For Each drTrees In dtTrees.Rows

500:
                    TreesDelete(drTrees("Created"))

                Next

510:
                PlotsDelete(drPlots("Created"))

            Next

520:
            ' StandsDelete also runs its own pass over the stand's plots and trees through
            ' StandsSubDelete.
            StandsDelete(drStands("Created"))

        Next

999:
        Exit Sub

PropertiesSubDelete_Error:
        ' The caller reports the failure instead of success.
        Err.Raise(Err.Number, Err.Source, Err.Description)

    End Sub

    ''' <summary>
    ''' Maps Nothing and DBNull to "" and everything else through CStr. For example, a DBNull GPS
    ''' becomes "" and a Date becomes its culture-formatted text.
    ''' </summary>
    Private Shared Function ToSqlText(ByVal oValue As Object) As String
        If oValue Is Nothing OrElse IsDBNull(oValue) Then Return ""
        Return CStr(oValue)
    End Function

#End Region

#Region "Stands"

    ''' <summary>
    ''' Loads every stand whose Property equals the given property's Created text into a detached
    ''' DataTable with typed columns. It returns an empty table when none match and Nothing when no
    ''' connection can be made, so callers must check for Nothing before using Rows.
    ''' </summary>
    Public Function StandsRead(ByVal dtProperty As Date) As DataTable

        Dim dtResults As New DataTable
        dtResults.Columns.Add("Name", Type.GetType("System.String"))
        dtResults.Columns.Add("Description", Type.GetType("System.String"))
        dtResults.Columns.Add("Acreage", Type.GetType("System.Decimal"))
        dtResults.Columns.Add("ReadingDate", Type.GetType("System.DateTime"))
        dtResults.Columns.Add("PrismFactor", Type.GetType("System.Int32"))
        dtResults.Columns.Add("Slope", Type.GetType("System.Int32"))
        dtResults.Columns.Add("GPS", Type.GetType("System.String"))
        dtResults.Columns.Add("Created", Type.GetType("System.DateTime"))
        dtResults.Columns.Add("LastUpdate", Type.GetType("System.DateTime"))
        dtResults.Columns.Add("Property", Type.GetType("System.DateTime"))
        dtResults.Columns.Add("StandingTree", Type.GetType("System.Boolean"))
        dtResults.Columns.Add("PracticeID", Type.GetType("System.Int32"))
        dtResults.Columns.Add("PracticeYear", Type.GetType("System.String"))

        If EstablishConnection() Then

            oCmd.Connection = oConn
            oCmd.Parameters.Clear()
            oCmd.Parameters.AddWithValue("@Property", dtProperty.ToString())
            ' "order by 3 desc" sorts by the third column of the stored Stands table, not the
            ' third column of dtResults.
            oCmd.CommandText = "select * from Stands where Property = @Property order by 3 desc"
            Dim dr As SQLiteDataReader = oCmd.ExecuteReader()
            oCmd.Parameters.Clear()
            Dim drRow As DataRow

            Try
                If dr.HasRows Then
                    Do While dr.Read
                        drRow = dtResults.NewRow

                        drRow("Description") = dr("Description")
                        drRow("Acreage") = dr("Acreage")
                        drRow("ReadingDate") = dr("ReadingDate")
                        drRow("PrismFactor") = dr("PrismFactor")
                        drRow("Slope") = dr("Slope")
                        drRow("GPS") = dr("GPS")
                        drRow("Created") = dr("Created")
                        drRow("LastUpdate") = dr("LastUpdate")
                        drRow("Property") = dr("Property")
                        ' StandingTree is stored as an integer: 0 becomes False and any other
                        ' value becomes True, so 2 would read back as True.
                        If dr("StandingTree") = 0 Then
                            drRow("StandingTree") = False
                        Else
                            drRow("StandingTree") = True
                        End If
                        drRow("Name") = dr("Name")
                        drRow("PracticeID") = dr("PracticeID")
                        drRow("PracticeYear") = dr("PracticeYear")

                        dtResults.Rows.Add(drRow)

                    Loop
                End If
            Finally
                ' The Finally closes the reader even if copying a value into a typed column fails,
                ' so the shared connection is not left with an open reader.
                dr.Close()
            End Try

            StandsRead = dtResults
        Else
            StandsRead = Nothing
        End If

    End Function

    ''' <summary>
    ''' Validates one stand row and then inserts or updates it the same way PropertiesSave does.
    ''' StandingTree is turned into 0 or 1 only when every check passes.
    ''' </summary>
    Public Function StandsSave(ByVal drStands As System.Data.DataRow) As String

        On Error GoTo StandsSave_Error

100:
        Dim sMsg As String

        Dim iStandingTree As Integer

110:
        sMsg = ""

200:
        If Len(Trim(drStands("Name"))) = 0 Then
            sMsg = "Error during save: Please verify name is entered"
210:
        ElseIf Not IsNumeric(drStands("Acreage")) Then
            sMsg = "Error during save: Please verify acreage is numeric"
220:
        ElseIf Not IsDate(drStands("ReadingDate")) Then
            sMsg = "Error during save: Please verify reading date is entered correctly"
230:
        ElseIf Not IsNumeric(drStands("PrismFactor")) Then
            sMsg = "Error during save: Please verify prism factor is entered"
240:
        ElseIf Not IsNumeric(drStands("Slope")) Then
            sMsg = "Error during save: Please verify slope is entered"
250:
        ElseIf Not IsDate(drStands("Property")) Then
            sMsg = "Error during save: Please verify property is selected"

260:
        ElseIf Not IsNumeric(drStands("PracticeID")) Then
            sMsg = "Error during save: Please verify practice is selected correctly"

270:
        ElseIf Len(drStands("PracticeYear")) > 0 AndAlso _
            (Not IsNumeric(drStands("PracticeYear")) Or Len(drStands("PracticeYear")) <> 4) Then
            ' PracticeYear is optional. "" passes and "2019" passes, while "19" and "20x9" fail,
            ' because a non-empty value must be numeric and exactly four characters long.
            sMsg = "Error during save: Please verify practice year is valid"
300:
        Else
310:
            ' iStandingTree only holds 0 or 1 and is placed straight into the SQL text.
            If CBool(drStands("StandingTree")) Then
                iStandingTree = 1
            Else
                iStandingTree = 0
            End If

        End If

400:
        If Len(Trim(sMsg)) = 0 Then
            If Not EstablishConnection() Then
                sMsg = "Error during save: Connection could not be established"
            Else

410:
                oCmd.Connection = oConn

420:
                oCmd.Parameters.Clear()
                oCmd.Parameters.AddWithValue("@Description", ToSqlText(drStands("Description")))
                ' IsNumeric was checked above, so these conversions normally succeed. CInt rounds,
                ' so a slope of 12.6 is stored as 13, and a value too large for Integer overflows
                ' into the handler as Internal Error (420).
                oCmd.Parameters.AddWithValue("@Acreage", CDbl(drStands("Acreage")))
                oCmd.Parameters.AddWithValue("@ReadingDate", ToSqlText(drStands("ReadingDate")))
                oCmd.Parameters.AddWithValue("@PrismFactor", CInt(drStands("PrismFactor")))
                oCmd.Parameters.AddWithValue("@Slope", CInt(drStands("Slope")))
                oCmd.Parameters.AddWithValue("@GPS", ToSqlText(drStands("GPS")))
                oCmd.Parameters.AddWithValue("@Now", CStr(Now()))
                oCmd.Parameters.AddWithValue("@Property", ToSqlText(drStands("Property")))
                oCmd.Parameters.AddWithValue("@Name", ToSqlText(drStands("Name")))
                oCmd.Parameters.AddWithValue("@PracticeID", CInt(drStands("PracticeID")))
                oCmd.Parameters.AddWithValue("@PracticeYear", ToSqlText(drStands("PracticeYear")))

                ' This is the same placeholder test as in PropertiesSave: a Created on or before
                ' 1/1/1900 inserts, and a later date updates.
                If DateDiff(DateInterval.Day, #1/1/1900#, drStands("Created")) < 1 Then

                    oCmd.CommandText = "insert into Stands " & _
                        "(Description,Acreage,ReadingDate,PrismFactor,Slope,GPS,Created,LastUpdate,Property," &
                        "StandingTree,Name,PracticeID,PracticeYear) " & _
                        "values (@Description,@Acreage,@ReadingDate,@PrismFactor,@Slope,@GPS,@Now,@Now,@Property," &
                        CStr(iStandingTree) & ",@Name,@PracticeID,@PracticeYear)"

430:
                Else

                    ' @Created is added only on the update path, because the insert uses @Now for
                    ' Created instead.
                    oCmd.Parameters.AddWithValue("@Created", ToSqlText(drStands("Created")))
                    ' Property is rewritten too, so an update can move a stand to another
                    ' property.
                    oCmd.CommandText = "update Stands set " & _
                        "Description = @Description, " & _
                        "Acreage = @Acreage, " &
                        "ReadingDate = @ReadingDate, " &
                        "PrismFactor = @PrismFactor, " &
                        "Slope = @Slope, " &
                        "GPS = @GPS, " & _
                        "LastUpdate = @Now, " & _
                        "Property = @Property, " & _
                        "StandingTree = " & CStr(iStandingTree) & ", " & _
                        "Name = @Name, " & _
                        "PracticeID = @PracticeID, " & _
                        "PracticeYear = @PracticeYear " & _
                        "where Created = @Created"

                End If


440:
                oCmd.ExecuteNonQuery()
                oCmd.Parameters.Clear()
            End If
        End If

999:

        Return sMsg

StandsSave_Error:

        Return "Internal Error (" & Err.Erl & "): " & Err.Description

    End Function

    ''' <summary>
    ''' Deletes one stand by Created, then its plots and trees. Like PropertiesDelete, it returns
    ''' any error as a generic retry message.
    ''' </summary>
    Public Function StandsDelete(ByVal dtCreated As Date) As String

        On Error GoTo StandsDelete_Error

100:
        Dim sMsg As String
110:
        sMsg = ""

200:
        If Not EstablishConnection() Then
            sMsg = "Error during save: Connection could not be established"
        Else

210:
            oCmd.Connection = oConn

220:
            oCmd.Parameters.Clear()
            oCmd.Parameters.AddWithValue("@Created", dtCreated.ToString())
            oCmd.CommandText = "delete from Stands where Created = @Created"

230:
            oCmd.ExecuteNonQuery()
            oCmd.Parameters.Clear()

300:
            StandsSubDelete(dtCreated)

        End If

999:
        Return sMsg

StandsDelete_Error:

        Return "Error during save: Please retry."

    End Function

    ''' <summary>
    ''' Follows the same leaf-first walk as PropertiesSubDelete, starting at the plots of one stand.
    ''' Errors are re-raised so that StandsDelete's handler reports them.
    ''' </summary>
    Private Sub StandsSubDelete(ByVal dtCreated As Date)

        On Error GoTo StandsSubDelete_Error

        Dim dtPlots As New DataTable
        Dim dtTrees As New DataTable

        Dim drPlots As DataRow
        Dim drTrees As DataRow

300:
        ' PlotsRead returns Nothing without a connection, so the loop below then raises and
        ' control goes to the handler.
        dtPlots = PlotsRead(dtCreated)

310:
        For Each drPlots In dtPlots.Rows

400:
            dtTrees = TreesRead(drPlots("Created"))

410:
            For Each drTrees In dtTrees.Rows

500:
                TreesDelete(drTrees("Created"))

            Next

510:
            PlotsDelete(drPlots("Created"))

        Next

999:
        Exit Sub

StandsSubDelete_Error:
        Err.Raise(Err.Number, Err.Source, Err.Description)

    End Sub

#End Region

#Region "Plots"

    ''' <summary>
    ''' Loads every plot whose Stand equals the given stand's Created text into a DataTable. It
    ''' returns an empty table when none match and Nothing when no connection can be made.
    ''' </summary>
    Public Function PlotsRead(ByVal dtStand As Date) As DataTable

        Dim dtResults As New DataTable
        dtResults.Columns.Add("Notes", Type.GetType("System.String"))
        dtResults.Columns.Add("Stand", Type.GetType("System.DateTime"))
        dtResults.Columns.Add("Created", Type.GetType("System.DateTime"))
        dtResults.Columns.Add("LastUpdate", Type.GetType("System.DateTime"))

        If EstablishConnection() Then

            oCmd.Connection = oConn
            oCmd.Parameters.Clear()
            oCmd.Parameters.AddWithValue("@Stand", dtStand.ToString())
            ' "order by 3" sorts by the third column of the stored Plots table.
            oCmd.CommandText = "select * from Plots where Stand = @Stand order by 3"
            Dim dr As SQLiteDataReader = oCmd.ExecuteReader()
            oCmd.Parameters.Clear()
            Dim drRow As DataRow

            If dr.HasRows Then
                Do While dr.Read
                    drRow = dtResults.NewRow

                    drRow("Notes") = dr("Notes")
                    drRow("Stand") = dr("Stand")
                    drRow("Created") = dr("Created")
                    drRow("LastUpdate") = dr("LastUpdate")

                    dtResults.Rows.Add(drRow)

                Loop
            End If

            PlotsRead = dtResults
            ' Closing the reader frees the shared connection for the delete calls that
            ' PropertiesSubDelete and StandsSubDelete make right after reading.
            dr.Close()
        Else
            PlotsRead = Nothing
        End If

    End Function

#End Region

End Class
