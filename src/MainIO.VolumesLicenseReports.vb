Imports System.Data.SQLite
Imports System.IO

Partial Public Class MainIO

#Region "Volume Calculation Functions"

    ''' <summary>
    ''' Works out the gross board-foot volume of one standing tree and saves a net volume row
    ''' through TreesCalcTimberSave for each class the tree carries. It returns True only after
    ''' every save succeeds. Any runtime error jumps to the exit label with bReturnCode still False,
    ''' so the caller gets False. Rows saved for earlier classes are not removed by this function
    ''' when a later save fails.
    ''' </summary>
    Private Function VolumeCalcTimber(iDBH As Integer, dLength As Decimal,
                                      sClassID As String, iFormula As Integer,
                                      iTaperFactor As Integer, dtTreeCreated As Date,
                                      iTreeID As Integer,
                                      dtTreeClasses As DataTable) _
                                      As Boolean
        '   This function calculates the volume for the CURRENT tree.
        '   This function also saves the results.
        '   The function will return TRUE or FALSE:
        '           If all results are saved, it will return TRUE
        '           If a save fails, it will return FALSE
        '   Define variables used within this procedure

        Dim dPercent, dClassDeduction, dNetVolume, dGrossVolume As Decimal
        ' Holds the InStr position of ";" and later of ":". A value of 0 means the character is
        ' absent.
        Dim iDelimiterPos As Integer
        ' Parts of a split class string such as "A:60;B:40". Each part pairs a ClassID with the
        ' whole-number percent of the gross volume that goes to it.
        Dim sSplitSpeciesClass() As String
        Dim iTotalPosition As Integer
        Dim sSplitClassID, sTotal As String
        Dim rowTreeClasses() As DataRow
        Dim sError, sDateCreated As String

        Dim bReturnCode As Boolean

100:    On Error GoTo VolumeCalcTimberExit

        '   Assign default values
        dGrossVolume = 0

110:    sDateCreated = dtTreeCreated.ToString

        '   Calculate gross volume
200:    If iFormula = 7 Then
            ' Formula 7 takes its volume from the user-defined table, and the taper adjustment
            ' below is skipped. True selects the standing-tree rows.
            dGrossVolume = UserDefinedVolumeCalc(iDBH, dLength, True)
        Else
            '   Calculate length divisor
            Dim dLengthDivisor As Decimal

210:        If iFormula < 4 Then
                ' Formulas below 4 count lengths in 8-unit steps. CInt rounds to even, so 32 gives
                ' 4 and then 2, while 20 (2.5) gives 2 and then 1.
                dLengthDivisor = CInt(dLength / 8)
                dLengthDivisor = dLengthDivisor * 0.5
            Else
                ' Formulas 4 and up count 6-unit steps and scale each step by 3/8. For example, 36
                ' gives 6 steps and then 2.25.
                dLengthDivisor = CInt(dLength / 6)
                dLengthDivisor = dLengthDivisor * (3 / 8)
            End If

            '   Formulae for standing timber
220:        Select Case iFormula
                ' Formulas 2 and 5 share one coefficient set, and 3 and 6 share another. The
                ' 8-unit or 6-unit divisor chosen above is the only difference between the pairs.
                Case 2, 5
                    '   RTD formula
                    dGrossVolume = 17.53508 * dLengthDivisor - 0.59242 * dLengthDivisor ^ 2 - 22.50365 + (3.02988 - 0.02302 * dLengthDivisor ^ 2 - 4.34381 * dLengthDivisor) * iDBH + (0.51593 * dLengthDivisor - 0.02035 * dLengthDivisor ^ 2 - 0.01969) * iDBH ^ 2
                Case 3, 6
                    '   Formula for types 3 and 6
                    dGrossVolume = 1.52968 * dLengthDivisor ^ 2 + 9.58615 * dLengthDivisor - 13.35212 + (1.7962 - 0.27465 * dLengthDivisor ^ 2 - 2.59995 * dLengthDivisor) * iDBH + (0.04482 - 0.00961 * dLengthDivisor ^ 2 + 0.45997 * dLengthDivisor) * iDBH ^ 2
                Case Else
                    '   Default formula
                    dGrossVolume = 0.55743 * dLengthDivisor ^ 2 + 41.51275 * dLengthDivisor - 29.37337 + (2.78043 - 0.04516 * dLengthDivisor ^ 2 - 8.77272 * dLengthDivisor) * iDBH + (0.04177 - 0.01578 * dLengthDivisor ^ 2 + 0.59042 * dLengthDivisor) * iDBH ^ 2
            End Select
            ' A taper factor of 78 leaves the volume unchanged. Each point above 78 adds 3% and
            ' each point below removes 3%. For example, 80 gives 0.06, so the volume is multiplied
            ' by 1.06.
            Dim dAdjFactor As Decimal
230:        dAdjFactor = (iTaperFactor - 78) * 0.03
            dGrossVolume = dGrossVolume + dGrossVolume * dAdjFactor
        End If

300:    iDelimiterPos = InStr(sClassID, ";")

310:    If iDelimiterPos = 0 Then
            ' With no ";" the whole string is taken as one ClassID, and the full gross volume goes
            ' to it.
            dPercent = 1
            dNetVolume = dGrossVolume
320:        rowTreeClasses = dtTreeClasses.Select("ClassID = '" & sClassID & "'")
            If rowTreeClasses.Length = 0 Then
                ' When the class is not in the table, the deduction is 100%, so the saved net
                ' volume becomes 0.
                dClassDeduction = 1
            Else
                ' DeductionPercentage is stored as a whole percent. For example, 25 becomes 0.25,
                ' so the net volume is multiplied by 0.75.
                dClassDeduction = rowTreeClasses(0).Item("DeductionPercentage") / 100
            End If

330:        dNetVolume = dNetVolume * (1 - dClassDeduction)

            ' The value is rounded to 5 places before the clamp, so tiny negative values left over
            ' from the polynomial become 0. After the clamp it is rounded to 2 places for storage.
            dNetVolume = Math.Round(dNetVolume, 5)

            If dNetVolume < 0 Then
                dNetVolume = 0
            End If

            dNetVolume = Math.Round(dNetVolume, 2)

340:        sError = TreesCalcTimberSave(sDateCreated, iTreeID,
                                      sClassID, 100, dNetVolume)
            ' Any non-blank error text from the save counts as a failure. Exit Function leaves
            ' before the exit label runs, so the result stays at its default of False.
            If Len(Trim(sError)) > 0 Then
                bReturnCode = False
                Exit Function
            End If
        Else

350:        sSplitSpeciesClass = Split(sClassID, ";")

360:        For iTotalPosition = LBound(sSplitSpeciesClass) To UBound(sSplitSpeciesClass)
                ' Parts without ":" are skipped, and nothing is saved for them.
                iDelimiterPos = InStr(sSplitSpeciesClass(iTotalPosition), ":")
370:            If iDelimiterPos > 0 Then
                    '   Found a total
                    sSplitClassID = Mid(sSplitSpeciesClass(iTotalPosition), 1, iDelimiterPos - 1)
                    ' Everything after the first ":" is the percent text. For example, "B:40"
                    ' gives the ClassID "B" and the text "40".
                    sTotal = Mid(sSplitSpeciesClass(iTotalPosition), iDelimiterPos + 1)

380:                If IsNumeric(sTotal) Then
                        ' CInt rounds the percent to a whole number, rounding to even. Text that
                        ' is not numeric is skipped and not saved. The percents are not checked to
                        ' add up to 100.
                        dPercent = CInt(sTotal)
                        dNetVolume = dGrossVolume * (dPercent / 100)
                        ' The class lookup and the deduction work the same way as the single-class
                        ' path. For example, with a gross of 200, "A:60" and a 25% deduction give
                        ' 200 × 0.6 × 0.75 = 90.
                        rowTreeClasses = dtTreeClasses.Select("ClassID = '" & sSplitClassID & "'")
                        If rowTreeClasses.Length = 0 Then
                            dClassDeduction = 1
                        Else
                            dClassDeduction = rowTreeClasses(0).Item("DeductionPercentage") / 100
                        End If

390:                    dNetVolume = dNetVolume * (1 - dClassDeduction)

                        dNetVolume = Math.Round(dNetVolume, 5)

                        If dNetVolume < 0 Then
                            dNetVolume = 0
                        End If

                        dNetVolume = Math.Round(dNetVolume, 2)

                        ' One row is saved per class part, in string order, each with its own
                        ' percent. The single-class path saves with 100.
                        sError = TreesCalcTimberSave(sDateCreated, iTreeID,
                                                  sSplitClassID, dPercent, dNetVolume)
                        If Len(Trim(sError)) > 0 Then
                            bReturnCode = False
                            Exit Function
                        End If
                    End If
                End If
            Next
        End If

900:    bReturnCode = True

' Reached by normal completion and by any runtime error. bReturnCode decides the result in both
' cases.
VolumeCalcTimberExit:

999:    VolumeCalcTimber = bReturnCode

    End Function

    ''' <summary>
    ''' Returns a volume for a tree, or for a group of trees when dTreeCount is above 1. Standing
    ''' trees use the regression formulas and then apply the deduction and the count. Down trees use
    ''' the log formulas and the count, with no deduction. The result is never negative.
    ''' </summary>
    Private Function VolumeCalc(iDBH As Integer, dLength As Decimal,
                                dDeduction As Decimal, iFormula As Integer,
                                iTaperFactor As Integer, dTreeCount As Decimal,
                                bStandingTree As Boolean) _
                                    As Decimal
        '   Define variables used within this procedure

100:    Dim dGrossVolume As Decimal = 0

        ' On an error the function returns whatever dGrossVolume held when the error happened. The
        ' clamp to zero is skipped in that case.
        On Error GoTo VolumeCalcExit

        '   Determine if the tree is a snag or not
200:    If bStandingTree Then
            '   Tree is standing - Determine which formula to use
            If iFormula = 7 Then
                ' Unlike VolumeCalcTimber, the user-defined volume still goes through the
                ' deduction and the tree count below.
                dGrossVolume = UserDefinedVolumeCalc(iDBH, dLength, bStandingTree)
            Else
                '   Calculate Length Divisor
                Dim dLengthDivisor As Decimal

210:            If iFormula < 4 Then
                    ' The length steps work exactly as in VolumeCalcTimber: 8-unit steps × 0.5
                    ' below formula 4, and 6-unit steps × 3/8 from formula 4 up.
                    dLengthDivisor = CInt(dLength / 8)
                    dLengthDivisor = dLengthDivisor * 0.5
                Else
                    dLengthDivisor = CInt(dLength / 6)
                    dLengthDivisor = dLengthDivisor * (3 / 8)
                End If

                '   Formulae for standing timber
220:            Select Case iFormula
                    Case 2, 5
                        '   RTD formula
                        dGrossVolume = 17.53508 * dLengthDivisor - 0.59242 * dLengthDivisor ^ 2 - 22.50365 + (3.02988 - 0.02302 * dLengthDivisor ^ 2 - 4.34381 * dLengthDivisor) * iDBH + (0.51593 * dLengthDivisor - 0.02035 * dLengthDivisor ^ 2 - 0.01969) * iDBH ^ 2
                    Case 3, 6
                        '   Formula for types 3 and 6
                        dGrossVolume = 1.52968 * dLengthDivisor ^ 2 + 9.58615 * dLengthDivisor - 13.35212 + (1.7962 - 0.27465 * dLengthDivisor ^ 2 - 2.59995 * dLengthDivisor) * iDBH + (0.04482 - 0.00961 * dLengthDivisor ^ 2 + 0.45997 * dLengthDivisor) * iDBH ^ 2
                    Case Else
                        '   Default formula
                        dGrossVolume = 0.55743 * dLengthDivisor ^ 2 + 41.51275 * dLengthDivisor - 29.37337 + (2.78043 - 0.04516 * dLengthDivisor ^ 2 - 8.77272 * dLengthDivisor) * iDBH + (0.04177 - 0.01578 * dLengthDivisor ^ 2 + 0.59042 * dLengthDivisor) * iDBH ^ 2
                End Select
                ' The taper adjustment is the same as in VolumeCalcTimber: 3% per point away from
                ' 78.
                Dim dAdjFactor As Decimal
230:            dAdjFactor = (iTaperFactor - 78) * 0.03
                dGrossVolume = dGrossVolume + dGrossVolume * dAdjFactor
            End If
240:        dGrossVolume = dGrossVolume * (1 - dDeduction) * dTreeCount
            dGrossVolume = Math.Round(dGrossVolume, 5)
        Else
            '   Tree is down - Use Scribner
300:        If iFormula = 7 Then
                dGrossVolume = UserDefinedVolumeCalc(iDBH, dLength, bStandingTree)
            Else
310:            Select Case iFormula
                    Case 2, 5
                        ' For example, DBH 12 and length 16 give (113.76 − 24 − 4) × 16/16 = 85.76
                        ' before the count is applied and the value is truncated.
                        dGrossVolume = (0.79 * iDBH ^ 2 - 2 * iDBH - 4) *
                            dLength / 16
                    Case 3, 6
                        dGrossVolume = 0.04976191 * dLength * iDBH ^ 2 +
                            0.006220239 * dLength ^ 2 * iDBH -
                            0.1854762 * dLength * iDBH +
                            0.000259176 * dLength ^ 3 -
                            0.01159226 * dLength ^ 2 +
                            0.04222222 * dLength
                    ' For example, DBH 12 and length 16 give (12 − 4)² × 1 = 64.
                    Case Else
                        dGrossVolume = (iDBH - 4) ^ 2 * (dLength / 16)
                End Select
            End If
320:        dGrossVolume = dGrossVolume * dTreeCount
            ' Fix truncates toward zero, so down-tree volumes are whole numbers. Standing volumes
            ' keep 5 decimals.
            dGrossVolume = Fix(dGrossVolume)
        End If

330:    If dGrossVolume < 0 Then
            dGrossVolume = 0
        End If

VolumeCalcExit:

999:    VolumeCalc = dGrossVolume

    End Function

    ''' <summary>
    ''' Looks up the volume in UnitOfMeasureUserDefined. It takes the largest stored DBH and length
    ''' not above the requested ones, then reads the Volume row for exactly that pair, filtered by
    ''' StandingTree. If any step fails, it returns 0.
    ''' </summary>
    Private Function UserDefinedVolumeCalc(iDBH As Integer, dLength As Decimal,
                                           bStandingTree As Boolean) _
                                            As Decimal
        '   Define variables used within this procedure

        Dim dGrossVolume As Decimal = 0

        Dim iActualUOMDBH As Integer
        Dim dActualUOMLength As Decimal
110:    Dim bLength16Ft As Boolean = True
        Dim dtLength16Ft As DataTable
        Dim drRec As SQLiteDataReader = Nothing

100:    On Error GoTo UserDefinedVolumeCalcExit
        '   Read 16ft preference
200:    dtLength16Ft = New DataTable

        ' The first row's SixteenFt flag chooses the divisor. With no rows the flag stays True, so
        ' 8-unit steps are used.
        dtLength16Ft = UnitOfMeasureUserDefinedDisplayRead()

        '   If found, set the length divisor - 8ft if TRUE, 6ft if FALSE
210:    If dtLength16Ft.Rows.Count > 0 Then
            bLength16Ft = dtLength16Ft.Rows(0).Item("SixteenFt")
        End If

220:    If Not EstablishConnection() Then
            ' Without a connection nothing is queried, and the result stays 0.
            GoTo UserDefinedVolumeCalcExit
        End If

230:    oCmd.Connection = oConn

300:    If bStandingTree Then
            '   Calculate length divisor

            Dim dLengthDivisor As Decimal

            ' Both settings then scale by 0.5. For example, 32 with SixteenFt gives 4 and then 2,
            ' and 36 without it gives 6 and then 3. This differs from the 3/8 scale that
            ' VolumeCalc uses for formulas 4 and up.
            If bLength16Ft Then
                dLengthDivisor = CInt(dLength / 8)
            Else
                dLengthDivisor = CInt(dLength / 6)
            End If
            dLengthDivisor = dLengthDivisor * 0.5

            '   Get the closest DBH <= iDBH
310:        oCmd.CommandText = "select max(DBH) from UnitOfMeasureUserDefined where DBH <= " & Trim(Str(iDBH)) & " and StandingTree = 1"
            ' max() always returns one row. When no DBH qualifies its value is null, the
            ' conversion to Integer raises an error, and the handler jumps to the exit label, so 0
            ' is returned.
            drRec = oCmd.ExecuteReader
            If Not drRec.Read() Then
                GoTo UserDefinedVolumeCalcExit
            Else
                ' Trim drops the leading space that Str puts before positive numbers. Str also
                ' always writes "." as the decimal point, so the SQL text does not depend on the
                ' culture.
                iActualUOMDBH = drRec.Item(0)
            End If

            drRec.Close()

            '   Get the closest length <= dLengthDivisor
320:        oCmd.CommandText = "select max(Length) from UnitOfMeasureUserDefined where Length <= " & Trim(Str(dLengthDivisor)) & " and StandingTree = 1"
            drRec = oCmd.ExecuteReader
            If Not drRec.Read() Then
                GoTo UserDefinedVolumeCalcExit
            Else
                dActualUOMLength = drRec.Item(0)
            End If

            drRec.Close()

330:        oCmd.CommandText = "select Volume from UnitOfMeasureUserDefined where DBH = " & Trim(Str(iActualUOMDBH)) & " and Length = " &
                                    Trim(Str(dActualUOMLength)) & " and StandingTree = 1"
            drRec = oCmd.ExecuteReader
            If Not drRec.Read() Then
                GoTo UserDefinedVolumeCalcExit
            Else
                ' The volume is read for the exact DBH and length pair found above. If that pair
                ' has no row, the result stays 0.
                dGrossVolume = drRec.Item(0)
            End If

            ' Each reader is closed before oCmd runs its next query.
            drRec.Close()
        Else
            '   Get the closest DBH <= iDBH
400:        oCmd.CommandText = "select max(DBH) from UnitOfMeasureUserDefined where DBH <= " & Trim(Str(iDBH)) & " and StandingTree = 0"
            ' Down trees search on the raw length, not on a step count. Otherwise the three
            ' lookups are the same as for standing trees.
            drRec = oCmd.ExecuteReader
            If Not drRec.Read() Then
                GoTo UserDefinedVolumeCalcExit
            Else
                iActualUOMDBH = drRec.Item(0)
            End If

            drRec.Close()

            '   Get the closest length <= dLength
410:        oCmd.CommandText = "select max(Length) from UnitOfMeasureUserDefined where Length <= " & Trim(Str(dLength)) & " and StandingTree = 0"
            drRec = oCmd.ExecuteReader
            If Not drRec.Read() Then
                GoTo UserDefinedVolumeCalcExit
            Else
                dActualUOMLength = drRec.Item(0)
            End If

            drRec.Close()

420:        oCmd.CommandText = "select Volume from UnitOfMeasureUserDefined where DBH = " & Trim(Str(iActualUOMDBH)) & " and Length = " &
                                    Trim(Str(dActualUOMLength)) & " and StandingTree = 0"
            drRec = oCmd.ExecuteReader
            If Not drRec.Read() Then
                GoTo UserDefinedVolumeCalcExit
            Else
                dGrossVolume = drRec.Item(0)
            End If

            drRec.Close()
        End If

' Every GoTo and every runtime error lands here. A reader left open by a failed step is closed
' before dGrossVolume, or 0, is returned.
UserDefinedVolumeCalcExit:
        '   Close the reader of a lookup that found nothing
        If Not drRec Is Nothing Then drRec.Close()

999:    UserDefinedVolumeCalc = dGrossVolume

    End Function

    ''' <summary>
    ''' Basal area of dTreeCount trees with diameter iDBH. For example, DBH 12 and a count of 1 give
    ''' 144 × π / 576 ≈ 0.785398.
    ''' </summary>
    Private Function CalcBasalArea(iDBH As Integer,
                                   dTreeCount As Decimal) As Decimal
        Dim dBasalArea As Decimal
        '  A(in2) = tree count * (3.14 * r^2)

        dBasalArea = dTreeCount * iDBH ^ 2 * Math.PI / 576
        dBasalArea = Math.Round(dBasalArea, 6)
        CalcBasalArea = dBasalArea

    End Function

    Private Function TreeCount(dPlotRadius As Decimal,
                                   iDBH As Integer,
                                   iTotalNumberOfTrees As Integer) As Decimal
        Dim dAcres, dTreeCount As Decimal
        '   Area (Acres) = 43560 / (3.14 * (Plot Radius * DBH)^2)
        '   Tree Count  = Area(Acres) / No. Of Trees

        dAcres = Math.PI * (dPlotRadius * iDBH) ^ 2
        ' For example, radius factor 0.5 and DBH 10 give (5)²π ≈ 78.5398, then 43560 / 78.5398 ≈
        ' 554.62, and then ÷ 2 trees ≈ 277.31. A zero radius, DBH or tree count raises a Decimal
        ' divide-by-zero. Nothing here catches it, so the error goes to the caller.
        dTreeCount = 43560 / dAcres
        dTreeCount = dTreeCount / iTotalNumberOfTrees
        dTreeCount = Math.Round(dTreeCount, 6)
        TreeCount = dTreeCount

    End Function

#End Region


#Region "Reads"

    ''' <summary>
    ''' Returns the License rows as a DataTable with four columns. It returns Nothing when no
    ''' connection can be made, and a single default row when the table is empty.
    ''' </summary>
    Public Function LicenseRead() As DataTable
        '   Establish DataTable which will contain all information
        Dim dtLicense As DataTable
        '   Establish a row within the table
        Dim drLicense As DataRow

        dtLicense = New DataTable

        dtLicense.Columns.Add("ID", Type.GetType("System.Int32"))
        dtLicense.Columns.Add("Keycode", Type.GetType("System.String"))
        dtLicense.Columns.Add("Resolution", Type.GetType("System.String"))
        dtLicense.Columns.Add("Location", Type.GetType("System.String"))


        If Not EstablishConnection() Then
            LicenseRead = Nothing
            Exit Function
        End If

        oCmd.Connection = oConn
        oCmd.CommandText = "select * from License order by 1"
        Dim drData As SQLiteDataReader = oCmd.ExecuteReader
        If Not drData.HasRows Then
            '   Set the row so that defaults can be added
            drLicense = dtLicense.NewRow
            ' ID 0 marks the default row as unsaved, so LicenseSave inserts it rather than
            ' updating it.
            drLicense.Item("ID") = 0
            drLicense.Item("Keycode") = ""
            drLicense.Item("Resolution") = "800,600"
            drLicense.Item("Location") = "0,0"
            dtLicense.Rows.Add(drLicense)
        Else
            '   Found records - add each one to the table
            Do While drData.Read
                drLicense = dtLicense.NewRow
                drLicense.Item("ID") = drData.Item("ID")
                drLicense.Item("Keycode") = drData.Item("Keycode")
                drLicense.Item("Resolution") = drData.Item("Resolution")
                drLicense.Item("Location") = drData.Item("Location")
                dtLicense.Rows.Add(drLicense)
            Loop
        End If
        '   Once the data is read - close the reader
        LicenseRead = dtLicense
        ' The reader is closed only on this normal path. The table was already assigned as the
        ' result.
        drData.Close()

        Exit Function

    End Function

#End Region

#Region "Saves"
    ''' <summary>
    ''' Inserts or updates one License row and returns "" on success or error text on failure. The
    ''' caller's row is changed in place: blank fields get defaults and quotes are doubled, so
    ''' afterwards the row holds the escaped text.
    ''' </summary>
    Public Function LicenseSave(drLicense As DataRow) As String
        '   Define variables used within this procedure

        Dim sError As String

        ' Any error goes to LicenseSaveError. There the error text includes Err.Erl, the number of
        ' the last numbered label reached.
        On Error GoTo LicenseSaveError

100:
110:    sError = ""

        '   Ensure license details are not blank
220:    If Len(Trim(drLicense.Item("Resolution"))) = 0 Then
            drLicense.Item("Resolution") = "800,600"
        End If
        '   Ensure location details are not blank.
230:    If Len(Trim(drLicense.Item("Location"))) = 0 Then
            drLicense.Item("Location") = "0,0"
        End If

        '   Remove any single quotes and replace with double single quotes 
300:    drLicense.Item("Keycode") = Replace(drLicense.Item("Keycode"), "'", "''")
        ' Each single quote is doubled so the value can sit inside the quoted SQL literal built
        ' below.
        drLicense.Item("Resolution") = Replace(drLicense.Item("Resolution"), "'", "''")
        drLicense.Item("Location") = Replace(drLicense.Item("Location"), "'", "''")

400:    If Len(Trim(sError)) = 0 Then

            ' A failed connection returns a message and does not raise an error.
            If Not EstablishConnection() Then
                sError = "Error during save: Connection could not be established"
                GoTo LicenseSaveExit
            End If

410:        oCmd.Connection = oConn

420:        If drLicense.Item("ID") = 0 Then
                ' A row with ID 0, such as the default from LicenseRead, is inserted, and the
                ' database assigns its ID. Any other ID updates the matching row.
                oCmd.CommandText = "insert into License (Keycode,Resolution,Location) values ('" & drLicense.Item("Keycode") & "','" & drLicense.Item("Resolution") & "','" & drLicense.Item("Location") & "')"
            Else
430:            oCmd.CommandText = "update License set Keycode = '" & drLicense.Item(
                    "Keycode") & "', Resolution = '" & drLicense.Item("Resolution") & "', Location = '" & drLicense.Item("Location") & "' where ID = " & drLicense.Item("ID")
            End If

440:        oCmd.ExecuteNonQuery()

        End If

LicenseSaveExit:

999:    LicenseSave = sError

        Exit Function

LicenseSaveError:

        ' For example, an error after label 440 returns "Internal Error (440): " followed by the
        ' error description.
        LicenseSave = "Internal Error (" & Err.Erl & "): " & Err.Description

    End Function
#End Region

    ''' <summary>
    ''' Gathers the install date and the first License row's fields into a SortedList, whose keys
    ''' are kept in sorted order. ValidKey is always True.
    ''' </summary>
    Public Function LicenseInfo() As SortedList
        Dim iKeyCode As Integer
        Dim drLicense As DataTable
        Dim dtInstallDate As Date
        Dim slLicenseInfo As SortedList
        Dim sKeycode As String

        slLicenseInfo = New SortedList
        '   Get the install date 
        dtInstallDate = EULAAccepted()
        slLicenseInfo.Add("InstallDate", dtInstallDate.ToShortDateString)

        drLicense = New DataTable
        ' LicenseRead returns Nothing without a connection, and then reading Rows(0) below raises
        ' an error. With a connection there is always at least one row.
        drLicense = LicenseRead()

        sKeycode = drLicense.Rows(0).Item("KeyCode")
        sKeycode = Trim(sKeycode)

        slLicenseInfo.Add("Keycode", sKeycode)

        slLicenseInfo.Add("Resolution", drLicense.Rows(0).Item("Resolution"))
        slLicenseInfo.Add("Location", drLicense.Rows(0).Item("Location"))

        slLicenseInfo.Add("ValidKey", True)

        LicenseInfo = slLicenseInfo

    End Function

    ''' <summary>
    ''' Builds the reports offered on screen as display text mapped to the file base name. Known
    ''' reports whose files exist in the executable's folder come first. Any other file there with
    ''' the report extension is then added under its own name.
    ''' </summary>
    Public Function ReportList() As SortedList
        '   Define variables used within this procedure

        Dim bReportMatch As Boolean

        Dim iLastSlashPos As Integer
        Dim sCurrentDirectory As String
        ' Display texts line up by index with sRptList. Both arrays have nine entries, so every
        ' known report gets its display text.
        Dim sReportList() As String = {"Board Feet By Species",
                                       "Board Feet by Species within Class",
                                       "Board Feet by 2-inch Diameter Class",
                                       "Board Feet by 2-inch Diameter by Species with Class",
                                       "BasalArea by Species",
                                       "BasalArea by Species with Class",
                                       "Data Dump",
                                       "Comprehensive",
                                       "Search by Location"}
        Dim sRptList() As String = {"DBH_VOLUME_ALL",
                                    "DBH_VOLUME",
                                    "Volume_2Inch_All",
                                    "Volume_2Inch",
                                    "DBH_BAF_ALL",
                                    "DBH_BAF",
                                    "Input",
                                    "Comprehensive",
                                    "SearchByLocation"}

        Dim sCheckFile As String
        Dim sFileName As String
        Dim iPosition As Integer
        Dim slReports As SortedList
        Dim sFiles() As String
        Dim sFile As String
        Dim iRept, iFile As Integer

        slReports = New SortedList

        '   Default the current directory to the application path
        sCurrentDirectory = Application.ExecutablePath
        '   Establish the position of the last \ or /
        iLastSlashPos = InStrRev(sCurrentDirectory, "\")
        ' The folder is cut from the executable path at the last "\" or, failing that, the last
        ' "/". The slash is kept, so a file name can be appended directly.
        If iLastSlashPos = 0 Then
            iLastSlashPos = InStrRev(sCurrentDirectory, "/")
        End If

        If iLastSlashPos = 0 Then
            sCurrentDirectory = ""
        Else
            '   Fix the application to the current folder
            sCurrentDirectory = Mid(sCurrentDirectory, 1, iLastSlashPos)
        End If

        '   Loop through all the reports listed in the sRptList string array
        '       and add into the sortedlist, that is available on screen.
        For iRept = LBound(sRptList) To UBound(sRptList)
            '   Establish the check file name
            sCheckFile = sCurrentDirectory & sRptList(iRept) & sRptExt
            '   Check the report exists in the physical file system
            If File.Exists(sCheckFile) Then
                '   It was found in the physical file
                '       Set the sorted list entry
                If iRept >= LBound(sReportList) And iRept <= UBound(sReportList) Then
                    '   Report within sReportList - add with the appropriate text
                    slReports.Add(sReportList(iRept), sRptList(iRept))
                Else
                    '   Report not within sReportList - added according to report name
                    slReports.Add(sRptList(iRept), sRptList(iRept))
                End If
            End If
        Next

        '   Retrieve all the *.rpt files within the installation directory
        sFiles = Directory.GetFiles(sCurrentDirectory, "*" & sRptExt)
        '   Loop through all filenames or paths returned
        For iFile = LBound(sFiles) To UBound(sFiles)
            '   Take the current file path
            sFileName = sFiles(iFile)
            '   Extract the file, except extension
            iPosition = Len(sFileName) - Len(sRptExt) + 1
            ' Keeps the first Len − Len(sRptExt) characters, which drops the extension and leaves
            ' the full path.
            sFileName = Mid(sFileName, 1, iPosition - 1)
            iPosition = InStrRev(sFileName, "/")
            If iPosition = 0 Then
                iPosition = InStrRev(sFileName, "\")
            End If
            ' Strips the folder and leaves the bare file name.
            If iPosition > 0 Then
                sFileName = Mid(sFileName, iPosition + 1)
            End If
            '   Ensure the file is not already in the SortedList
            If iPosition > 0 Then
                ' iPosition is reused as the loop counter here. The comparison ignores case, so a
                ' file named differently in case from a known report is still skipped and not
                ' listed twice.
                bReportMatch = False
                For iPosition = LBound(sRptList) To UBound(sRptList)
                    If StrComp(sRptList(iPosition), sFileName, CompareMethod.Text) = 0 Then
                        '   A file match was found - get out and bypass
                        bReportMatch = True
                        Exit For
                    End If
                Next


                If bReportMatch = False And Len(Trim(sFileName)) > 0 Then
                    ' SortedList.Add raises an error if the key is already present.
                    slReports.Add(sFileName, sFileName)
                End If
            End If
        Next

        ReportList = slReports

    End Function

    ''' <summary>
    ''' Loads the report whose display text matches sRptDesc, ignoring case. An unmatched
    ''' description is used directly as the file base name. If the file is missing, an unloaded
    ''' ReportDocument is returned.
    ''' </summary>
    Public Function ReportSelect(sRptDesc As String) As CrystalDecisions.CrystalReports.Engine.ReportDocument

        Dim crReport As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim sCheckFile As String
        Dim iPosition As Integer
        Dim trObject As CrystalDecisions.CrystalReports.Engine.Table
        Dim toObject As CrystalDecisions.Shared.TableLogOnInfo

        Dim sCurrentDirectory As String

        Dim slRptList As SortedList
        Dim bFound As Boolean


        '   Default the current directory to the application path
        sCurrentDirectory = Application.ExecutablePath
        '   Establish the position of the last \ or /
        iPosition = InStrRev(sCurrentDirectory, "\")
        If iPosition = 0 Then
            iPosition = InStrRev(sCurrentDirectory, "/")
        End If

        If iPosition = 0 Then
            sCurrentDirectory = ""
        Else
            '   Fix the application to the current folder
            sCurrentDirectory = Mid(sCurrentDirectory, 1, iPosition)
        End If


        slRptList = New SortedList
        ' Each call rescans the folder through ReportList.
        slRptList = ReportList()

        bFound = False
        '   Loop through the list of reports and locate the appropriate report
        '       required
        For iPosition = 0 To slRptList.Count - 1
            ' GetByIndex gives the file base name stored for the matched display text.
            If StrComp(slRptList.GetKey(iPosition), sRptDesc, CompareMethod.Text) = 0 Then
                '   Found the report - set the report path and file
                sCurrentDirectory = sCurrentDirectory & slRptList.GetByIndex(iPosition)
                bFound = True
                Exit For
            End If
        Next

        '   If not found - add the default path and path extension
        If Not bFound Then
            sCurrentDirectory = sCurrentDirectory & sRptDesc
        End If

        sCurrentDirectory = sCurrentDirectory & sRptExt

        If File.Exists(sCurrentDirectory) Then
            '   Load the report file into the reporting object
            crReport.Load(sCurrentDirectory, CrystalDecisions.Shared.OpenReportMethod.OpenReportByDefault)

            ' Every table in the report is pointed at sDatabase with an empty server, user and
            ' password.
            For Each trObject In crReport.Database.Tables

                toObject = trObject.LogOnInfo
                With toObject.ConnectionInfo
                    .DatabaseName = sDatabase
                    .ServerName = ""
                    .UserID = ""
                    .Password = ""
                End With
                trObject.ApplyLogOnInfo(toObject)
                ' A failed connectivity test only shows a message. The report is still returned.
                If Not trObject.TestConnectivity() Then
                    MsgBox("Crystal Reports connectivity could not be established to " & sDatabase, MsgBoxStyle.Exclamation)
                End If
            Next
        End If

        ReportSelect = crReport

    End Function

    ''' <summary>
    ''' Empties the CurrentSelection table. It returns "" on success or the error text with the last
    ''' numbered label.
    ''' </summary>
    Public Function CurrentSelectionDelete() As String
        ' EstablishConnection is not called here, so oConn must already be usable. Otherwise the
        ' error text is returned.
        On Error GoTo CurrentSelectionDeleteError

100:    oCmd.Connection = oConn

110:    oCmd.CommandText = "delete from CurrentSelection;"
120:    oCmd.ExecuteNonQuery()

999:    CurrentSelectionDelete = ""

        Exit Function

CurrentSelectionDeleteError:

        CurrentSelectionDelete = "Internal Error (" & Err.Erl & "): " & Err.Description
    End Function

End Class
