''' <summary>
''' The main window as a user drives it, once the EULA is accepted: the record menu on the land
''' owners tab, and the tree rows of a plot with Insert, Remove, Save, New Plot and the timber
''' class split.
''' </summary>
Public Class MainWindowTests
    Inherits TestDb

    Private ReadOnly oIO As New MainIO
    Private ReadOnly frmWindow As frmMain

    Public Sub New()
        Assert.True(IsDate(oIO.EULAAccept()))
        frmWindow = New frmMain
        frmWindow.Show()
    End Sub

    Private Sub SetField(sName As String, oValue As Object)
        GetType(frmMain).GetField(sName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(frmWindow, oValue)
    End Sub

    Private Function GetField(sName As String) As Object
        Return GetType(frmMain).GetField(sName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(frmWindow)
    End Function

    ''' <summary>Opens the trees tab on the one plot of the saved inventory.</summary>
    Private Sub OpenTreesTab(bTimber As Boolean, ParamArray oTrees()() As Object)
        SaveInventory(oIO, bTimber, oTrees)
        frmWindow.chkPropTimber.Checked = bTimber
        SetField("bChange", False)
        SetField("dtPlotSelect", CDate(Scalar("select Created from Plots")))
        frmWindow.itmScrnTrees.Enabled = True
        frmWindow.tabMain.SelectedIndex = 5
    End Sub

    Private Function TreeRows() As Control.ControlCollection
        Return frmWindow.pnlTrees.Controls
    End Function

    Private Sub SaveOwnerOnTheLandOwnersTab(sName As String)
        frmWindow.txtLOName.Text = sName
        frmWindow.txtLOAddr1.Text = "1 Mill Road"
        frmWindow.txtLOCity.Text = "Salem"
        frmWindow.cmbLOStates.SelectedItem = "IN"
        frmWindow.txtLOPostalCode.Text = "47167"
        frmWindow.txtLOPhone.Text = "5550100"
        frmWindow.itmSave.PerformClick()
    End Sub

    <Fact>
    Public Sub SaveOnTheLandOwnersTabStoresTheOwnerAndSelectsIt()
        frmWindow.tabMain.SelectedIndex = 1

        SaveOwnerOnTheLandOwnersTab("Ann Birch")

        Assert.Equal("Ann Birch", oIO.LandOwnersRead().Rows(0)("Name"))
        Assert.Equal(Scalar("select Created from LandOwners"), frmWindow.txtLOCreated.Text)
        Assert.True(frmWindow.itmScrnProperties.Enabled)
        Assert.True(frmWindow.itmDelete.Visible)
    End Sub

    ''' <summary>
    ''' Delete after Yes on the owner in the grid's last row, then a click on a remaining owner. The
    ''' owners are saved through the window into an empty grid, whose current row then stays on the
    ''' first under Mono while the saved last row is highlighted.
    ''' </summary>
    <Fact>
    Public Sub AClickAfterTheLastRowsOwnerIsDeletedSelectsARemainingOwner()
        frmWindow.tabMain.SelectedIndex = 1
        For Each sName As String In New String() {"Ann Birch", "Ben Oak"}
            Threading.Thread.Sleep(1000 - Now.Millisecond)
            frmWindow.itmCancel.PerformClick()
            SaveOwnerOnTheLandOwnersTab(sName)
        Next
        Assert.Equal("", oIO.LandOwnersDelete(GetField("dtLOSelect")))
        SetField("dtLOSelect", #1/1/1900#)
        CallPrivate(frmWindow, "LandOwnersReset")

        CallPrivate(frmWindow.grdLandOwners, "ResetSelection")
        CallPrivate(frmWindow, "grdLandOwners_Click", frmWindow.grdLandOwners, EventArgs.Empty)

        Assert.True(frmWindow.grdLandOwners.IsSelected(0))
        Assert.Equal(Scalar("select Created from LandOwners"), frmWindow.txtLOCreated.Text)
    End Sub

    <Fact>
    Public Sub InsertAndRemoveMoveOneRowAndTheTypedTreeIsSaved()
        OpenTreesTab(False)
        Assert.Equal(9, TreeRows().Count)
        CType(TreeRows()(1), ComboBox).Text = "RO"
        TreeRows()(2).Text = "16"
        TreeRows()(3).Text = "32"
        TreeRows()(5).Text = "2"

        CType(TreeRows()(0), Button).PerformClick()
        Assert.Equal(18, TreeRows().Count)
        Assert.Equal("", TreeRows()(2).Text)
        Assert.Equal("16", TreeRows()(11).Text)

        CType(TreeRows()(7), Button).PerformClick()
        Assert.Equal(9, TreeRows().Count)
        Assert.Equal("16", TreeRows()(2).Text)

        Assert.True(CallPrivate(frmWindow, "TreesSaveRtn"))
        Dim drTree As DataRow = oIO.TreesRead(CDate(Scalar("select Created from Plots"))).Rows(0)
        Assert.Equal({"RO", "16", "32", "2"}, {drTree("SpeciesCode"), drTree("DBH"), drTree("Length"), drTree("Quantity")}.Select(Function(o) CStr(o)))
    End Sub

    <Fact>
    Public Sub TypingOnlyTheTenYearGrowthCountsAsAChange()
        OpenTreesTab(False)
        CallPrivate(TreeRows()(6), "OnKeyPress", New KeyPressEventArgs("3"c))
        Assert.True(GetField("bChange"))
    End Sub

    <Fact>
    Public Sub ReloadingTheTreesDisposesTheRowsItTakesAway()
        OpenTreesTab(False)
        Dim oOldRow As Control = TreeRows()(1)
        CallPrivate(frmWindow, "TreesReset")
        Assert.True(oOldRow.IsDisposed)
    End Sub

    <Fact>
    Public Sub InsertAndRemoveThatMoveASplitRowOpenNoSplitDialog()
        OpenTreesTab(True, New Object() {"RO", 16, 32, "P:50;S:50;", 1})

        CType(TreeRows()(0), Button).PerformClick()
        Assert.Empty(Application.OpenForms.OfType(Of frmTreeClassSplit)())

        CType(TreeRows()(7), Button).PerformClick()
        Assert.Empty(Application.OpenForms.OfType(Of frmTreeClassSplit)())
    End Sub

    <Fact>
    Public Sub NewPlotOnTheTreesTabLoadsTheNewPlotThoughTheGridShowsOnlyOneRow()
        SaveInventory(oIO, False)
        Dim dtStand As Date = CDate(Scalar("select Created from Stands"))
        Dim dtFirst As Date = CDate(Scalar("select Created from Plots"))
        ' A second plot, so the first is not the latest; plots are keyed by their save second.
        Threading.Thread.Sleep(1000)
        Dim drPlot As DataRow = oIO.PlotsRead(dtStand).NewRow
        drPlot("Notes") = "Plot 2" : drPlot("Stand") = dtStand : drPlot("Created") = #1/1/1900# : drPlot("LastUpdate") = Now
        Assert.Equal("", oIO.PlotsSave(drPlot))
        SetField("dtStandSelect", dtStand)
        frmWindow.itmScrnPlots.Enabled = True
        frmWindow.tabMain.SelectedIndex = 4
        ' The plots grid shows one row, so the new plot will lie below its visible rows.
        frmWindow.grdPlots.Height = 60
        SetField("dtPlotSelect", dtFirst)
        frmWindow.itmReset.PerformClick()
        frmWindow.tabMain.SelectedIndex = 5
        Threading.Thread.Sleep(1000)

        frmWindow.btnTreeNewPlot.PerformClick()

        Assert.Equal("Plot 3", frmWindow.txtTreesPlot.Text)
    End Sub

    ''' <summary>Chooses Split as the first row's class and returns the dialog that opened.</summary>
    Private Function OpenSplitDialog() As frmTreeClassSplit
        CType(TreeRows()(4), ComboBox).SelectedItem = "Split"
        Return GetField("frmTreeClassSplit")
    End Function

    Private Sub SetShares(frmSplit As frmTreeClassSplit, ParamArray aShares() As Integer)
        For iClass As Integer = 0 To aShares.Length - 1
            CType(frmSplit.Controls(iClass * 2 + 1), ComboBox).SelectedIndex = aShares(iClass)
        Next
    End Sub

    <Fact>
    Public Sub ASplitIntoOneClassIsReadAsThatClassForTheWholeVolume()
        OpenTreesTab(True)
        TreeRows()(2).Text = "16"
        TreeRows()(3).Text = "32"
        Dim frmSplit As frmTreeClassSplit = OpenSplitDialog()
        SetShares(frmSplit, 100, 0, 0)

        frmSplit.itmSave.PerformClick()

        Assert.Equal("P:100;", TreeRows()(8).Text)
        Assert.True(CallPrivate(frmWindow, "TreesSaveRtn"))
        Assert.True(oIO.ReportExtract())
        Assert.True(CDbl(Scalar("select Volume from TreesCalcTimber where ClassID = 'P' and Split = 100")) > 0)
    End Sub

    <Fact>
    Public Sub TheSplitDialogOpensOnceOnTopAndLeavesTheMainWindowBelowIt()
        OpenTreesTab(True)
        Dim frmSplit As frmTreeClassSplit = OpenSplitDialog()

        Assert.Equal({frmSplit}, Application.OpenForms.OfType(Of frmTreeClassSplit)().Where(Function(f) f.frmParent Is frmWindow))
        Assert.True(frmSplit.TopMost)
        Assert.False(frmWindow.TopMost)
    End Sub

    <Fact>
    Public Sub SaveInTheSplitDialogChangesNothingUnlessTheSharesTotal100()
        OpenTreesTab(True)
        Dim frmSplit As frmTreeClassSplit = OpenSplitDialog()
        Dim sDefault As String = TreeRows()(8).Text
        SetShares(frmSplit, 40, 40, 34)

        frmSplit.itmSave.PerformClick()

        Assert.Equal(sDefault, TreeRows()(8).Text)
        Assert.True(frmSplit.Visible)
    End Sub

    ''' <summary>
    ''' The dialog sends nothing before Save, shows a stored split into one class, and opens when
    ''' no class is a timber class. Entering the class field reopens it on the same row.
    ''' </summary>
    <Fact>
    Public Sub TheSplitDialogKeepsTheRowsSplitUntilSaveAndOpensWithoutTimberClasses()
        OpenTreesTab(True)
        OpenSplitDialog().itmClose.PerformClick()
        Assert.Equal("", TreeRows()(8).Text)

        TreeRows()(8).Text = "S:100"
        CallPrivate(frmWindow, "cmbClass_Enter", TreeRows()(4), EventArgs.Empty)
        Dim frmSplit As frmTreeClassSplit = OpenSplitDialog()
        Assert.Equal({"0%", "100%", "0%"}, {frmSplit.Controls(1).Text, frmSplit.Controls(3).Text, frmSplit.Controls(5).Text})
        frmSplit.itmClose.PerformClick()
        Assert.Equal("S:100", TreeRows()(8).Text)

        Scalar("update TreeClasses set Timber = 0")
        CallPrivate(frmWindow, "cmbClass_Enter", TreeRows()(4), EventArgs.Empty)
        Assert.Equal(2, OpenSplitDialog().Controls.Count)
    End Sub

End Class
