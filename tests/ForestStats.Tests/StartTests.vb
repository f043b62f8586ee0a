''' <summary>
''' The splash screen is driven twice by expiring its timer. Before the EULA is accepted, this opens
''' the EULA form and no main window. After acceptance, it opens frmMain, whose title is the
''' unit-of-measure title, with the Screens menu shown and Properties disabled. OpenForm returns the
''' first open form of a type, or Nothing.
''' </summary>
Public Class StartTests
    Inherits TestDb

    Private Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault()
    End Function

    <Fact>
    Public Sub SplashOpensEulaFirstThenMainWindowOnceAccepted()
        Dim frmFirst As New frmSplash
        frmFirst.Show()
        CallPrivate(frmFirst, "ExpireTimer")
        Assert.NotNull(OpenForm(Of frmEULA)())
        Assert.Null(OpenForm(Of frmMain)())

        Assert.True(IsDate(New MainIO().EULAAccept()))
        Dim frmSecond As New frmSplash
        frmSecond.Show()
        CallPrivate(frmSecond, "ExpireTimer")
        Dim frmOpened As frmMain = OpenForm(Of frmMain)()
        Assert.NotNull(frmOpened)
        Assert.Equal(New MainIO().UnitOfMeasureTitle(), frmOpened.Text)
        Assert.True(frmOpened.itmScreens.Visible)
        Assert.False(frmOpened.itmScrnProperties.Enabled)
    End Sub

End Class
