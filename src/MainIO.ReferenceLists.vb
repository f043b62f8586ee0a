Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Data
Imports System.Data.SQLite

Partial Public Class MainIO

    ''' <summary>
    ''' The result defaults to True, so it is True when there is no connection or no matching state.
    ''' Only the first row is read: 0 gives False and any other value gives True.
    ''' </summary>
    Private Function StatesCheckUSA(ByVal sAbbreviation As String) As Boolean
        Dim bUSA As Boolean = True
        If Me.EstablishConnection Then
            Me.oCmd.Connection = Me.oConn
            ' The abbreviation is passed as a parameter, and the collection is cleared first. oCmd
            ' is one command object shared by the methods in this class, so without the clear it
            ' would still hold parameters from the previous query.
            Me.oCmd.CommandText = "select USA from States where Abbreviation = @Abbreviation"
            Me.oCmd.Parameters.Clear()
            Me.oCmd.Parameters.AddWithValue("@Abbreviation", sAbbreviation)
            Dim curRead As SQLiteDataReader = Me.oCmd.ExecuteReader
            ' The Using block disposes the reader when the block ends, even if Read or the USA
            ' comparison throws partway through.
            Using curRead
                While curRead.Read
                    If curRead.Item("USA") = 0 Then
                        bUSA = False
                    Else
                        bUSA = True
                    End If
                    Exit While
                End While
            End Using
            curRead.Close()
        End If
        Return bUSA
    End Function

    ''' <summary>
    ''' Returns Nothing when no connection is made. When Species has no rows it returns an empty
    ''' table that still has the three columns.
    ''' </summary>
    Public Function SpeciesRead() As DataTable
        Dim avDT As New DataTable
        ' These column types fix the table's schema. Each reader value is converted to its
        ' column's type when assigned, and a TaperFactor that cannot become Int32 throws there.
        ' SpeciesRead has no error handler, so that exception reaches the caller.
        avDT.Columns.Add("Code", Type.GetType("System.String"))
        avDT.Columns.Add("Description", Type.GetType("System.String"))
        avDT.Columns.Add("TaperFactor", Type.GetType("System.Int32"))
        Dim dr As DataRow
        If Me.EstablishConnection Then
            Me.oCmd.Connection = Me.oConn
            ' Rows come back sorted by Code and are appended in that order, so the DataTable's row
            ' order is already the sorted order.
            Me.oCmd.CommandText = "select * from Species order by Code"
            Dim curRead As SQLiteDataReader = Me.oCmd.ExecuteReader
            If curRead.HasRows Then
                While curRead.Read
                    dr = avDT.NewRow
                    dr.Item("Code") = curRead.Item("Code")
                    dr.Item("Description") = curRead.Item("Description")
                    dr.Item("TaperFactor") = curRead.Item("TaperFactor")
                    avDT.Rows.Add(dr)
                End While
            End If
            ' Assigning to the function name sets the return value without leaving the function,
            ' so the reader is still closed on the next line.
            SpeciesRead = avDT
            curRead.Close()
        Else
            Return Nothing
        End If
    End Function

    Public Function SpeciesList() As SortedList
        Dim avList As New SortedList
        If Me.EstablishConnection Then
            Me.oCmd.Connection = Me.oConn
            ' Only Code is selected. The SortedList orders its keys with its own comparer, so the
            ' list order comes from that comparison, not from the ORDER BY.
            Me.oCmd.CommandText = "select Code from Species order by Code"
            Dim curRead As SQLiteDataReader = Me.oCmd.ExecuteReader
            With curRead
                While .Read
                    ' Code is both key and value. A SortedList rejects duplicate keys, so this
                    ' depends on species codes being unique.
                    avList.Add(.Item("Code"), .Item("Code"))
                End While
            End With
            curRead.Close()
        End If
        Return avList
    End Function

    ''' <summary>
    ''' Validates and then inserts or updates a species. Returns "" on success, or the message for
    ''' the first failing check: code, description, taper factor, then duplicate code.
    ''' </summary>
    Public Function SpeciesSave(ByVal sOrigCode As String, ByVal drSpecies As DataRow) As String
        ' Any runtime error, including a failed query, lands in ErrorHandler and returns a generic
        ' message, so the exception text is lost. An empty return means the save succeeded.
        On Error GoTo ErrorHandler
        '100:
        '110:
        Dim sErrorMsg As String = ""

        '220:
        If Len(Trim(drSpecies.Item("Code"))) = 0 Or Len(Trim(drSpecies.Item("Code"))) > 4 Then
            ' Trim runs before the length test, so a code must have 1 to 4 characters once outer
            ' spaces are removed. For example, "WO" passes, "   " fails as empty, and "ABCDE"
            ' fails as too long.
            sErrorMsg = "Error during save: Please verify species codes are entered correctly"
            GoTo exit_function
        End If
        '230:
        If Len(Trim(drSpecies.Item("Description"))) = 0 Then
            ' Any description with at least one non-space character is accepted, and there is no
            ' upper length limit.
            sErrorMsg = "Error during save: Please verify descriptions are entered"
            GoTo exit_function
        End If
        '240:
        If Not IsNumeric(drSpecies.Item("TaperFactor")) Then
            ' IsNumeric accepts numeric strings as well as numbers, so "80" passes while "abc"
            ' fails. The value is then passed on unchanged as the @TaperFactor parameter.
            sErrorMsg = "Error during save: Please verify taper factors are entered"
            GoTo exit_function
        End If
        '300:
        If StrComp(sOrigCode, drSpecies.Item("Code"), CompareMethod.Text) <> 0 Then
            '310:
            If Me.EstablishConnection = False Then
                ' This connection check serves only the duplicate lookup. The write further down
                ' confirms the connection again on its own.
                sErrorMsg = "Error during save: Connection could not be established"
                GoTo exit_function
            End If
            '320:
            Me.oCmd.Connection = Me.oConn
            ' The lookup runs only when the code differs from sOrigCode, and StrComp with
            ' CompareMethod.Text ignores case, so a rename from "wo" to "WO" skips it. For a new
            ' species sOrigCode is empty, so any non-blank code triggers the lookup.
            Me.oCmd.CommandText = "select * from Species where Code = @Code"
            Me.oCmd.Parameters.Clear()
            Me.oCmd.Parameters.AddWithValue("@Code", drSpecies.Item("Code"))
            Dim curRead As SQLiteDataReader = Me.oCmd.ExecuteReader
            '330:
            If curRead.HasRows Then
                ' A row already holding the new code blocks the save. The reader is closed here
                ' because the jump to exit_function passes over the Close below.
                sErrorMsg = "Error during save: Code has already been used"
                curRead.Close()
                GoTo exit_function
            End If
            curRead.Close()
        End If
        '400:
        If Len(Trim(sErrorMsg)) = 0 Then
            ' Every failing check above jumps to exit_function, so sErrorMsg is empty whenever
            ' this point is reached, and the connection is confirmed again just before writing.
            If Me.EstablishConnection = False Then
                sErrorMsg = "Error during save: Connection could not be established"
                GoTo exit_function
            End If
            '410:
            Me.oCmd = New SQLiteCommand
            ' The command object was just replaced, so its parameter collection starts empty and
            ' nothing from the duplicate lookup carries over. Only the connection has to be
            ' attached again.
            Me.oCmd.Connection = Me.oConn
            '420:
            If Len(Trim(sOrigCode)) = 0 Then
                ' A blank sOrigCode marks a new species and produces an insert. Editing an
                ' existing "WO" passes sOrigCode "WO" and takes the update branch instead.
                Me.oCmd.CommandText = "insert into Species (" & _
                                            "Code" & "," & _
                                            "Description" & "," & _
                                            "TaperFactor" & ") values (" & _
                                            "@Code" & "," & _
                                            "@Description" & "," & _
                                            "@TaperFactor" & ")"
                '430:
            Else
                ' The update matches on the original code and may set Code to a new value, so a
                ' rename is a single statement. The duplicate lookup above has already refused a
                ' new code that another row uses, unless the change was only in letter case.
                Me.oCmd.CommandText = "update Species set " & _
                                       "Code = @Code" & ", " & _
                                       "Description = @Description" & ", " & _
                                       "TaperFactor = @TaperFactor" & _
                                       "  where " & "Code" & " = " & "@OrigCode"
                ' The parameters are named, so @OrigCode can be added before the three value
                ' parameters that follow.
                Me.oCmd.Parameters.AddWithValue("@OrigCode", sOrigCode)
            End If
            Me.oCmd.Parameters.AddWithValue("@Code", drSpecies.Item("Code"))
            Me.oCmd.Parameters.AddWithValue("@Description", drSpecies.Item("Description"))
            Me.oCmd.Parameters.AddWithValue("@TaperFactor", drSpecies.Item("TaperFactor"))
            '440:
            Me.oCmd.ExecuteNonQuery()
        End If
' Both the validation jumps and the normal path arrive here and return sErrorMsg. The ErrorHandler
' label sits after this Return, so it runs only when On Error sends control there.
exit_function:
        '999:
        Return sErrorMsg
ErrorHandler:
        ' Every runtime failure in this function, whether in validation, the lookup or the write,
        ' returns this same text.
        Return "Error during save: Please retry."
    End Function

    ''' <summary>
    ''' Deleting a code that does not exist affects no rows and still returns "".
    ''' </summary>
    Public Function SpeciesDelete(ByVal sCode As String) As String
        ' Any exception during the delete returns the generic message instead of propagating to
        ' the caller.
        On Error GoTo ErrorHandler
        '100:
        '110:
        Dim sErrorMsg As String = ""

        '200:
        If Me.EstablishConnection = False Then
            ' When there is no connection, the table is never touched and only this message comes
            ' back.
            sErrorMsg = "Error during save: Connection could not be established"
            GoTo exit_function
        End If
        '210:
        Me.oCmd.Connection = Me.oConn
        '220:
        Me.oCmd.CommandText = "delete from Species where Code = @Code"
        Me.oCmd.Parameters.Clear()
        ' The code is passed exactly as given, with no Trim, so " WO" does not match a row stored
        ' as "WO". TreeClassesDelete, by contrast, trims its ID first.
        Me.oCmd.Parameters.AddWithValue("@Code", sCode)
        '230:
        Me.oCmd.ExecuteNonQuery()
exit_function:
        '999:
        Return sErrorMsg
ErrorHandler:
        Return "Error during save: Please retry."
    End Function

    ''' <summary>
    ''' Returns the taper factor for a species code. It returns 78 when there is no connection, when
    ''' the code is unknown, when the stored value is not numeric, or when any error occurs. The
    ''' error handler falls through to End Function, so the function keeps whatever value was last
    ''' assigned.
    ''' </summary>
    Public Function SpeciesTaperFactor(ByVal sCode As String) As Integer
        On Error GoTo ErrorHandler
        '100:
        SpeciesTaperFactor = 78

        '310:
        If Me.EstablishConnection = False Then
            GoTo exit_function
        End If
        '320:
        Me.oCmd.Connection = Me.oConn
        ' Parameters are cleared before the code is bound, since oCmd may still hold parameters
        ' such as @OrigCode from an earlier update.
        Me.oCmd.CommandText = "select TaperFactor from Species where Code = @Code"
        Me.oCmd.Parameters.Clear()
        Me.oCmd.Parameters.AddWithValue("@Code", sCode)
        Dim curRead As SQLiteDataReader = Me.oCmd.ExecuteReader
        '330:
        If curRead.HasRows Then
            If curRead.Read Then
                If IsNumeric(curRead.Item("TaperFactor")) Then
                    ' Assigning the Object value to the Integer result rounds any fraction to the
                    ' nearest whole number, with halves going to even. So 80 stays 80, 79.6
                    ' becomes 80, and 78.5 becomes 78.
                    SpeciesTaperFactor = curRead.Item("TaperFactor")
                End If
            End If
        End If
        '340:
        curRead.Close()
' Reaching this label returns whatever SpeciesTaperFactor holds: 78, or the value read from the
' row.
exit_function:
        '999:
        Exit Function
ErrorHandler:
    End Function


    Public Function UnitOfMeasureRead() As DataTable
        Dim avDT As New DataTable
        ' The schema is three columns: ID and FormulaCode as Int32, and Metric as Boolean.
        avDT.Columns.Add("ID", Type.GetType("System.Int32"))
        avDT.Columns.Add("FormulaCode", Type.GetType("System.Int32"))
        avDT.Columns.Add("Metric", Type.GetType("System.Boolean"))
        Dim dr As DataRow
        If Me.EstablishConnection Then
            Me.oCmd.Connection = Me.oConn
            ' "order by 1" sorts on the first column that select * returns, so the ordering
            ' follows the column order of the UnitOfMeasure table.
            Me.oCmd.CommandText = "select * from UnitOfMeasure order by 1"
            Dim curRead As SQLiteDataReader = Me.oCmd.ExecuteReader
            If curRead.HasRows Then
                While curRead.Read
                    dr = avDT.NewRow
                    dr.Item("ID") = curRead.Item("ID")
                    dr.Item("FormulaCode") = curRead.Item("FormulaCode")
                    If curRead.Item("Metric") = 0 Then
                        dr.Item("Metric") = False
                    Else
                        dr.Item("Metric") = True
                    End If
                    avDT.Rows.Add(dr)
                End While
            Else
                ' When the table is empty a default row is returned, so a connected caller always
                ' gets a first row. Its ID of 0 tells UnitOfMeasureSave to insert rather than
                ' update.
                dr = avDT.NewRow
                dr.Item("ID") = 0
                dr.Item("FormulaCode") = 1
                dr.Item("Metric") = False
                avDT.Rows.Add(dr)
            End If
            ' The table is returned after the reader is closed. Whether or not UnitOfMeasure had
            ' rows, a connected call yields at least one row.
            UnitOfMeasureRead = avDT
            curRead.Close()
        Else
            Return Nothing
        End If
    End Function

    Public Function UnitOfMeasureTitle() As String
        Dim aList As New ArrayList
        Dim avDT As New DataTable
        Dim iFormulaCode As Integer

        ' Both helpers run before the Nothing check. UnitOfMeasureList adds six fixed labels and
        ' then one user-defined label, so aList.Count is 7 in the bounds test below.
        aList = UnitOfMeasureList()
        avDT = UnitOfMeasureRead()
        ' UnitOfMeasureRead gives Nothing only when EstablishConnection fails. Otherwise its
        ' default row guarantees that Rows(0) exists on the next line.
        If avDT Is Nothing Then Return sMainTitle
        ' FormulaCode is one-based and only the first row counts. FormulaCode 1 becomes index 0
        ' and gives "ForestStats - Doyle Sampling using Mesavage & Girard (16-ft Logs)"; 7 gives
        ' the user-defined name.
        iFormulaCode = avDT.Rows(0).Item("FormulaCode")
        ' This turns the one-based code into a list index. For example, FormulaCode 3 becomes
        ' index 2 and gives "ForestStats - International Sampling using Mesavage & Girard (16-ft
        ' Logs)".
        iFormulaCode -= 1
        ' Any code outside 1 to the list length, including 0, falls back to the plain title.
        If iFormulaCode < 0 Or iFormulaCode >= aList.Count Then
            ' FormulaCode 8 becomes index 7, which equals aList.Count of 7, so it falls back to
            ' sMainTitle just as 0 does.
            Return sMainTitle
        Else
            Return "ForestStats - " & aList(iFormulaCode)
        End If
    End Function

    ''' <summary>
    ''' The order of this list is fixed: entry n is the label for FormulaCode n, so Doyle 16-ft is
    ''' code 1 and International 12-ft is code 6. Inserting or reordering entries changes the
    ''' meaning of codes already saved.
    ''' </summary>
    Public Function UnitOfMeasureList() As ArrayList
        Dim aList As New ArrayList
        Dim dr As DataRow
        Dim avDT As New DataTable
        Dim sName As String = ""
        ' The first six labels are fixed text and do not depend on the database.
        aList.Add("Doyle Sampling using Mesavage & Girard (16-ft Logs)")
        aList.Add("Scribner Sampling using Mesavage & Girard (16-ft Logs)")
        aList.Add("International Sampling using Mesavage & Girard (16-ft Logs)")
        aList.Add("Doyle Sampling using Mesavage & Girard (12-ft Logs)")
        aList.Add("Scribner Sampling using Mesavage & Girard (12-ft Logs)")
        aList.Add("International Sampling using Mesavage & Girard (12-ft Logs)")

        ' Only the DisplayName of the first row returned is used. If there are no rows, sName
        ' stays "", and the default label below takes over.
        avDT = UnitOfMeasureUserDefinedDisplayRead()
        For Each dr In avDT.Rows
            sName = dr.Item("DisplayName")
            Exit For
        Next
        ' A name made only of spaces counts as blank here, so it also gets the default label.
        If Len(Trim(sName)) = 0 Then
            sName = "User Defined Unit of Measure"
        End If

        ' The user-defined entry is always seventh, so it answers to FormulaCode 7.
        aList.Add(sName)
        Return aList
    End Function

    Public Function UnitOfMeasureSave(ByVal drUnitOfMeasure As DataRow) As String
        On Error GoTo ErrorHandler
        '100:
        '110:
        Dim sErrorMsg As String = ""

        '200:
        If Not IsNumeric(drUnitOfMeasure.Item("FormulaCode")) Then
            ' No jump happens here. The sErrorMsg test below skips the database work, and this
            ' message is returned at exit_function.
            sErrorMsg = "Error during save: Please verify unit of measure has been entered"
        End If

        '300:
        If Len(Trim(sErrorMsg)) = 0 Then
            ' This is the only connection check in the save. Failing it returns the connection
            ' message without any write.
            If Me.EstablishConnection = False Then
                sErrorMsg = "Error during save: Connection could not be established"
                GoTo exit_function
            End If
            '310:
            Me.oCmd.Connection = Me.oConn
            Dim iMetric As Integer
            ' Metric is stored as 1 or 0. UnitOfMeasureRead maps 0 to False and any other value to
            ' True.
            If drUnitOfMeasure.Item("Metric") Then
                iMetric = 1
            Else
                iMetric = 0
            End If
            '320:
            If drUnitOfMeasure.Item("ID") = 0 Then
                ' A row whose ID is 0 is inserted with the literal ID 1. After that,
                ' UnitOfMeasureRead returns ID 1, so later saves take the update branch and keep
                ' the table to that one row. The values are written into the SQL text, and
                ' FormulaCode has already passed IsNumeric.
                Me.oCmd.CommandText = "insert into UnitOfMeasure (" & _
                                            "ID" & "," & _
                                            "FormulaCode" & "," & _
                                            "Metric" & ") values (" & _
                                            "1" & ", " & _
                                            drUnitOfMeasure.Item("FormulaCode") & ", " & _
                                            iMetric & ")"
                '330:
            Else
                ' For example, ID 1, FormulaCode 4 and Metric True give "update UnitOfMeasure set
                ' FormulaCode = 4, Metric = 1  where ID = 1".
                Me.oCmd.CommandText = "update UnitOfMeasure set " & _
                                       "FormulaCode" & " = " & drUnitOfMeasure.Item("FormulaCode") & ", " & _
                                       "Metric" & " = " & iMetric & _
                                       "  where " & "ID" & " = " & drUnitOfMeasure.Item("ID")
            End If
            '340:
            Me.oCmd.ExecuteNonQuery()
        End If
exit_function:
        '999:
        Return sErrorMsg
ErrorHandler:
        ' Any runtime failure, including an insert that collides on an existing ID, returns this
        ' generic text instead of the exception message.
        Return "Error during save: Please retry."
    End Function


    Public Function TreeClassesRead() As DataTable
        Dim avDT As New DataTable
        avDT.Columns.Add("ClassID", Type.GetType("System.String"))
        avDT.Columns.Add("Description", Type.GetType("System.String"))
        ' DeductionPercentage is a Decimal column, so fractional percentages such as 12.5 keep
        ' their fraction.
        avDT.Columns.Add("DeductionPercentage", Type.GetType("System.Decimal"))
        avDT.Columns.Add("Timber", Type.GetType("System.Boolean"))
        Dim dr As DataRow
        If Me.EstablishConnection Then
            Me.oCmd.Connection = Me.oConn
            Me.oCmd.CommandText = "select * from TreeClasses order by ClassID"
            Dim curRead As SQLiteDataReader = Me.oCmd.ExecuteReader
            If curRead.HasRows Then
                While curRead.Read
                    dr = avDT.NewRow
                    dr.Item("ClassID") = curRead.Item("ClassID")
                    dr.Item("Description") = curRead.Item("Description")
                    ' The percentage is copied without range checking. The 0 to 100 limit is
                    ' enforced only when a class is saved through TreeClassesSave.
                    dr.Item("DeductionPercentage") = curRead.Item("DeductionPercentage")
                    ' Timber is stored as an integer: 0 is False and any other value is True.
                    If curRead.Item("Timber") = 0 Then
                        dr.Item("Timber") = False
                    Else
                        dr.Item("Timber") = True
                    End If
                    avDT.Rows.Add(dr)
                End While
            End If
            TreeClassesRead = avDT
            curRead.Close()
        Else
            Return Nothing
        End If
    End Function

    Public Function TreeClassesList() As SortedList
        Dim avList As New SortedList
        If Me.EstablishConnection Then
            Me.oCmd.Connection = Me.oConn
            ' "order by 1" sorts on ClassID, the only selected column. The SortedList still orders
            ' its keys itself.
            Me.oCmd.CommandText = "select ClassID from TreeClasses order by 1"
            Dim curRead As SQLiteDataReader = Me.oCmd.ExecuteReader
            While curRead.Read
                ' ClassID is both key and value, so two rows with the same ID make SortedList.Add
                ' throw.
                avList.Add(curRead.Item("ClassID"), curRead.Item("ClassID"))
            End While
            curRead.Close()
        End If
        Return avList
    End Function

    Public Function TreeClassesNonTimberList() As SortedList
        Dim avList As New SortedList
        If Me.EstablishConnection Then
            Me.oCmd.Connection = Me.oConn
            ' Only rows whose Timber is exactly 0 are listed here.
            Me.oCmd.CommandText = "select ClassID from TreeClasses where Timber = 0 order by 1"
            Dim curRead As SQLiteDataReader = Me.oCmd.ExecuteReader
            While curRead.Read
                avList.Add(curRead.Item("ClassID"), curRead.Item("ClassID"))
            End While
            curRead.Close()
        End If
        Return avList
    End Function

    Public Function TreeClassesTimberList() As SortedList
        Dim avList As New SortedList
        If Me.EstablishConnection Then
            Me.oCmd.Connection = Me.oConn
            ' Only rows whose Timber is exactly 1 are listed. A stored value such as 2 appears in
            ' neither list, although TreeClassesRead reports it as True.
            Me.oCmd.CommandText = "select ClassID from TreeClasses where Timber = 1 order by 1"
            Dim curRead As SQLiteDataReader = Me.oCmd.ExecuteReader
            While curRead.Read
                avList.Add(curRead.Item("ClassID"), curRead.Item("ClassID"))
            End While
            curRead.Close()
        End If
        Return avList
    End Function

    ''' <summary>
    ''' Validates and then inserts or updates a tree class. Returns "" on success, or the message
    ''' for the first failing check: class ID, description, numeric deduction, 0 to 100 range, then
    ''' duplicate ID.
    ''' </summary>
    Public Function TreeClassesSave(ByVal sOrigClassID As String, ByVal drTreeClasses As DataRow) As String
        On Error GoTo ErrorHandler
        '100:
        '110:
        Dim sErrorMsg As String = ""

        '200:
        If Len(Trim(drTreeClasses.Item("ClassID"))) = 0 Then
            ' Any non-blank class ID is accepted. There is no length limit, unlike the 4-character
            ' limit on species codes.
            sErrorMsg = "Error during save: Please verify class IDs have been entered"
            GoTo exit_function
        End If
        '230:
        If Len(Trim(drTreeClasses.Item("Description"))) = 0 Then
            sErrorMsg = "Error during save: Please verify descriptions are entered"
            GoTo exit_function
        End If
        '240:
        If Not IsNumeric(drTreeClasses.Item("DeductionPercentage")) Then
            sErrorMsg = "Error during save: Please verify deduction percentages have been entered and are numeric"
            GoTo exit_function
        End If
        '250:
        If drTreeClasses.Item("DeductionPercentage") < 0 Or drTreeClasses.Item("DeductionPercentage") > 100 Then
            ' The bounds are inclusive, so 0 and 100 pass while -1 and 100.5 are rejected.
            sErrorMsg = "Error during save: Please verify deduction percentages are between 0 and 100"
            GoTo exit_function
        End If
        '300:
        If StrComp(sOrigClassID, drTreeClasses.Item("ClassID"), CompareMethod.Text) <> 0 Then
            '310:
            If Me.EstablishConnection = False Then
                sErrorMsg = "Error during save: Connection could not be established"
                GoTo exit_function
            End If
            '320:
            Me.oCmd.Connection = Me.oConn
            ' As in SpeciesSave, StrComp ignores case, so this lookup runs only for a new class or
            ' a change to the ID beyond letter case.
            Me.oCmd.CommandText = "select * from TreeClasses where ClassID = @ClassID"
            Me.oCmd.Parameters.Clear()
            Me.oCmd.Parameters.AddWithValue("@ClassID", drTreeClasses.Item("ClassID"))
            Dim curRead As SQLiteDataReader = Me.oCmd.ExecuteReader
            '330:
            If curRead.HasRows Then
                ' Unlike SpeciesSave, this does not jump away. The reader is closed below, and the
                ' sErrorMsg test then skips the write.
                sErrorMsg = "Error during save: Class ID has already been used"
            End If
            '340:
            curRead.Close()
        End If
        '400:
        If Len(Trim(sErrorMsg)) = 0 Then
            ' This point is reached only when sErrorMsg is empty, so the connection is confirmed
            ' once more right before writing.
            If Me.EstablishConnection = False Then
                sErrorMsg = "Error during save: Connection could not be established"
                GoTo exit_function
            End If
            '410:
            Me.oCmd = New SQLiteCommand
            Me.oCmd.Connection = Me.oConn
            '420:
            Dim sTimber As String
            ' Timber is written as the literal 1 or 0, which are the only values
            ' TreeClassesTimberList and TreeClassesNonTimberList filter on.
            If drTreeClasses.Item("Timber") Then
                sTimber = "1"
            Else
                sTimber = "0"
            End If
            '430:
            If Len(Trim(sOrigClassID)) = 0 Then
                ' An empty original ID means an insert. Timber goes into the text as sTimber,
                ' while the other three values are bound as parameters.
                Me.oCmd.CommandText = "insert into TreeClasses (" & _
                                            "ClassID" & "," & _
                                            "Description" & "," & _
                                            "DeductionPercentage" & "," & _
                                            "Timber" & ") values (" & _
                                            "@ClassID" & "," & _
                                            "@Description" & "," & _
                                            "@DeductionPercentage" & "," & _
                                            sTimber & ")"
                '440:
            Else
                ' For example, renaming class "A" to "B" with Timber True gives an update that
                ' sets ClassID to @ClassID and Timber to 1, matching the row where ClassID is "A".
                Me.oCmd.CommandText = "update TreeClasses set " & _
                                       "ClassID" & " = " & "@ClassID" & ", " & _
                                       "Description" & " = " & "@Description" & ", " & _
                                       "DeductionPercentage" & " = " & "@DeductionPercentage" & ", " & _
                                       "Timber" & " = " & sTimber & _
                                       "  where " & "ClassID" & " = @OrigClassID"
                ' The original ID is trimmed before matching, as in TreeClassesDelete, so padded
                ' input still finds the row.
                Me.oCmd.Parameters.AddWithValue("@OrigClassID", Trim(sOrigClassID))
            End If
            ' These three parameters are shared by both the insert and the update statements, so
            ' they are added after the branch.
            Me.oCmd.Parameters.AddWithValue("@ClassID", drTreeClasses.Item("ClassID"))
            Me.oCmd.Parameters.AddWithValue("@Description", drTreeClasses.Item("Description"))
            Me.oCmd.Parameters.AddWithValue("@DeductionPercentage", drTreeClasses.Item("DeductionPercentage"))
            '450:
            Me.oCmd.ExecuteNonQuery()
        End If
exit_function:
        '999:
        Return sErrorMsg
ErrorHandler:
        Return "Error during save: Please retry."
    End Function

    Public Function TreeClassesDelete(ByVal sClassID As String) As String
        On Error GoTo ErrorHandler
        '100:
        '110:
        Dim sErrorMsg As String = ""

        '200:
        If Me.EstablishConnection = False Then
            ' When the connection fails, nothing is deleted, and the message text is the same one
            ' the save methods use.
            sErrorMsg = "Error during save: Connection could not be established"
            GoTo exit_function
        End If
        '210:
        Me.oCmd.Connection = Me.oConn
        '220:
        Me.oCmd.CommandText = "delete from TreeClasses where ClassID = @ClassID"
        Me.oCmd.Parameters.Clear()
        ' The ID is trimmed, so padded input still matches. A missing ID affects no rows and still
        ' returns "".
        Me.oCmd.Parameters.AddWithValue("@ClassID", Trim(sClassID))
        '230:
        Me.oCmd.ExecuteNonQuery()
exit_function:
        '999:
        Return sErrorMsg
ErrorHandler:
        Return "Error during save: Please retry."
    End Function


    Public Function PrismsRead() As DataTable
        Dim avDT As New DataTable
        ' PrismFactor is stored as Int32 and PlotRadius as Decimal, so a fractional radius keeps
        ' its fraction.
        avDT.Columns.Add("PrismFactor", Type.GetType("System.Int32"))
        avDT.Columns.Add("PlotRadius", Type.GetType("System.Decimal"))
        Dim dr As DataRow
        If Me.EstablishConnection Then
            Me.oCmd.Connection = Me.oConn
            ' Rows are ordered by factor and then by radius, and the table keeps that order,
            ' including rows that share a factor.
            Me.oCmd.CommandText = "select * from Prisms order by PrismFactor,PlotRadius"
            Dim curRead As SQLiteDataReader = Me.oCmd.ExecuteReader
            If curRead.HasRows Then
                While curRead.Read
                    dr = avDT.NewRow
                    dr.Item("PrismFactor") = curRead.Item("PrismFactor")
                    dr.Item("PlotRadius") = curRead.Item("PlotRadius")
                    avDT.Rows.Add(dr)
                End While
            End If
            PrismsRead = avDT
            curRead.Close()
        Else
            Return Nothing
        End If
    End Function

    Public Function PrismsList() As SortedList
        Dim avList As New SortedList
        If Me.EstablishConnection Then
            Me.oCmd.Connection = Me.oConn
            Me.oCmd.CommandText = "select * from Prisms order by PrismFactor, PlotRadius"
            Dim curRead As SQLiteDataReader = Me.oCmd.ExecuteReader
            With curRead
                While .Read
                    ' Keyed by PrismFactor with PlotRadius as the value, so a second row with the
                    ' same factor makes SortedList.Add throw. The SortedList orders its keys
                    ' itself, whatever the SQL order.
                    avList.Add(.Item("PrismFactor"), .Item("PlotRadius"))
                End While
            End With
            curRead.Close()
        End If
        Return avList
    End Function

    Public Function SlopesList() As SortedList
        Dim avList As New SortedList
        If Me.EstablishConnection Then
            Me.oCmd.Connection = Me.oConn
            ' Only Slope is used, as both key and value, so two rows with the same slope make
            ' SortedList.Add throw.
            Me.oCmd.CommandText = "select * from Slopes order by Slope, Factor"
            Dim curRead As SQLiteDataReader = Me.oCmd.ExecuteReader
            Using curRead
                While curRead.Read
                    ' Only the slope values are listed; their factors are available from
                    ' SlopesRead.
                    avList.Add(curRead.Item("Slope"), curRead.Item("Slope"))
                End While
            End Using
            curRead.Close()
        End If
        Return avList
    End Function

    Public Function SlopesRead() As DataTable
        Dim avDT As New DataTable
        ' Slope is stored as Int32 and Factor as Decimal, matching the pairs that SlopesList
        ' leaves out.
        avDT.Columns.Add("Slope", Type.GetType("System.Int32"))
        avDT.Columns.Add("Factor", Type.GetType("System.Decimal"))
        Dim dr As DataRow
        If Me.EstablishConnection Then
            Me.oCmd.Connection = Me.oConn
            Me.oCmd.CommandText = "select * from Slopes order by Slope,Factor"
            Dim curRead As SQLiteDataReader = Me.oCmd.ExecuteReader
            ' The Using block disposes the reader when the loop ends, or earlier if a row fails to
            ' convert into the typed columns.
            Using curRead
                While curRead.Read
                    dr = avDT.NewRow
                    dr.Item("Slope") = curRead.Item("Slope")
                    dr.Item("Factor") = curRead.Item("Factor")
                    avDT.Rows.Add(dr)
                End While
            End Using
            ' An empty Slopes table yields an empty table with both columns, and Nothing is
            ' returned only when there is no connection.
            SlopesRead = avDT
            curRead.Close()
        Else
            Return Nothing
        End If
    End Function

End Class
