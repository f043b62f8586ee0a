''' <summary>
''' The data layer (MainIO) driven the way the forms drive it: rows are made from the tables the
''' Read routines give back, new records carry Created = #1/1/1900#.
''' </summary>
Public Class DataLayerTests
    Inherits TestDb

    ''' <summary>
    ''' Builds an owner row in the table LandOwnersRead gives back and adds it there without saving;
    ''' callers hand it to LandOwnersSave. The whole-chain test reads the apostrophe in Name back
    ''' unchanged.
    ''' </summary>
    Private Shared Function NewOwner(oIO As MainIO) As DataRow
        Dim dt As DataTable = oIO.LandOwnersRead()
        Dim dr As DataRow = dt.NewRow
        dr("Name") = "O'Brien Woodlands"
        dr("AddressLine1") = "12 Mill Road"
        dr("AddressLine2") = ""
        dr("City") = "Ithaca"
        dr("State") = "NY"
        dr("PostalCode") = "14850"
        dr("Phone") = "607-555-0100"
        dr("EMailAddress") = ""
        dr("Created") = #1/1/1900#
        dr("LastUpdate") = Now
        dt.Rows.Add(dr)
        Return dr
    End Function

    ''' <summary>
    ''' oOwner fills LandOwner, the link to the owner. It is a saved owner's Created date, or
    ''' DBNull.Value to get the refusal for a missing landowner. PropertiesRead is called with
    ''' #1/1/1900# only to get a table with the property columns for the new row.
    ''' </summary>
    Private Shared Function NewProperty(oIO As MainIO, oOwner As Object) As DataRow
        Dim dt As DataTable = oIO.PropertiesRead(#1/1/1900#)
        Dim dr As DataRow = dt.NewRow
        dr("Description") = "Home forty"
        dr("Section") = "12"
        dr("County") = "Tompkins"
        dr("Township") = "T2N"
        dr("Range") = "R3W"
        dr("State") = "NY"
        dr("LandOwner") = oOwner
        dr("Created") = #1/1/1900#
        dr("LastUpdate") = Now
        dr("Timber") = False
        dt.Rows.Add(dr)
        Return dr
    End Function

    ''' <summary>
    ''' oProperty is the parent property's Created date or DBNull.Value. sPracticeYear is "" for a
    ''' normal stand and "15" where StandsSave must refuse the year.
    ''' </summary>
    Private Shared Function NewStand(oIO As MainIO, oProperty As Object, sPracticeYear As String) As DataRow
        Dim dt As DataTable = oIO.StandsRead(#1/1/1900#)
        Dim dr As DataRow = dt.NewRow
        dr("Name") = "North"
        dr("Description") = "North slope"
        dr("GPS") = ""
        dr("Acreage") = 12.5D
        dr("ReadingDate") = Today
        dr("PrismFactor") = 10
        dr("Slope") = 0
        dr("Property") = oProperty
        dr("Created") = #1/1/1900#
        dr("LastUpdate") = Now
        dr("StandingTree") = True
        dr("PracticeID") = 0
        dr("PracticeYear") = sPracticeYear
        dt.Rows.Add(dr)
        Return dr
    End Function

    ''' <summary>
    ''' Same pattern one level down: oStand is the stand's Created date, or DBNull.Value for the
    ''' missing-stand refusal.
    ''' </summary>
    Private Shared Function NewPlot(oIO As MainIO, oStand As Object) As DataRow
        Dim dt As DataTable = oIO.PlotsRead(#1/1/1900#)
        Dim dr As DataRow = dt.NewRow
        dr("Notes") = "Plot 1"
        dr("Stand") = oStand
        dr("Created") = #1/1/1900#
        dr("LastUpdate") = Now
        dt.Rows.Add(dr)
        Return dr
    End Function

    <Fact>
    Public Sub SurveyorSaveStoresAProvinceRecordAndRefusesAUsZipForIt()
        Dim oIO As New MainIO
        Dim drSurveyor As DataRow = oIO.SurveyorRead().Rows(0)
        drSurveyor("LastName") = "Tremblay"
        drSurveyor("FirstName") = "Anne"
        drSurveyor("AddressLine1") = "1 Wellington St"
        drSurveyor("AddressLine2") = ""
        drSurveyor("City") = "Ottawa"
        drSurveyor("State") = "ON"
        drSurveyor("PostalCode") = "k1a 0b1"
        drSurveyor("Phone") = "613-555-0100"
        drSurveyor("EMailAddress") = "anne@example.ca"
        Assert.Equal("", oIO.SurveyorSave(drSurveyor))

        Dim drRead As DataRow = oIO.SurveyorRead().Rows(0)
        Assert.Equal(1, drRead("ID"))
        Assert.Equal("Tremblay", drRead("LastName"))
        Assert.Equal("ON", drRead("State"))
        Assert.Equal("K1A 0B1", drRead("PostalCode"))
        Assert.Equal("anne@example.ca", drRead("EMailAddress"))

        ' With State still ON, a five-digit US zip is refused with the message below, and the
        ' stored postal code stays K1A 0B1.
        drRead("PostalCode") = "12345"
        Assert.Equal("Error during save: Please verify zip or postal codes is entered", oIO.SurveyorSave(drRead))
        Assert.Equal("K1A 0B1", oIO.SurveyorRead().Rows(0)("PostalCode"))
    End Sub

    <Fact>
    Public Sub OwnerPropertyStandPlotAndTreesAreSavedExtractedAndDeletedTogether()
        Dim oIO As New MainIO
        Dim sCreated As String = oIO.LandOwnersSave(NewOwner(oIO))
        Assert.True(IsDate(sCreated), sCreated)
        Dim dtOwner As Date = CDate(sCreated)
        Dim drOwner As DataRow = oIO.LandOwnersRead().Rows.Cast(Of DataRow).Single()
        Assert.Equal(dtOwner, drOwner("Created"))
        Assert.Equal("O'Brien Woodlands", drOwner("Name"))

        Assert.Equal("", oIO.PropertiesSave(NewProperty(oIO, dtOwner)))
        Dim dtProperty As Date = oIO.PropertiesRead(dtOwner).Rows.Cast(Of DataRow).Single()("Created")
        Assert.Equal("", oIO.StandsSave(NewStand(oIO, dtProperty, "")))
        Dim dtStand As Date = oIO.StandsRead(dtProperty).Rows.Cast(Of DataRow).Single()("Created")
        Assert.Equal("", oIO.PlotsSave(NewPlot(oIO, dtStand)))
        Dim dtPlot As Date = oIO.PlotsRead(dtStand).Rows.Cast(Of DataRow).Single()("Created")

        Dim dtTrees As DataTable = oIO.TreesRead(dtPlot)
        Dim drNew As DataRow = dtTrees.NewRow
        drNew("SpeciesCode") = "RO"
        drNew("DBH") = 14
        drNew("Length") = 32
        drNew("ClassID") = "2"
        drNew("Quantity") = 3
        drNew("TenYear") = ""
        dtTrees.Rows.Add(drNew)
        Assert.Equal("", oIO.TreesSave(dtPlot, dtTrees))
        ' The trees screen saves on every move between plots, so a second save must replace.
        Assert.Equal("", oIO.TreesSave(dtPlot, dtTrees))
        Dim drTree As DataRow = oIO.TreesRead(dtPlot).Rows.Cast(Of DataRow).Single()
        ' TaperFactor was never set on the tree row, so the 80 read back is supplied by the save
        ' or the read, not by this test.
        Assert.Equal(80, drTree("TaperFactor"))

        ' After ReportExtract, exactly one TreesCalc row has both Volume and BasalArea above zero,
        ' matching the one tree record whose Quantity is 3.
        Assert.True(oIO.ReportExtract())
        Assert.Equal(1L, Scalar("select count(*) from TreesCalc where Volume > 0 and BasalArea > 0"))

        ' Deleting by the owner's Created date also removes the property, stand, plot and trees
        ' under it, leaving all five tables empty.
        Assert.Equal("", oIO.LandOwnersDelete(dtOwner))
        For Each sTable As String In {"LandOwners", "Properties", "Stands", "Plots", "Trees"}
            Assert.Equal(0L, Scalar("select count(*) from " & sTable))
        Next
    End Sub

    <Fact>
    Public Sub ATreeRowThatCannotBeSavedLeavesThePlotsTreesAsTheyWere()
        Dim oIO As New MainIO
        SaveInventory(oIO, False, {"RO", 14, 32, "1", 3})
        Dim dtPlot As Date = CDate(Scalar("select Created from Plots"))
        Dim dtTrees As DataTable = oIO.TreesRead(dtPlot)
        dtTrees.Rows.Add("WO", 12, 24, "2", "", 1)
        dtTrees.Rows(0)("DBH") = DBNull.Value

        Assert.StartsWith("Internal Error", oIO.TreesSave(dtPlot, dtTrees))

        Dim drTree As DataRow = oIO.TreesRead(dtPlot).Rows.Cast(Of DataRow).Single()
        Assert.Equal({"RO", "14", "3"}, {drTree("SpeciesCode"), drTree("DBH"), drTree("Quantity")}.Select(Function(o) CStr(o)))
    End Sub

    <Fact>
    Public Sub PracticesAreAddedRenamedFoundAndDeleted()
        Dim oIO As New MainIO
        Dim dt As DataTable = oIO.PracticesRead()
        Dim dr As DataRow = dt.NewRow
        dr("PracticeID") = 0
        dr("Practice") = "Thinning"
        Assert.Equal("", oIO.PracticesSave(dr))
        Dim iID As Integer = oIO.PracticesReadByPractice("Thinning")
        Assert.True(iID > 0)

        dr("PracticeID") = iID
        dr("Practice") = "Crop tree release"
        Assert.Equal("", oIO.PracticesSave(dr))
        Assert.Equal("Crop tree release", oIO.PracticesReadByPracticeID(iID))
        Assert.Equal(0, oIO.PracticesReadByPractice("Thinning"))
        Assert.Single(oIO.PracticesRead().Rows)

        Assert.Equal("", oIO.PracticesDelete(iID))
        Assert.Equal("", oIO.PracticesReadByPracticeID(iID))
    End Sub

    <Fact>
    Public Sub RowsWithoutTheirParentOrWithABadPracticeYearAreNotSaved()
        Dim oIO As New MainIO
        Assert.Equal("Error during save: Please verify landowner is selected", oIO.PropertiesSave(NewProperty(oIO, DBNull.Value)))
        Assert.Equal("Error during save: Please verify property is selected", oIO.StandsSave(NewStand(oIO, DBNull.Value, "")))
        Assert.Equal("Error during save: Please verify practice year is valid", oIO.StandsSave(NewStand(oIO, Now, "15")))
        Assert.Equal("Error during save: Please verify stand is selected", oIO.PlotsSave(NewPlot(oIO, DBNull.Value)))
        For Each sTable As String In {"Properties", "Stands", "Plots"}
            Assert.Equal(0L, Scalar("select count(*) from " & sTable))
        Next
    End Sub

    <Fact>
    Public Sub TreeClassesAndSpeciesRefuseAnIdAlreadyUsed()
        Dim oIO As New MainIO
        Dim drClass As DataRow = oIO.TreeClassesRead().NewRow
        drClass("ClassID") = "S"
        drClass("Description") = "Second sawlog"
        drClass("DeductionPercentage") = 0
        drClass("Timber") = True
        Assert.Equal("Error during save: Class ID has already been used", oIO.TreeClassesSave("", drClass))
        Assert.Equal("Sawlog", Scalar("select Description from TreeClasses where ClassID = 'S'"))

        Dim drSpecies As DataRow = oIO.SpeciesRead().NewRow
        drSpecies("Code") = "RO"
        drSpecies("Description") = "Second oak"
        drSpecies("TaperFactor") = 78
        Assert.Equal("Error during save: Code has already been used", oIO.SpeciesSave("", drSpecies))
        Assert.Equal("Northern Red Oak", Scalar("select Description from Species where Code = 'RO'"))
        ' The species screen reloads through the same MainIO after a refused save.
        Assert.Equal(12, oIO.SpeciesRead().Rows.Count)
    End Sub

End Class
