' Builds the per-tree calculation tables behind a report: ReportExtract empties TreesCalc and
' TreesCalcTimber, then walks owners, properties, stands, plots and trees, and saves one row per
' tree through TreesCalcSave or VolumeCalcTimber. After that it runs aggregate passes that write
' group totals back onto each tree or log row. The aggregate methods in this file share one
' pattern: a grouped select fills a DataTable, a second select per group finds the member rows,
' and the updates are queued and run only after the readers close. All of them share the
' class-level oCmd and oConn, and the deletes must run before the inserts, which must run before
' the aggregates.
Imports System.Data.SQLite

Partial Public Class MainIO

#Region "TreesCalc Calculate"

    ''' <summary>
    ''' Gives each tree its share of its group's weighted diameter, where the group is property,
    ''' stand, class and species. Summing the shares across one group gives that group's average
    ''' diameter weighted by tree count.
    ''' </summary>
    Public Function TreesCalcAveDiameterByClassSpecies()
        oCmd.Connection = oConn
        ' The sum column has no alias, so it is read by position, index 4, when the rows are
        ' copied.
        oCmd.CommandText = "select a.Property, b.Stand, c.ClassID, c.SpeciesCode, " & _
                        "sum((d.TreeCount * c.Quantity)) " & _
                        "from Stands a, Plots b, Trees c, TreesCalc d " & _
                        "where a.Created = b.Stand and b.Created = c.Plot and c.Created = d.Created " & _
                        "and c.TreeID = d.TreeID " & _
                        "group by a.Property, b.Stand, c.ClassID, c.SpeciesCode " & _
                        "order by a.Property, b.Stand, c.ClassID, c.SpeciesCode"
        Dim oRSProperty As SQLiteDataReader = oCmd.ExecuteReader()
        Dim oTTreesCalc As New DataTable
        oTTreesCalc.Columns.Add("Property", Type.GetType("System.String"))
        oTTreesCalc.Columns.Add("Stand", Type.GetType("System.String"))
        oTTreesCalc.Columns.Add("ClassID", Type.GetType("System.String"))
        oTTreesCalc.Columns.Add("SpeciesCode", Type.GetType("System.String"))
        ' SumQty is Decimal so that the division per tree stays in Decimal arithmetic.
        oTTreesCalc.Columns.Add("SumQty", Type.GetType("System.Decimal"))
        Dim oRowPR As DataRow
        If oRSProperty.HasRows Then
            While oRSProperty.Read
                oRowPR = oTTreesCalc.NewRow()
                oRowPR("Property") = oRSProperty("Property")
                oRowPR("Stand") = oRSProperty("Stand")
                oRowPR("ClassID") = oRSProperty("ClassID")
                oRowPR("SpeciesCode") = oRSProperty("SpeciesCode")
                oRowPR("SumQty") = oRSProperty(4)
                oTTreesCalc.Rows.Add(oRowPR)
            End While
        End If
        oRSProperty.Close()


        ' The three lists share the key Cnt, which starts at 1 and rises by one for each tree row,
        ' so entry i in each list belongs to the same update and the keys have no gaps.
        Dim oSl As New SortedList
        Dim oSlCreated As New SortedList
        Dim oSlTreeID As New SortedList
        Dim Cnt As Integer
        Cnt = 1
        Dim oRS As SQLiteDataReader
        Dim dDiameter As Decimal
        Dim oRow As DataRow
        For Each oRow In oTTreesCalc.Rows
            ' This repeats the join, limited to one group's four values. It reuses the shared
            ' oCmd, so the parameters from the previous group are cleared before new ones are
            ' bound.
            oCmd.CommandText = "select c.Created, c.TreeID, c.DBH, d.TreeCount from Stands a, Plots b, Trees c, TreesCalc d " & _
             "where a.Created = b.Stand and b.Created = c.Plot and c.Created = d.Created " & _
             "and c.TreeID = d.TreeID " & _
             "and a.Property = @Property and Stand = @Stand and ClassID = @ClassID and SpeciesCode = @SpeciesCode " & _
             "order by a.Property, b.Stand, c.Created, c.TreeID"
            oCmd.Parameters.Clear()
            oCmd.Parameters.AddWithValue("@Property", oRow("Property"))
            oCmd.Parameters.AddWithValue("@Stand", oRow("Stand"))
            oCmd.Parameters.AddWithValue("@ClassID", oRow("ClassID"))
            oCmd.Parameters.AddWithValue("@SpeciesCode", oRow("SpeciesCode"))
            oRS = oCmd.ExecuteReader()
            Try
                While oRS.Read
                    ' Example: in a group with SumQty 5, a tree with DBH 10 and TreeCount 2 gives
                    ' 20 / 5 = 4, and a tree with DBH 20 and TreeCount 3 gives 60 / 5 = 12, so the
                    ' group average is 16.
                    dDiameter = oRS("DBH") * oRS("TreeCount")
                    ' A SumQty of zero makes this division throw. The Finally block still closes
                    ' the reader before the exception reaches the caller.
                    dDiameter = dDiameter / oRow("SumQty")
                    ' Str always writes a period as the decimal point, whatever the culture, and
                    ' puts a leading space before non-negative values, which Trim removes. The row
                    ' keys are bound as parameters.
                    oSl.Add(Cnt, "update TreesCalc set AveDiameterByClassSpecies = " & Trim(Str(dDiameter)) & " where Created = @Created and TreeID = @TreeID")
                    ' Concatenating with "" turns a DBNull into an empty string, so Created is
                    ' always bound as text.
                    oSlCreated.Add(Cnt, oRS("Created") & "")
                    oSlTreeID.Add(Cnt, oRS("TreeID"))
                    Cnt = Cnt + 1
                End While
            Finally
                oRS.Close()
            End Try
        Next
        ' Cleared so that later users of the shared oCmd do not inherit the last group's
        ' parameters.
        oCmd.Parameters.Clear()


        ' The updates run only after every select reader is closed. Cnt - 1 is the number queued,
        ' and with no rows the loop does not run at all.
        For i = 1 To Cnt - 1
            Using oCmdUp As New SQLiteCommand(oConn)
                oCmdUp.CommandText = oSl.Item(i)
                oCmdUp.Parameters.AddWithValue("@Created", oSlCreated.Item(i))
                oCmdUp.Parameters.AddWithValue("@TreeID", oSlTreeID.Item(i))
                oCmdUp.ExecuteNonQuery()
            End Using
        Next

        GC.Collect()
        ' An empty string means success. ReportExtract stops on any non-blank result.
        Return ""
    End Function

    ''' <summary>
    ''' Writes the same stand total onto every tree row in the stand. The total is the sum of
    ''' TreeCount times Quantity for each property and stand.
    ''' </summary>
    Public Function TreesCalcTotalNo() As String
        oCmd.Connection = oConn
        oCmd.CommandText = "select a.Property, b.Stand, sum((d.TreeCount * c.Quantity)) " & _
                         "from Stands a, Plots b, Trees c, TreesCalc d " & _
                         "where a.Created = b.Stand and b.Created = c.Plot and c.Created = d.Created " & _
                         "and c.TreeID = d.TreeID " & _
                         "group by a.Property, b.Stand " & _
                         "order by a.Property, b.Stand"
        Dim oRSProperty As SQLiteDataReader = oCmd.ExecuteReader()
        Dim oTTreesCalc As New DataTable
        oTTreesCalc.Columns.Add("Property", Type.GetType("System.String"))
        oTTreesCalc.Columns.Add("Stand", Type.GetType("System.String"))
        oTTreesCalc.Columns.Add("SumQty", Type.GetType("System.Decimal"))
        Dim oRowPR As DataRow
        If oRSProperty.HasRows Then
            While oRSProperty.Read
                oRowPR = oTTreesCalc.NewRow()
                oRowPR("Property") = oRSProperty("Property")
                oRowPR("Stand") = oRSProperty("Stand")
                ' Index 2 is the unaliased sum column.
                oRowPR("SumQty") = oRSProperty(2)
                oTTreesCalc.Rows.Add(oRowPR)
            End While
        End If
        oRSProperty.Close()

        Dim oSl As New SortedList
        Dim oSlCreated As New SortedList
        Dim oSlTreeID As New SortedList
        Dim Cnt As Integer
        Cnt = 1
        Dim oRS As SQLiteDataReader
        Dim oRow As DataRow
        For Each oRow In oTTreesCalc.Rows
            oCmd.CommandText = "select c.Created, c.TreeID from Stands a, Plots b, Trees c, TreesCalc d " & _
             "where a.Created = b.Stand and b.Created = c.Plot and c.Created = d.Created " & _
             "and c.TreeID = d.TreeID " & _
             "and a.Property = @Property and Stand = @Stand " & _
             "order by a.Property, b.Stand, c.Created, c.TreeID"
            oCmd.Parameters.Clear()
            oCmd.Parameters.AddWithValue("@Property", oRow("Property"))
            oCmd.Parameters.AddWithValue("@Stand", oRow("Stand"))
            oRS = oCmd.ExecuteReader()
            While oRS.Read
                ' Example: trees with TreeCount 2.5 and Quantity 2, and TreeCount 1 and Quantity
                ' 3, give 5 + 3 = 8, and both rows get TotalNo 8.
                oSl.Add(Cnt, "update TreesCalc set TotalNo = " & Trim(Str(oRow("SumQty"))) & " where Created = @Created and TreeID = @TreeID")
                oSlCreated.Add(Cnt, oRS("Created") & "")
                oSlTreeID.Add(Cnt, oRS("TreeID"))
                Cnt = Cnt + 1
            End While
            oRS.Close()
        Next
        oCmd.Parameters.Clear()

        ' The updates are deferred and run from the lists, the same way as in the diameter pass.
        For i = 1 To Cnt - 1
            Using oCmdUp As New SQLiteCommand(oConn)
                oCmdUp.CommandText = oSl.Item(i)
                oCmdUp.Parameters.AddWithValue("@Created", oSlCreated.Item(i))
                oCmdUp.Parameters.AddWithValue("@TreeID", oSlTreeID.Item(i))
                oCmdUp.ExecuteNonQuery()
            End Using
        Next

        GC.Collect()
        Return ""
    End Function

    ''' <summary>
    ''' Works like the stand total, but groups by ClassID as well, so each tree gets the total for
    ''' its own class within its stand.
    ''' </summary>
    Public Function TreesCalcTotalNoByClass() As String
        oCmd.Connection = oConn
        oCmd.CommandText = "select a.Property, b.Stand, c.ClassID, sum((d.TreeCount * c.Quantity)) " & _
                         "from Stands a, Plots b, Trees c, TreesCalc d " & _
                         "where a.Created = b.Stand and b.Created = c.Plot and c.Created = d.Created " & _
                         "and c.TreeID = d.TreeID " & _
                         "group by a.Property, b.Stand, c.ClassID " & _
                         "order by a.Property, b.Stand, c.ClassID"
        Dim oRSProperty As SQLiteDataReader = oCmd.ExecuteReader()
        Dim oTTreesCalc As New DataTable
        oTTreesCalc.Columns.Add("ClassID", Type.GetType("System.String"))
        oTTreesCalc.Columns.Add("Property", Type.GetType("System.String"))
        oTTreesCalc.Columns.Add("Stand", Type.GetType("System.String"))
        oTTreesCalc.Columns.Add("SumQty", Type.GetType("System.Decimal"))
        Dim oRowPR As DataRow
        While oRSProperty.Read
            oRowPR = oTTreesCalc.NewRow()
            oRowPR("ClassID") = oRSProperty("ClassID")
            oRowPR("Property") = oRSProperty("Property")
            oRowPR("Stand") = oRSProperty("Stand")
            ' Index 3 is the unaliased sum column. The DataTable columns are in a different order,
            ' but they are read by name.
            oRowPR("SumQty") = oRSProperty(3)
            oTTreesCalc.Rows.Add(oRowPR)
        End While
        oRSProperty.Close()

        Dim oSl As New SortedList
        Dim oSlCreated As New SortedList
        Dim oSlTreeID As New SortedList
        Dim Cnt As Integer
        Cnt = 1
        Dim oRS As SQLiteDataReader
        Dim oRow As DataRow
        For Each oRow In oTTreesCalc.Rows
            ' The ClassID filter limits the member rows to the group whose total is stored in
            ' SumQty.
            oCmd.CommandText = "select c.Created, c.TreeID from Stands a, Plots b, Trees c, TreesCalc d " & _
             "where a.Created = b.Stand and b.Created = c.Plot and c.ClassID = @ClassID " & _
             "and c.Created = d.Created and c.TreeID = d.TreeID " & _
             "and a.Property = @Property and Stand = @Stand " & _
             "order by a.Property, b.Stand, c.ClassID, c.Created, c.TreeID"
            oCmd.Parameters.Clear()
            oCmd.Parameters.AddWithValue("@ClassID", oRow("ClassID"))
            oCmd.Parameters.AddWithValue("@Property", oRow("Property"))
            oCmd.Parameters.AddWithValue("@Stand", oRow("Stand"))
            oRS = oCmd.ExecuteReader()
            While oRS.Read
                oSl.Add(Cnt, "update TreesCalc set TotalNoByClass = " & Trim(Str(oRow("SumQty"))) & " where Created = @Created and TreeID = @TreeID")
                oSlCreated.Add(Cnt, oRS("Created") & "")
                oSlTreeID.Add(Cnt, oRS("TreeID"))
                Cnt = Cnt + 1
            End While
            oRS.Close()
        Next
        oCmd.Parameters.Clear()

        For i = 1 To Cnt - 1
            Using oCmdUp As New SQLiteCommand(oConn)
                oCmdUp.CommandText = oSl.Item(i)
                oCmdUp.Parameters.AddWithValue("@Created", oSlCreated.Item(i))
                oCmdUp.Parameters.AddWithValue("@TreeID", oSlTreeID.Item(i))
                oCmdUp.ExecuteNonQuery()
            End Using
        Next

        GC.Collect()
        Return ""
    End Function

    ''' <summary>
    ''' Sums the Volume of every log row that shares a Created and TreeID, and writes that sum onto
    ''' each of those rows. Example: logs of 0.4 and 0.6 both get a TreeVolume of 1.0.
    ''' </summary>
    Public Function TreesCalcTimberTreeVolume() As String
        oCmd.Connection = oConn
        oCmd.CommandText = "select a.Created, a.TreeID, sum(a.Volume) as VolumeSum from TreesCalcTimber a " & _
                      "group by a.Created, a.TreeID order by a.Created, a.TreeID"
        Dim oRS As SQLiteDataReader = oCmd.ExecuteReader()
        While oRS.Read
            ' Each update gets its own command, disposed once run; the shared oCmd keeps the select.
            Using oCmdUp As New SQLiteCommand(oConn)
                ' The sum is written into the SQL text with Str and Trim, while the keys are bound
                ' as parameters.
                oCmdUp.CommandText = "update TreesCalcTimber set TreeVolume = " & Trim(Str(oRS("VolumeSum"))) & " where Created = @Created and TreeID = @TreeID"
                oCmdUp.Parameters.AddWithValue("@Created", oRS("Created") & "")
                oCmdUp.Parameters.AddWithValue("@TreeID", oRS("TreeID"))
                oCmdUp.ExecuteNonQuery()
            End Using
        End While
        oRS.Close()
        GC.Collect()
        Return ""
    End Function

#End Region


    ''' <summary>
    ''' Empties TreesCalc before a new extract. It returns "" on success, or a message built from
    ''' Err.Erl, the last numbered label passed, such as 120 when the delete itself fails.
    ''' </summary>
    Public Function TreesCalcDelete() As String
        On Error GoTo PROC_ERR
100:    oCmd.Connection = oConn
110:    oCmd.CommandText = "delete from TreesCalc"
120:    oCmd.ExecuteNonQuery()

999:    Return ""

PROC_ERR:
        Return "Internal Error (" & Err.Erl & "): " & Err.Description
    End Function

    ''' <summary>
    ''' Same as TreesCalcDelete, but for the timber log table.
    ''' </summary>
    Public Function TreesCalcTimberDelete() As String
        On Error GoTo PROC_ERR
100:    oCmd.Connection = oConn
110:    oCmd.CommandText = "delete from TreesCalcTimber"
120:    oCmd.ExecuteNonQuery()

999:    Return ""

PROC_ERR:
        Return "Internal Error (" & Err.Erl & "): " & Err.Description
    End Function

    ''' <summary>
    ''' Rebuilds the calculation tables. It returns True only when it reaches label 499; every early
    ''' exit and every error returns False.
    ''' </summary>
    Public Function ReportExtract() As Boolean
100:    On Error GoTo PROC_ERR

        Dim iFC, iPrismFC, iTaperFactor, iSlope, iNoOfPlots, iNoTrees, iTotalTrees, iTwoInch, iPlotNo As Integer
        Dim bMetric As Boolean

        Dim dSlopeFactor, dDedPerc, dPrismRadL, dATree, dTreeCount, dTreeCnt, dTVol, dBAPerTree As Decimal
        ' Set first, so that each Exit Function and the PROC_ERR path return False.
        ReportExtract = False

        '   Delete from TreesCalc and Timber Tables
110:    If Len(Trim(TreesCalcDelete)) > 0 Then
            ' A non-blank result from either delete stops the extract before any row is written.
            Exit Function
        End If
        If Len(Trim(TreesCalcTimberDelete)) > 0 Then
            Exit Function
        End If

        iNoTrees = 0
        iNoOfPlots = 0

        ' ===== Read Formula Code and Unit Of Measure Code ==============
        ' =================================================================
120:    Dim oTFC As New DataTable
        oTFC = UnitOfMeasureRead()
        ' Only the first row is used. An empty unit table makes this access raise, and the error
        ' goes to PROC_ERR.
        iFC = oTFC.Rows(0).Item("FormulaCode")
        bMetric = oTFC.Rows(0).Item("Metric")

        '   Get Species
        Dim oTSpec As New DataTable
        oTSpec = SpeciesRead()

        '   Get Class
130:    Dim oTClasses As New DataTable
        oTClasses = TreeClassesRead()

        '   Get Prism
        Dim oTPrisms As New DataTable
        oTPrisms = PrismsRead()

        '   Slopes
140:    Dim oTSlopes As New DataTable
        oTSlopes = SlopesRead()

        Dim oTProps As New DataTable
        Dim oTProp As New DataTable
150:    Dim oTStands As New DataTable
        Dim oTPlots, oTTrees As DataTable
        Dim oRowOwner, oRowProp, oRowStand, oRowPlot, oRowTree As DataRow
        Dim oRowsArr() As DataRow

        ' ===== Read Properties ==============
        ' ===========================================
200:    oTProps = LandOwnersRead()

        For Each oRowOwner In oTProps.Rows
            oTProp = PropertiesRead(oRowOwner("Created"))
210:        For Each oRowProp In oTProp.Rows
                '   read Stand info
                oTStands = StandsRead(oRowProp("Created"))
220:            For Each oRowStand In oTStands.Rows
                    '   read Plot info
                    oTPlots = PlotsRead(oRowStand("Created"))
                    ' ==========================================
                    oRowsArr = (oTSlopes.Select("Slope = " & oRowStand("Slope")))
                    ' When the stand's slope has no match in the slope table, a factor of 1 is
                    ' used, which leaves the plot radius unchanged.
                    If oRowsArr.Length = 0 Then
                        iSlope = 1
                        dSlopeFactor = 1
                    Else
                        iSlope = oRowsArr(0)("Slope")
                        dSlopeFactor = oRowsArr(0)("Factor")
                    End If
                    ' ===== Plot Area ==============
                    '   Default Values. Prism Radius * pi / 10
230:                oRowsArr = (oTPrisms.Select("PrismFactor = " & oRowStand("PrismFactor")))
                    If oRowsArr.Length = 0 Then
                        ' PrismRadius is multiplied with PI so 2.75 refer to PI and 10 to PrismFactor
                        iPrismFC = 10
                        ' With no prism match the defaults apply. Example: a slope factor of 1.05
                        ' gives 2.75 * 1.05 = 2.8875.
                        dPrismRadL = 2.75 * dSlopeFactor
                    Else
                        iPrismFC = oRowsArr(0)("PrismFactor")
                        dPrismRadL = oRowsArr(0)("PlotRadius") * dSlopeFactor
                    End If
                    ' Math.Round on a Decimal rounds to even by default, so 2.8875 becomes 2.888.
                    dPrismRadL = Math.Round(dPrismRadL, 3)

240:                iNoOfPlots = oTPlots.Rows.Count
                    ' The first pass over the plots counts every tree Quantity in the stand. The
                    ' total is used in dATree and is also passed to TreeCount for each tree.
                    iTotalTrees = 0
                    For Each oRowPlot In oTPlots.Rows
                        ' ===================================
                        '   Here need a view for each plot and the properties and stand 
                        oTTrees = TreesRead(oRowPlot("Created"))
                        For Each oRowTree In oTTrees.Rows
                            iTotalTrees = iTotalTrees + oRowTree("Quantity")
                        Next
                    Next

                    '   ======================== Get the loop from the SVB Script simplified  12-10-03
250:                If iNoOfPlots > 0 And oRowStand("StandingTree") And Not oRowProp("Timber") Then
                        ' This is the average number of trees per plot, for example 45 trees over
                        ' 4 plots gives 11.25, and 5 trees on a single plot give 5. Otherwise it
                        ' is 1 for non-standing or timber stands.
                        dATree = iTotalTrees / iNoOfPlots
                    Else
                        dATree = 1
                    End If

                    ' ============= Go to another routine from here ========
                    dTreeCount = 0
260:                iPlotNo = 0
                    ' The second pass reads each plot's trees again and calculates them tree by
                    ' tree.
                    For Each oRowPlot In oTPlots.Rows
                        ' ===================================
                        '   Here need a view for each plot and the properties and stand 
                        iPlotNo = iPlotNo + 1
                        oTTrees = TreesRead(oRowPlot("Created"))
                        iNoTrees = 0
                        For Each oRowTree In oTTrees.Rows
                            iNoTrees = iNoTrees + oRowTree("Quantity")
                        Next
270:                    For Each oRowTree In oTTrees.Rows

                            '   Taper Factor is different among trees. This is the cause that the data
                            '   transistion from ReportData needs 2 queries. One linking between Trees, Stand and Codes
                            '   and the second linking Trees, Stand and Dteails
                            If IsNumeric(oRowTree("TaperFactor")) Then
                                ' The taper factor comes from the tree first, then from its
                                ' species, and falls back to 78 when neither gives a number.
                                iTaperFactor = oRowTree("TaperFactor")
                            Else
                                oRowsArr = (oTSpec.Select("Code = '" & oRowTree("SpeciesCode") & "'"))
                                If oRowsArr.Length = 0 Then
                                    iTaperFactor = 78
                                ElseIf IsNumeric(oRowsArr(0)("TaperFactor")) Then
                                    iTaperFactor = oRowsArr(0)("TaperFactor")
                                Else
                                    iTaperFactor = 78
                                End If
                            End If

280:                        If oRowProp("Timber") Then
                                ' Timber stands save their log rows through VolumeCalcTimber. A
                                ' False result shows a message and ends the extract with False.
                                If Not VolumeCalcTimber(oRowTree("DBH"), oRowTree("Length"), oRowTree("ClassID"), iFC, iTaperFactor, _
                                            oRowTree("Created"), oRowTree("TreeID"), oTClasses) Then
                                    MsgBox("Error during the volume calculation of timber", MsgBoxStyle.Critical, "Error Creating Report")
                                    Return False
                                End If
                            Else
                                oRowsArr = (oTClasses.Select("ClassID = '" & oRowTree("ClassID") & "'"))
                                If oRowsArr.Length = 0 Then
                                    dDedPerc = 1
                                Else
                                    ' Example: a DeductionPercentage of 15 gives 0.15. A class
                                    ' with no match gives 1.
                                    dDedPerc = oRowsArr(0)("DeductionPercentage") / 100
                                End If

290:                            iTwoInch = CalcTwoInch(oRowTree("DBH"))
300:                            dTreeCnt = TreeCount(dPrismRadL, oRowTree("DBH"), iTotalTrees)
                                ' The stand running count is weighted by Quantity and set back to
                                ' zero at label 340 for each stand.
                                dTreeCount = dTreeCount + dTreeCnt * oRowTree("Quantity")
                                '    ===========================
310:                            dTVol = VolumeCalc(oRowTree("DBH"), oRowTree("Length"), dDedPerc, iFC, iTaperFactor, dTreeCnt, oRowStand("StandingTree"))
                                '    ===========================
                                '       Tree_Count Used As Basal Area

320:                            dBAPerTree = CalcBasalArea(oRowTree("DBH"), dTreeCnt)
                                ' ===========================================================
                                '
330:                            Dim sError As String = TreesCalcSave(oRowTree("Created"), oRowTree("TreeID"), dTreeCnt, dBAPerTree, dTVol, iNoOfPlots, iTwoInch, dATree)
                                ' A non-blank message from TreesCalcSave means the row was not
                                ' stored, so the extract stops.
                                If Len(Trim(sError)) > 0 Then
                                    MsgBox(sError, MsgBoxStyle.Critical, "Error creating Report")
                                    Return False
                                End If
                            End If
                        Next

                        ' ============= Up to here ============================
                        ' ====================
                    Next

                    ' for each species/class in stand in property
340:                dTreeCount = 0
                Next
            Next
        Next


        ' Calculation Queries
        '   Query to calculate the Ave Diameter by Species in current stand
400:    Dim sgError As String = TreesCalcAveDiameterBySpecies()
        ' The aggregate passes need every tree row to be saved first, and they run in this order.
        ' Exceptions raised inside them come back to PROC_ERR here, where Erl reports the last
        ' label passed, for example 420.
        If Len(Trim(sgError)) > 0 Then
            Exit Function
        End If

        '   Query to calculate the Ave Diameter by Class in current stand
410:    sgError = TreesCalcAveDiameterByClass()
        If Len(Trim(sgError)) > 0 Then
            Exit Function
        End If

        '   Query to calculate the Ave Diameter by Class and Species in current stand
420:    sgError = TreesCalcAveDiameterByClassSpecies()
        If Len(Trim(sgError)) > 0 Then
            Exit Function
        End If

        '   Query to calculate the Total Number of Trees by Stand
430:    sgError = TreesCalcTotalNo()
        If Len(Trim(sgError)) > 0 Then
            Exit Function
        End If

        '   Query to calculate the Total Number of Trees per Class by Stand
440:    sgError = TreesCalcTotalNoByClass()
        If Len(Trim(sgError)) > 0 Then
            Exit Function
        End If

        '   Query to calculate the Total Volume of each tree (tree may have more than 1 log)
450:    sgError = TreesCalcTimberTreeVolume()
        If Len(Trim(sgError)) > 0 Then
            Exit Function
        End If

499:    Return True

PROC_ERR:
        ' After the message the function ends with the False value set at the start.
        MsgBox("Error (" & Err.Erl & "): " & Err.Description, MsgBoxStyle.Critical, "Error creating Report")
    End Function

    ''' <summary>
    ''' Rounds a DBH up to the next even number. For example, 7 gives 3 * 2 = 6 plus 2, which is 8,
    ''' while 8 stays 8.
    ''' </summary>
    Private Function CalcTwoInch(ByVal iDBH As Integer) As Integer
        Dim iRemainder As Integer
        iRemainder = iDBH Mod 2
        CalcTwoInch = iDBH \ 2
        CalcTwoInch = CalcTwoInch * 2
        ' The remainder is positive only for odd positive values, so negative odd input is not
        ' raised.
        If iRemainder > 0 Then CalcTwoInch = CalcTwoInch + 2
    End Function

End Class
