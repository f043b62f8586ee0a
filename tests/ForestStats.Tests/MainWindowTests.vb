''' <summary>
''' The main window as a user drives it, once the EULA is accepted: the record menu on the land
''' owners tab, and the tree rows of a plot with Insert, Remove, Save and the timber class split.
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

    ''' <summary>Opens the trees tab on the one plot of the saved inventory.</summary>
    Private Sub OpenTreesTab(bTimber As Boolean)
        SaveInventory(oIO, bTimber)
        frmWindow.chkPropTimber.Checked = bTimber
        SetField("bChange", False)
        SetField("dtPlotSelect", CDate(Scalar("select Created from Plots")))
        frmWindow.itmScrnTrees.Enabled = True
        frmWindow.tabMain.SelectedIndex = 5
    End Sub

    Private Function TreeRows() As Control.ControlCollection
        Return frmWindow.pnlTrees.Controls
    End Function

    <Fact>
    Public Sub SaveOnTheLandOwnersTabStoresTheOwnerAndSelectsIt()
        frmWindow.tabMain.SelectedIndex = 1
        frmWindow.txtLOName.Text = "Ann Birch"
        frmWindow.txtLOAddr1.Text = "1 Mill Road"
        frmWindow.txtLOCity.Text = "Salem"
        frmWindow.cmbLOStates.SelectedItem = "IN"
        frmWindow.txtLOPostalCode.Text = "47167"
        frmWindow.txtLOPhone.Text = "5550100"

        frmWindow.itmSave.PerformClick()

        Assert.Equal("Ann Birch", oIO.LandOwnersRead().Rows(0)("Name"))
        Assert.Equal(Scalar("select Created from LandOwners"), frmWindow.txtLOCreated.Text)
        Assert.True(frmWindow.itmScrnProperties.Enabled)
        Assert.True(frmWindow.itmDelete.Visible)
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

    ''' <summary>Chooses Split as the first row's class and returns the dialog that opened.</summary>
    Private Function OpenSplitDialog() As frmTreeClassSplit
        CType(TreeRows()(4), ComboBox).SelectedItem = "Split"
        Return GetType(frmMain).GetField("frmTreeClassSplit", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(frmWindow)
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
