Public Class UnitOfMeasureTests
    Inherits TestDb

    ' The dialog's cells start at Controls 56, 15 to a diameter row from DBH 6: DBH 16 is row 11,
    ' and the third column is 2 logs (standing trees) or 8 ft (log rules).
    Private Const iCell As Integer = 56 + 10 * 15 + 2

    <Fact>
    Public Sub UserDefinedNameLogLengthAndTablesComeBackWhenTheDialogOpensAgain()
        Dim frmFirst As New frmUnitofMeasureUserDefined
        frmFirst.Show()
        frmFirst.txtDisplayUnitOfMeasure.Text = "Local Doyle"
        frmFirst.cmbLogs.SelectedIndex = 1
        frmFirst.Controls(iCell).Text = "250"
        frmFirst.cmbVolume.SelectedIndex = 1
        frmFirst.Controls(iCell).Text = "40"
        CallPrivate(frmFirst, "itmSave_Click", Nothing, EventArgs.Empty)

        Dim frmSecond As New frmUnitofMeasureUserDefined
        frmSecond.Show()
        Assert.Equal("Local Doyle", frmSecond.txtDisplayUnitOfMeasure.Text)
        Assert.Equal(1, frmSecond.cmbLogs.SelectedIndex)
        Assert.Equal("250", frmSecond.Controls(iCell).Text)
        frmSecond.cmbVolume.SelectedIndex = 1
        Assert.Equal("40", frmSecond.Controls(iCell).Text)
        Assert.Equal(250L, Scalar("select Volume from UnitOfMeasureUserDefined where StandingTree = 1 and DBH = 16 and Length = 2"))
    End Sub

    ''' <summary>
    ''' With 12-ft logs a 24-ft tree is two logs (it would be 1.5 in 16-ft logs), and DBH 17 falls to
    ''' the table's 16-inch row.
    ''' </summary>
    <Fact>
    Public Sub FormulaSevenTakesTheTreeVolumeFromTheUserTable()
        Dim oIO As New MainIO
        Dim drFormula As DataRow = oIO.UnitOfMeasureRead().Rows(0)
        drFormula("FormulaCode") = 7
        Assert.Equal("", oIO.UnitOfMeasureSave(drFormula))
        Dim dtDisplay As DataTable = oIO.UnitOfMeasureUserDefinedDisplayRead()
        dtDisplay.Rows.Add(0, "Local Doyle")
        Assert.Equal("", oIO.UnitOfMeasureUserDefinedDisplaySave(dtDisplay))
        Dim dtTable As DataTable = oIO.UnitOfMeasureUserDefinedRead()
        dtTable.Rows.Add(1, 16, 1.5D, 150)
        dtTable.Rows.Add(1, 16, 2D, 250)
        dtTable.Rows.Add(1, 18, 2D, 330)
        Assert.Equal("", oIO.UnitOfMeasureUserDefinedSave(dtTable))
        ReportTests.SaveInventory(oIO, False, {"WO", 17, 24, "1", 1})

        Assert.True(oIO.ReportExtract())

        Assert.Equal(250 * CDbl(Scalar("select TreeCount from TreesCalc")), CDbl(Scalar("select Volume from TreesCalc")), 4)
    End Sub

    <Fact>
    Public Sub TheTitleIsThePlainNameWhenTheDatabaseCannotBeOpened()
        File.Delete("ForestStats.db")
        Directory.CreateDirectory("ForestStats.db")

        Assert.Equal("ForestStats", New MainIO().UnitOfMeasureTitle())
    End Sub

    <Fact>
    Public Sub AFormulaChosenBeforeTheWindowIsActivatedAgainIsSavedWithTheTitleAndMetricKept()
        Dim drUnits As DataRow = New MainIO().UnitOfMeasureRead().Rows(0)
        drUnits("Metric") = True
        Assert.Equal("", New MainIO().UnitOfMeasureSave(drUnits))
        Dim frmUnits As New frmUnitOfMeasure
        frmUnits.Show()

        frmUnits.lstFormula.SelectedIndex = 4
        ' The window is activated again, as on coming back from the user-defined window.
        CallPrivate(frmUnits, "frmUnitOfMeasure_Activated", Nothing, EventArgs.Empty)
        CallPrivate(frmUnits, "itmSave_Click", Nothing, EventArgs.Empty)

        Assert.Equal("ForestStats - Scribner Sampling using Mesavage & Girard (12-ft Logs)", New MainIO().UnitOfMeasureTitle())
        Assert.Equal(1L, Scalar("select Metric from UnitOfMeasure"))
    End Sub

End Class
