' Saves the current selection, exports the landowner, property, stand, plot and tree hierarchy to
' XML or delimited text, and synchronizes with another SQLite database file, all within MainIO
' using its shared oCmd and oConn command and connection fields. Both exports walk the same five
' nested reads, fetching each level by the parent row's Created date, and differ only in their
' output: a typed dataset written with WriteXml, or one flat line per tree. Synchronize opens the
' local and remote connections, requires matching version rows from SyncCheckVersion, then runs
' five Sync routines from landowners down to trees. Errors are handled with On Error and numbered
' labels, so Err.Erl in a message names the label last passed.
Imports System.Data.SQLite

Partial Public Class MainIO

#Region "Current Selection"

    ''' <summary>
    ''' Records the five timestamps that identify the selected landowner, property, stand, plot and
    ''' tree as one row of CurrentSelection. It calls CurrentSelectionDelete first and inserts only
    ''' when that returned an empty or whitespace-only string, so a failed delete is passed straight
    ''' back and nothing is written. Returns "" on success, otherwise an error text; it does not
    ''' raise errors to the caller.
    ''' </summary>
    Public Function CurrentSelectionSave(ByVal dtLandOwner As Date, ByVal dtProperty As Date, ByVal dtStand As Date, ByVal dtPlot As Date, ByVal dtTree As Date) As String
        ' Any runtime error jumps to ErrHandler, where Err.Erl gives the numeric label last
        ' passed, e.g. 320 when ExecuteNonQuery fails.
        On Error GoTo ErrHandler
100:    Dim sError As String = ""

110:    sError = CurrentSelectionDelete()

200:    If Len(Trim(sError)) = 0 Then
            'Open Connection
            If Not EstablishConnection() Then
                ' A connection failure is reported through the returned text rather than raised.
                sError = "Error during save: Connection could not be established"
            Else
                'Save Information
300:            oCmd.Connection = oConn
310:            oCmd.CommandText = "insert into CurrentSelection " & _
                                    "(LandOwner, Property, Stand, Plot, Tree) values " & _
                                    "(@LandOwner, @Property, @Stand, @Plot, @Tree)"
                ' oCmd is shared with the other methods of MainIO, so its parameters are cleared
                ' before these five are bound and again after executing, leaving no stale values
                ' for the next command.
                oCmd.Parameters.Clear()
                ' Each Date is bound as the text CStr produces, which follows the current
                ' culture's date format, so the stored form depends on the machine's regional
                ' settings.
                oCmd.Parameters.AddWithValue("@LandOwner", CStr(dtLandOwner))
                oCmd.Parameters.AddWithValue("@Property", CStr(dtProperty))
                oCmd.Parameters.AddWithValue("@Stand", CStr(dtStand))
                oCmd.Parameters.AddWithValue("@Plot", CStr(dtPlot))
                oCmd.Parameters.AddWithValue("@Tree", CStr(dtTree))

320:            oCmd.ExecuteNonQuery()
                oCmd.Parameters.Clear()
            End If
        End If

999:    Return sError

ErrHandler:
        Return "Internal Error (" & Err.Erl & "): " & Err.Description
    End Function

#End Region

#Region "Exporting Data"

    ''' <summary>
    ''' Builds the full landowner-to-tree hierarchy in a typed Exporting dataset and writes it as
    ''' XML to the sXML file inside the folder sLocation. Returns True on success; on any error it
    ''' shows a message box and returns False, and because WriteXml is the last step, the old file,
    ''' already deleted, is not replaced.
    ''' </summary>
    Public Function Exporting(ByVal sLocation As String) As Boolean
        On Error GoTo ErrHandler
        'Location ends with a \ or /
100:    sLocation = Trim(sLocation)

        ' Adds a backslash unless the trimmed folder already ends in either separator: " C:\Data "
        ' becomes "C:\Data\", while "C:/out/" is kept as it is, before the file name is appended.
        If StrComp(Right(sLocation, 1), "\") <> 0 And StrComp(Right(sLocation, 1), "/") <> 0 Then
            sLocation = sLocation & "\"
        End If

        sLocation = sLocation & sXML

        ' An existing export is deleted up front so WriteXml produces a fresh file.
        If System.IO.File.Exists(sLocation) Then
            System.IO.File.Delete(sLocation)
        End If

110:    Dim dtrLandOwner As DataRow
        Dim dtrProperty As DataRow
        Dim dtrStand As DataRow
        Dim dtrPlot As DataRow
        Dim dtrTree As DataRow

        Dim dtLandOwners As DataTable
        Dim dtProperties As DataTable
        Dim dtStands As DataTable
        Dim dtPlots As DataTable
        Dim dtTrees As DataTable

        'Create new class
        Dim oExport As New Exporting

120:    dtLandOwners = New DataTable
        dtProperties = New DataTable
        dtStands = New DataTable
        dtPlots = New DataTable
        dtTrees = New DataTable

        Dim drLandOwner As Exporting.LandOwnersRow
        Dim drProperty As Exporting.PropertiesRow
        Dim drStand As Exporting.StandsRow
        Dim drPlot As Exporting.PlotsRow
        Dim drTree As Exporting.TreesRow

        Dim sPractice As String
        'Get all landowners
200:    dtLandOwners = LandOwnersRead()

        For Each dtrLandOwner In dtLandOwners.Rows
            ' Each level's Add*Row call receives the row created one level up (drLandOwner,
            ' drProperty, drStand, drPlot), which links child rows to parents through the
            ' dataset's relations and gives the XML its nesting. CStr and CDate throw on DBNull,
            ' so a null in any of these columns aborts the whole export through ErrHandler.
            drLandOwner = oExport.LandOwners.AddLandOwnersRow(CStr(dtrLandOwner("Name")), CStr(dtrLandOwner("AddressLine1")), CStr(dtrLandOwner("AddressLine2")), CStr(dtrLandOwner("City")), CStr(dtrLandOwner("State")), CStr(dtrLandOwner("PostalCode")), CStr(dtrLandOwner("Phone")), CStr(dtrLandOwner("EmailAddress")), CDate(dtrLandOwner("Created")), CDate(dtrLandOwner("LastUpdate")))
            'Get all Properties
310:        dtProperties = PropertiesRead(CDate(dtrLandOwner("Created")))
            For Each dtrProperty In dtProperties.Rows
                ' Properties were fetched by passing the landowner's Created date; the same
                ' pattern repeats for stands, plots and trees, each read with its parent row's
                ' Created value.
                drProperty = oExport.Properties.AddPropertiesRow(CStr(dtrProperty("Description")), CStr(dtrProperty("Section")), CStr(dtrProperty("Township")), CStr(dtrProperty("County")), CDate(dtrProperty("LandOwner")), CDate(dtrProperty("Created")), CDate(dtrProperty("LastUpdate")), CStr(dtrProperty("Range")), CStr(dtrProperty("State")), CBool(dtrProperty("Timber")), drLandOwner)
                'Get all Stands
320:            dtStands = StandsRead(CDate(dtrProperty("Created")))
                For Each dtrStand In dtStands.Rows
                    ' The stand's PracticeID is turned into practice text here, and the export
                    ' carries that text instead of the number.
                    sPractice = PracticesReadByPracticeID(CInt(dtrStand("PracticeID")))
                    drStand = oExport.Stands.AddStandsRow(CStr(dtrStand("Description")), CLng(dtrStand("Acreage")), CDate(dtrStand("ReadingDate")), CLng(dtrStand("PrismFactor")), CLng(dtrStand("Slope")), CStr(dtrStand("GPS")), CDate(dtrStand("Created")), CDate(dtrStand("LastUpdate")), CDate(dtrStand("Property")), CBool(dtrStand("StandingTree")), CStr(dtrStand("Name")), sPractice, CStr(dtrStand("PracticeYear")), drProperty)
                    'Get all Plots
330:                dtPlots = PlotsRead(CDate(dtrStand("Created")))
                    For Each dtrPlot In dtPlots.Rows
                        drPlot = oExport.Plots.AddPlotsRow(CStr(dtrPlot("Notes")), CDate(dtrPlot("Stand")), CDate(dtrPlot("Created")), CDate(dtrPlot("LastUpdate")), drStand)
                        'Get all Trees
340:                    dtTrees = TreesRead(CDate(dtrPlot("Created")))
                        For Each dtrTree In dtTrees.Rows
                            ' Trees are the innermost level; a plot with no trees still gets its
                            ' own Plots row in the XML.
                            drTree = oExport.Trees.AddTreesRow(CStr(dtrTree("SpeciesCode")), CStr(dtrTree("ClassID")), CLng(dtrTree("DBH")), CDec(dtrTree("Length")), CStr(dtrTree("TenYear")), CLng(dtrTree("Quantity")), CLng(dtrTree("TaperFactor")), CDate(dtrTree("Plot")), CDate(dtrTree("Created")), CDate(dtrTree("LastUpdate")), CLng(dtrTree("TreeID")), drPlot)
350:                    Next
360:                Next
370:            Next
380:        Next
390:    Next

900:    oExport.WriteXml(sLocation)
999:    Return True

ErrHandler:
        MsgBox("Error (" & Err.Erl & "): " & Err.Description)
        Return False
    End Function

    ''' <summary>
    ''' Writes the same hierarchy as a flat file: one header line of 43 column names, then one line
    ''' per tree carrying all its ancestor fields. bCSV chooses between sExportCSV, with quoted
    ''' comma-separated fields, and sExportTXT, with unquoted tab-separated fields.
    ''' </summary>
    Public Function ExportToCSV(ByVal sLocation As String, ByVal bCSV As Boolean) As Boolean
        On Error GoTo ErrHandler
        'Location ends with a \ or /
100:    sLocation = Trim(sLocation)

        If StrComp(Right(sLocation, 1), "\") <> 0 And StrComp(Right(sLocation, 1), "/") <> 0 Then
            sLocation = sLocation & "\"
        End If

        If bCSV Then
            sLocation = sLocation & sExportCSV
        Else
            sLocation = sLocation & sExportTXT
        End If

        If System.IO.File.Exists(sLocation) Then
            System.IO.File.Delete(sLocation)
        End If

        Dim dtrLandOwner As DataRow
        Dim dtrProperty As DataRow
        Dim dtrStand As DataRow
        Dim dtrPlot As DataRow
        Dim dtrTree As DataRow

        Dim dtLandOwners As DataTable
        Dim dtProperties As DataTable
        Dim dtStands As DataTable
        Dim dtPlots As DataTable
        Dim dtTrees As DataTable
        Dim lCount As Integer

        Dim sw As System.IO.StreamWriter
        ' The file is created before any data is read, so an error later leaves a partial file
        ' holding the lines written so far.
        sw = System.IO.File.CreateText(sLocation)

110:    dtLandOwners = New DataTable
        dtProperties = New DataTable
        dtStands = New DataTable
        dtPlots = New DataTable
        dtTrees = New DataTable

        'Header rows
120:    Dim sExport(42) As String
        'LandOwner
        sExport(0) = "LandOwnerName"
        sExport(1) = "LandOwnerAddressLine1"
        sExport(2) = "LandOwnerAddressLine2"
        sExport(3) = "LandOwnerCity"
        sExport(4) = "LandOwnerState"
        sExport(5) = "LandOwnerPostalCode"
        sExport(6) = "LandOwnerPhone"
        sExport(7) = "LandOwnerEmailAddress"
        sExport(8) = "LandOwnerCreated"
        sExport(9) = "LandOwnerLastUpdate"
        'Property
        sExport(10) = "PropertyDescription"
        sExport(11) = "PropertySection"
        sExport(12) = "PropertyTownship"
        sExport(13) = "PropertyCounty"
        sExport(14) = "PropertyCreated"
        sExport(15) = "PropertyLastUpdate"
        sExport(16) = "PropertyRange"
        sExport(17) = "PropertyState"
        sExport(18) = "PropertyTimber"
        'Stand
        sExport(19) = "StandDescription"
        sExport(20) = "StandAcreage"
        sExport(21) = "StandReadingDate"
        sExport(22) = "StandPrismFactor"
        sExport(23) = "StandSlope"
        sExport(24) = "StandGPS"
        sExport(25) = "StandCreated"
        sExport(26) = "StandLastUpdate"
        sExport(27) = "StandStandingTree"
        sExport(28) = "StandName"
        sExport(29) = "StandPractice"
        sExport(30) = "StandPracticeYear"
        'Plot
        sExport(31) = "PlotNotes"
        sExport(32) = "PlotCreated"
        sExport(33) = "PlotLastUpdate"
        'Tree
        sExport(34) = "TreeSpeciesCode"
        sExport(35) = "TreeClassID"
        sExport(36) = "TreeDBH"
        sExport(37) = "TreeLength"
        sExport(38) = "TreeTenYear"
        sExport(39) = "TreeQuantity"
        sExport(40) = "TreeTaperFactor"
        sExport(41) = "TreeCreated"
        sExport(42) = "TreeLastUpdate"

        'Write header rows
130:    Dim sCombined As String = ""
        ' The array bound 42 gives 43 slots, indices 0 to 42, one per output column, and the
        ' header and data loops both rely on this fixed order. For CSV the header begins
        ' "LandOwnerName","LandOwnerAddressLine1",...; for TXT the names are joined by tabs
        ' without quotes.
        For lCount = LBound(sExport) To UBound(sExport)
            If bCSV Then
                sCombined = sCombined & """" & sExport(lCount) & """"
            Else
                sCombined = sCombined & sExport(lCount)
            End If
            ' A separator is added only after fields other than the last, so no line ends with a
            ' trailing comma or tab.
            If lCount < UBound(sExport) Then
                If bCSV Then
                    sCombined = sCombined & ","
                Else
                    sCombined = sCombined & vbTab
                End If
            End If
        Next
        sw.WriteLine(sCombined)

        'Walkthrough all tables
        'Get all landowners
200:    dtLandOwners = LandOwnersRead()
        Dim sPractice As String
        For Each dtrLandOwner In dtLandOwners.Rows
            ' Slots are reset for each landowner; every slot from 10 onward is then overwritten by
            ' the inner loops before any line is written.
            For lCount = LBound(sExport) To UBound(sExport)
                sExport(lCount) = ""
            Next
            'LandOwners
            sExport(0) = dtrLandOwner("Name")
            sExport(1) = dtrLandOwner("AddressLine1")
            sExport(2) = dtrLandOwner("AddressLine2")
            sExport(3) = dtrLandOwner("City")
            sExport(4) = dtrLandOwner("State")
            sExport(5) = dtrLandOwner("PostalCode")
            sExport(6) = dtrLandOwner("Phone")
            sExport(7) = dtrLandOwner("EmailAddress")
            sExport(8) = dtrLandOwner("Created")
            sExport(9) = dtrLandOwner("LastUpdate")

            'Get all Properties
310:        dtProperties = PropertiesRead(CDate(dtrLandOwner("Created")))
            For Each dtrProperty In dtProperties.Rows
                'Property
                sExport(10) = dtrProperty("Description")
                sExport(11) = dtrProperty("Section")
                sExport(12) = dtrProperty("Township")
                sExport(13) = dtrProperty("County")
                sExport(14) = dtrProperty("Created")
                sExport(15) = dtrProperty("LastUpdate")
                sExport(16) = dtrProperty("Range")
                sExport(17) = dtrProperty("State")
                sExport(18) = dtrProperty("Timber")

                'Get all Stands
320:            dtStands = StandsRead(CDate(dtrProperty("Created")))
                For Each dtrStand In dtStands.Rows
                    sPractice = PracticesReadByPracticeID(CInt((dtrStand("PracticeID"))))
                    'Stand
                    sExport(19) = dtrStand("Description")
                    sExport(20) = dtrStand("Acreage")
                    sExport(21) = dtrStand("ReadingDate")
                    sExport(22) = dtrStand("PrismFactor")
                    sExport(23) = dtrStand("Slope")
                    sExport(24) = dtrStand("GPS")
                    sExport(25) = dtrStand("Created")
                    sExport(26) = dtrStand("LastUpdate")
                    sExport(27) = dtrStand("StandingTree")
                    sExport(28) = dtrStand("Name")
                    sExport(29) = sPractice
                    sExport(30) = dtrStand("PracticeYear")

                    'Get all Plots
330:                dtPlots = PlotsRead(CDate(dtrStand("Created")))
                    For Each dtrPlot In dtPlots.Rows
                        'Plot
                        sExport(31) = dtrPlot("Notes")
                        sExport(32) = dtrPlot("Created")
                        sExport(33) = dtrPlot("LastUpdate")

                        'Get all Trees
340:                    dtTrees = TreesRead(CDate(dtrPlot("Created")))
                        ' Lines are written only inside this tree loop, so a landowner, property,
                        ' stand or plot with no trees below it produces no line in the file.
                        For Each dtrTree In dtTrees.Rows
                            'Tree
                            sExport(34) = dtrTree("SpeciesCode")
                            sExport(35) = dtrTree("ClassID")
                            sExport(36) = dtrTree("DBH")
                            sExport(37) = dtrTree("Length")
                            sExport(38) = dtrTree("TenYear")
                            sExport(39) = dtrTree("Quantity")
                            sExport(40) = dtrTree("TaperFactor")
                            sExport(41) = dtrTree("Created")
                            sExport(42) = dtrTree("LastUpdate")

                            'Write line
345:                        sCombined = ""
                            For lCount = LBound(sExport) To UBound(sExport)
                                ' A quote inside a value is doubled in a CSV field; a tab or line
                                ' break in a TXT value becomes a space, so each tree stays one line.
                                If bCSV Then
                                    ' Example: the value He said "hi" is written as "He said
                                    ' ""hi""".
                                    sCombined = sCombined & """" & Replace(sExport(lCount), """", """""") & """"
                                Else
                                    sCombined = sCombined & Replace(Replace(Replace(sExport(lCount), vbTab, " "), vbCr, " "), vbLf, " ")
                                End If
                                If lCount < UBound(sExport) Then
                                    If bCSV Then
                                        sCombined = sCombined & ","
                                    Else
                                        sCombined = sCombined & vbTab
                                    End If
                                End If
                            Next
                            ' WriteLine ends each record with the writer's newline, so after the
                            ' TXT replacements each tree occupies exactly one line.
                            sw.WriteLine(sCombined)
350:                    Next
360:                Next
370:            Next
380:        Next
390:    Next

400:    sw.Close()

999:    Return True

ErrHandler:
        ' Closing here flushes buffered lines to the partial file; sw is still Nothing only if the
        ' error came before CreateText returned.
        If Not sw Is Nothing Then sw.Close()
        MsgBox("Error (" & Err.Erl & "): " & Err.Description)
        Return False
    End Function

#End Region

#Region "Synchronization"

    ''' <summary>
    ''' Synchronizes the local database with the database file at sLocation by calling the five Sync
    ''' routines, collecting each routine's result under the keys LandOwner, Property, Stand, Plot
    ''' and Tree. An empty list means the path does not end in .db, a connection could not be
    ''' opened, the versions differ, or an error occurred.
    ''' </summary>
    Public Function Synchronize(ByVal sLocation As String) As SortedList
        On Error GoTo ErrHandler
100:    Dim iLandOwners As Integer
        Dim iProperties As Integer
        Dim iStands As Integer
        Dim iPlots As Integer
        Dim iTrees As Integer

        ' SortedList orders entries by key, so callers enumerating it see LandOwner, Plot,
        ' Property, Stand, Tree rather than the order in which the Sync routines ran.
        Dim slReturn As New SortedList
        Dim sExt As String

        iLandOwners = 0
        iProperties = 0
        iStands = 0
        iPlots = 0
        iTrees = 0

110:    sExt = Right(Trim(sLocation), 3)
        ' Only the last three characters are checked, without regard to case: "D:\field\Forest.DB"
        ' qualifies, but "data.sqlite" does not.
        If StrComp(sExt, ".db", vbTextCompare) = 0 Then
            'Database selected
120:        If Not EstablishConnection() Then Return New SortedList
            ' Both connections must open before the versions are compared; after the check, the
            ' Sync routines run parents first, landowners through trees, in the same order as the
            ' exports' nesting.
            If Not EstablishRemoteConnection(sLocation) Then Return New SortedList
            'Check version numbers
130:        If Not SyncCheckVersion() Then CloseRemoteConnection() : Return New SortedList

            'begin with LandOwners
200:        slReturn.Add("LandOwner", SyncLandOwner())
            'Properties
210:        slReturn.Add("Property", SyncProperty())
            'Stands
220:        slReturn.Add("Stand", SyncStand())
            'Plots
230:        slReturn.Add("Plot", SyncPlot())
            'Trees
240:        slReturn.Add("Tree", SyncTree())
            'Close connections
300:        CloseConnection()
            ' The local connection is only closed here on the success path.
            CloseRemoteConnection()

999:        Return slReturn
        End If

' Reached on runtime errors and also by falling past the If when the path is not a .db file; in
' either case the caller gets an empty list.
ErrHandler:
        Return New SortedList
    End Function

    ''' <summary>
    ''' Returns True only when the Version value of the most recently Updated row matches in both
    ''' databases after trimming, compared case-insensitively; for example "1.4 " and "1.4" match.
    ''' oCmd queries the local oConn and a new SQLiteCommand queries oRemoteConn, and both readers
    ''' are opened before either is read.
    ''' </summary>
    Private Function SyncCheckVersion() As Boolean
        On Error GoTo ErrHandler
100:    Dim dcmdRemote As SQLiteCommand
        Dim sError As String
        Dim sLocalVer As String
        Dim drdVersion As SQLiteDataReader
        Dim drdVersionRemote As SQLiteDataReader
        Dim sRemoteVer As String

        ' False is the default result: it stays False if either Version table has no rows, if the
        ' values differ, or if an error jumps to ErrHandler.
        SyncCheckVersion = False
110:    oCmd.Connection = oConn

120:    dcmdRemote = New SQLiteCommand
        ' dcmdRemote runs against the remote connection, while oCmd queries the
        ' local one.
        dcmdRemote.Connection = oRemoteConn

130:    oCmd.CommandText = "SELECT Version From Version where Updated = (select max(Updated) from Version)"
        drdVersion = oCmd.ExecuteReader

200:    dcmdRemote.CommandText = "SELECT Version From Version where Updated = (select max(Updated) from Version)"
        drdVersionRemote = dcmdRemote.ExecuteReader

300:
310:    If drdVersion.HasRows Then
            drdVersion.Read()
            sLocalVer = Trim(drdVersion("Version"))
        Else
            ' An empty Version table skips the comparison but still goes through the cleanup at
            ' label 900, which closes both readers, since both are open by this point.
            GoTo 900
        End If
        If drdVersionRemote.HasRows Then
            drdVersionRemote.Read()
            sRemoteVer = Trim(drdVersionRemote("Version"))
        Else
            GoTo 900
        End If

320:    If StrComp(sLocalVer, sRemoteVer, vbTextCompare) = 0 Then
            SyncCheckVersion = True
        End If

        'clean up
900:    drdVersion.Close()
        drdVersion = Nothing
910:    drdVersionRemote.Close()
        drdVersionRemote = Nothing
        dcmdRemote = Nothing

        Exit Function

ErrHandler:
        sError = "Error SyncCheckVersion (" & Err.Erl & "): " & Err.Description
    End Function

#End Region

End Class
