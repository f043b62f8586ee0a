''' <summary>
''' The small screens, driven through their controls and menus the way a user does. Inputs are
''' chosen so that no path reaches a MsgBox.
''' </summary>
Public Class FormTests
    Inherits TestDb

    <Fact>
    Public Sub SpeciesScreenSavesANewSpeciesThroughItsMenu()
        Dim frm As New frmSpecies
        frm.Show()
        frm.txtCode.Text = " bo "
        frm.txtDescription.Text = "Black Oak"
        frm.txtTaperFactor.Text = "79"
        frm.itmSave.PerformClick()

        Dim drSaved As DataRow = New MainIO().SpeciesRead().Select("Code = 'BO'").Single()
        Assert.Equal("BO", drSaved("Code"))
        Assert.Equal("Black Oak", drSaved("Description"))
        Assert.Equal(79, drSaved("TaperFactor"))
        ' The total row count confirms that the save stored one new species and did not write a
        ' second copy of it.
        Assert.Equal(13L, Scalar("select count(*) from Species"))
    End Sub

    <Fact>
    Public Sub PracticesScreenAddsAPracticeThroughItsMenu()
        Dim frm As New frmPractices
        frm.Show()
        frm.txtPractice.Text = "Thinning"
        frm.itmSave.PerformClick()

        Assert.True(New MainIO().PracticesReadByPractice("Thinning") > 0)
        ' After a successful save, the form goes back to a blank new record, so its ID box reads
        ' "New" again.
        Assert.Equal("New", frm.txtPracticeID.Text)
    End Sub

    <Fact>
    Public Sub SurveyorScreenSavesThenEditsTheSurveyorThroughItsMenu()
        Dim frm As New frmSurveyor
        frm.Show()
        frm.txtLastName.Text = "Smith"
        frm.txtFirstName.Text = "Jo"
        frm.txtAddr1.Text = "5 Elm St"
        frm.txtCity.Text = "Albany"
        frm.cmbStates.SelectedIndex = frm.cmbStates.Items.IndexOf("NY")
        frm.txtPostalCode.Text = "12207-1234"
        frm.txtPhone.Text = "5185550100"
        frm.txtEMail.Text = "jo@example.com"
        frm.itmSave.PerformClick()
        frm.txtCity.Text = "Troy"
        frm.itmSave.PerformClick()

        Dim drSaved As DataRow = New MainIO().SurveyorRead().Rows.Cast(Of DataRow).Single()
        Assert.Equal("Troy", drSaved("City"))
        Assert.Equal("NY", drSaved("State"))
        Assert.Equal("12207-1234", drSaved("PostalCode"))
        Assert.Equal("518-555-0100", drSaved("Phone"))
    End Sub

    <Fact>
    Public Sub TreeClassesScreenAddsATimberClassWithADeductionThroughItsMenu()
        Dim frm As New frmTreeClasses
        frm.Show()
        frm.txtClassID.Text = "x"
        frm.txtDescription.Text = "Export log"
        frm.cmbDeduction.SelectedIndex = 15
        frm.chkTimber.Checked = True
        frm.itmSave.PerformClick()

        Dim oIO As New MainIO
        Dim drSaved As DataRow = oIO.TreeClassesRead().Select("ClassID = 'X'").Single()
        Assert.Equal(15D, drSaved("DeductionPercentage"))
        Assert.True(oIO.TreeClassesTimberList().ContainsKey("X"))
    End Sub

    ''' <summary>The database refuses the first save; the retry stores the class.</summary>
    <Fact>
    Public Sub TreeClassesScreenSavesANewClassOnTheRetryAfterAFailedSave()
        Dim frm As New frmTreeClasses
        frm.Show()
        frm.txtClassID.Text = "X"
        frm.txtDescription.Text = "Export log"
        ' Every insert into TreeClasses is aborted while this trigger exists, so the save routine
        ' must return non-empty error text instead of an empty string.
        Scalar("create trigger Refuse before insert on TreeClasses begin select raise(abort, 'refused'); end")
        Assert.NotEqual("", frm.TreeClassesSaveRtn())
        Scalar("drop trigger Refuse")

        ' The same form calls the routine again after the trigger is dropped, and the count of 1
        ' shows that the refused attempt left no row behind and the retry stored exactly one.
        Assert.Equal("", frm.TreeClassesSaveRtn())
        Assert.Equal(1L, Scalar("select count(*) from TreeClasses where ClassID = 'X'"))
    End Sub

    <Fact>
    Public Sub LicensingShowsTheEulaDateAndAboutShowsTheDatabaseVersion()
        Dim sAccepted As String = New MainIO().EULAAccept()
        Dim frmLicense As New frmLicensing
        frmLicense.Show()
        ' EULAAccept returns the acceptance time as text, and the licensing form shows only its
        ' short-date part.
        Assert.Equal(CDate(sAccepted).ToShortDateString(), frmLicense.txtInstallationDate.Text)

        Scalar("update Version set Version = '2.345'")
        Dim frmVersion As New frmAbout
        frmVersion.Show()
        Assert.Equal("Version 2.345", frmVersion.lblVersion.Text)
    End Sub

    <Fact>
    Public Sub StatesPrismsAndSlopesScreensListEveryRow()
        Dim frmStateList As New frmStates
        frmStateList.Show()
        Dim frmPrismList As New frmPrisms
        frmPrismList.Show()
        Dim frmSlopeList As New frmSlopes
        frmSlopeList.Show()

        ' SQLite returns count(*) as a boxed 64-bit integer, so the grid count is widened with
        ' CLng for the two boxed values to compare equal.
        Assert.Equal(Scalar("select count(*) from States"), CLng(Rows(frmStateList.grdStates)))
        Assert.Equal(Scalar("select count(*) from Prisms"), CLng(Rows(frmPrismList.grdPrisms)))
        Assert.Equal(Scalar("select count(*) from Slopes"), CLng(Rows(frmSlopeList.grdSlopes)))
    End Sub

    ''' <summary>The number of rows a grid shows from its data source.</summary>
    Private Shared Function Rows(grd As DataGrid) As Integer
        ' The binding manager for the grid's source and member counts every row in the bound list,
        ' including rows scrolled out of view.
        Return grd.BindingContext(grd.DataSource, grd.DataMember).Count
    End Function

End Class
