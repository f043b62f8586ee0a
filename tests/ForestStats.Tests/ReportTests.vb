''' <summary>
''' The tests save inventories, run ReportExtract to fill the calculation tables TreesCalc and
''' TreesCalcTimber, and then load a named report into a viewer. The viewer's rows are checked
''' against sums queried straight from those tables with Scalar. ReportExtract has to run after the
''' trees are saved and before any calculation table or report is read. The Row helper picks the
''' single row whose column text matches.
''' </summary>
Public Class ReportTests
    Inherits TestDb

    Private ReadOnly oIO As New MainIO

    ''' <summary>Loads a report as Retrieve Report does and gives the rows the viewer shows.</summary>
    Private Function ShowReport(sName As String) As DataTable
        Using vwrReport As New CrystalDecisions.Windows.Forms.CrystalReportViewer
            vwrReport.ReportSource = oIO.ReportSelect(sName)
            ' RefreshReport runs after ReportSource is set, so the rows reflect the report just
            ' selected.
            vwrReport.RefreshReport()
            Return vwrReport.Rows
        End Using
    End Function

    Private Shared Function Row(dtRows As DataTable, sColumn As String, sValue As String) As DataRow
        ' Single throws when no row matches or more than one does, so a missing or duplicated
        ' species or class fails the test here.
        Return dtRows.Rows.Cast(Of DataRow).Single(Function(drRow) CStr(drRow(sColumn)) = sValue)
    End Function

    <Fact>
    Public Sub BoardFeetBySpeciesShowsTheTreesCalcVolumesOfTheSelectedPropertyOnly()
        SaveInventory(oIO, False, {"BC", 20, 40, "3", 1})
        ' SaveInventory stores each inventory as the current selection, so this second property
        ' replaces the first, and the first property's BC tree must be left out of the report.
        SaveInventory(oIO, False, {"WO", 16, 32, "1", 2}, {"WO", 13, 24, "2", 1}, {"RM", 12, 16, "1", 1})
        Assert.True(oIO.ReportExtract())

        Dim dtRows As DataTable = ShowReport("Board Feet By Species")

        ' Sequence equality is order-sensitive, so Red Maple must come before White Oak.
        Assert.Equal({"Red Maple", "White Oak"}, dtRows.Rows.Cast(Of DataRow).Select(Function(drRow) CStr(drRow("Species"))))
        Dim dWhiteOak As Double = Scalar("select sum(c.Volume * t.Quantity * c.Weighted) from TreesCalc c " &
            "join Trees t on t.Created = c.Created and t.TreeID = c.TreeID where t.SpeciesCode = 'WO'")
        Assert.True(dWhiteOak > 0)
        Assert.Equal(Math.Round(dWhiteOak, 1), Row(dtRows, "Species", "White Oak")("Board Feet per Acre"))
        ' Total board feet is the per-acre figure times the 12 acres SaveInventory gives a normal
        ' stand.
        Assert.Equal(Math.Round(dWhiteOak * 12), Row(dtRows, "Species", "White Oak")("Board Feet"))
    End Sub

    ''' <summary>
    ''' Each tree a BAF 10 prism tallies stands for 10 sq ft of basal area per acre, shared over the
    ''' stand's plots, so one plot with five tallied trees gives 50.
    ''' </summary>
    <Fact>
    Public Sub BasalAreaOfAOnePlotStandIsThePrismFactorPerTalliedTree()
        SaveInventory(oIO, False, {"WO", 16, 32, "1", 2}, {"WO", 13, 24, "2", 1}, {"RM", 12, 16, "1", 2})
        Assert.True(oIO.ReportExtract())

        Dim dtRows As DataTable = ShowReport("BasalArea by Species")

        ' The quantities tally 2 + 1 = 3 white oaks, which is 30, and 2 red maples, which is 20,
        ' at BAF 10 on the stand's single plot. Both values are compared to one decimal place.
        Assert.Equal(30.0, CDbl(Row(dtRows, "Species", "White Oak")("Basal Area per Acre")), 1)
        Assert.Equal(20.0, CDbl(Row(dtRows, "Species", "Red Maple")("Basal Area per Acre")), 1)
    End Sub

    <Fact>
    Public Sub TheNineReportsAndTheTimberReportAreListedAndEachShowsRows()
        SaveInventory(oIO, False, {"WO", 16, 32, "1", 2}, {"RM", 12, 16, "2", 1})
        Assert.True(oIO.ReportExtract())

        Dim sNames As String() = oIO.ReportList().Keys.Cast(Of String).ToArray()

        ' Both lists are sorted ordinally, so the order ReportList returns does not matter, but
        ' the ten names must match exactly.
        Assert.Equal({"BasalArea by Species", "BasalArea by Species with Class", "Board Feet by 2-inch Diameter by Species with Class",
                      "Board Feet by 2-inch Diameter Class", "Board Feet By Species", "Board Feet by Species within Class",
                      "Comprehensive", "Data Dump", "Search by Location", "Timber_Volume_By_Class"}.OrderBy(Function(s) s, StringComparer.Ordinal),
                     sNames.OrderBy(Function(s) s, StringComparer.Ordinal))
        ' InStr with CompareMethod.Text matches case-insensitively, so Timber_Volume_By_Class is
        ' skipped, because this inventory is not a timber property.
        For Each sName As String In sNames.Where(Function(s) InStr(s, "timber", CompareMethod.Text) = 0)
            Assert.True(ShowReport(sName).Rows.Count > 0, sName)
        Next
    End Sub

    ''' <summary>
    ''' A timber tree's gross volume comes from the same standing-tree formula as on a normal stand,
    ''' where TreesCalc holds it times the tree count: here for the default and the Scribner formula.
    ''' </summary>
    <Fact>
    Public Sub TimberTreesGetTheStandingTreeVolumeOfEachFormula()
        SaveInventory(oIO, True, {"RO", 18, 32, "V:100;", 1})
        SaveInventory(oIO, False, {"RO", 18, 32, "1", 1})
        For Each iFormula As Integer In {1, 2}
            Dim drUnits As DataRow = oIO.UnitOfMeasureRead().Rows(0)
            ' Each pass saves a new formula before extracting again, so the calculation tables are
            ' rebuilt under that formula.
            drUnits("FormulaCode") = iFormula
            Assert.Equal("", oIO.UnitOfMeasureSave(drUnits))

            Assert.True(oIO.ReportExtract())

            ' Dividing TreesCalc's volume by its TreeCount gives a per-tree figure, which is
            ' compared with the timber volume to within 0.01.
            Assert.Equal(CDbl(Scalar("select Volume / TreeCount from TreesCalc")), CDbl(Scalar("select Volume from TreesCalcTimber")), 0.01)
        Next
    End Sub

    <Fact>
    Public Sub TimberReportShowsTheSplitVolumesByClass()
        SaveInventory(oIO, True, {"WO", 16, 32, "V:60;S:40", 2}, {"RO", 18, 32, "V:100;", 1})
        Assert.True(oIO.ReportExtract())

        Dim dtRows As DataTable = ShowReport("Timber_Volume_By_Class")

        Assert.Equal(3L, Scalar("select count(*) from TreesCalcTimber where Volume > 0"))
        ' The Veneer log row sums both trees' V shares, each weighted by its quantity and rounded
        ' to two decimals.
        Assert.Equal(Scalar("select round(sum(x.Volume * t.Quantity), 2) from TreesCalcTimber x " &
            "join Trees t on t.Created = x.Created and t.TreeID = x.TreeID where x.ClassID = 'V'"),
            Row(dtRows, "Class", "Veneer log")("Board Feet"))
        Assert.Equal(Scalar("select round(sum(x.Volume * t.Quantity), 2) from TreesCalcTimber x " &
            "join Trees t on t.Created = x.Created and t.TreeID = x.TreeID where x.ClassID = 'S'"),
            Row(dtRows, "Class", "Sawlog")("Board Feet"))
    End Sub

End Class
