Imports System.Data.SQLite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Base of the tests: each test runs in its own working folder holding a fresh ForestStats.db made
''' from src/ForestStats.sql, since the program opens the database in its current folder.
''' </summary>
Public MustInherit Class TestDb
    Implements IDisposable

    Protected ReadOnly sFolder As String
    Private ReadOnly sOldFolder As String = Directory.GetCurrentDirectory()

    Protected Sub New()
        sFolder = NewDatabaseFolder()
        Directory.SetCurrentDirectory(sFolder)
    End Sub

    ''' <summary>A new folder holding a fresh ForestStats.db.</summary>
    Public Shared Function NewDatabaseFolder() As String
        Dim sNew As String = Path.Combine(Path.GetTempPath(), "ForestStats-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(sNew)
        Using oConn As New SQLiteConnection("URI=file:" & Path.Combine(sNew, "ForestStats.db"))
            oConn.Open()
            Using oCmd As New SQLiteCommand(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ForestStats.sql")), oConn)
                oCmd.ExecuteNonQuery()
            End Using
        End Using
        Return sNew
    End Function

    ''' <summary>Runs a query on the test's database and gives its first value.</summary>
    Protected Function Scalar(sSql As String) As Object
        Using oConn As New SQLiteConnection("URI=file:ForestStats.db")
            oConn.Open()
            Using oCmd As New SQLiteCommand(sSql, oConn)
                Return oCmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>Calls a private member of the program's own code, as its event handlers do.</summary>
    Protected Shared Function CallPrivate(oTarget As Object, sName As String, ParamArray oArgs() As Object) As Object
        Return oTarget.GetType().GetMethod(sName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(oTarget, oArgs)
    End Function

    ''' <summary>
    ''' Saves a land owner, a property, a stand and a plot through MainIO the way frmMain's save
    ''' routines build their rows, then the plot's trees (species, DBH, length, class, quantity), and
    ''' stores the selection as Reporting does. A timber property gets its stand and plot from
    ''' PropertiesTimberCreated. A normal stand is one plot cruised with a BAF 10 prism on 12 acres.
    ''' </summary>
    Protected Shared Sub SaveInventory(oIO As MainIO, bTimber As Boolean, ParamArray oTrees()() As Object)
        ' Records are keyed by their save time to the second, so each inventory starts on a new one.
        Threading.Thread.Sleep(1000 - Now.Millisecond)
        Dim drOwner As DataRow = oIO.LandOwnersRead().NewRow
        drOwner("Name") = "Ann Birch" : drOwner("AddressLine1") = "1 Mill Road" : drOwner("AddressLine2") = ""
        drOwner("City") = "Salem" : drOwner("State") = "IN" : drOwner("PostalCode") = "47167"
        drOwner("Phone") = "555-0100" : drOwner("EMailAddress") = "" : drOwner("Created") = #1/1/1900#
        Dim dtOwner As Date = CDate(oIO.LandOwnersSave(drOwner))

        Dim drProp As DataRow = oIO.PropertiesRead(dtOwner).NewRow
        drProp("Description") = "Home forty" : drProp("State") = "IN" : drProp("County") = "Washington"
        drProp("Township") = "2N" : drProp("Range") = "4E" : drProp("Section") = "12"
        drProp("LandOwner") = dtOwner : drProp("Created") = #1/1/1900# : drProp("LastUpdate") = Now
        drProp("Timber") = bTimber
        Assert.Equal("", oIO.PropertiesSave(drProp))
        If bTimber Then Assert.True(oIO.PropertiesTimberCreated(drProp("LastUpdate")))
        Dim dtProp As Date = oIO.PropertiesRead(dtOwner).Rows(0)("Created")

        If Not bTimber Then
            Dim drStand As DataRow = oIO.StandsRead(dtProp).NewRow
            drStand("Name") = "North" : drStand("Description") = "Upland hardwoods" : drStand("Acreage") = 12
            drStand("ReadingDate") = Today : drStand("PrismFactor") = 10 : drStand("Slope") = 0 : drStand("GPS") = ""
            drStand("Property") = dtProp : drStand("StandingTree") = True : drStand("PracticeID") = 0
            drStand("PracticeYear") = "" : drStand("Created") = #1/1/1900# : drStand("LastUpdate") = Now
            Assert.Equal("", oIO.StandsSave(drStand))
            Dim drPlot As DataRow = oIO.PlotsRead(#1/1/1900#).NewRow
            drPlot("Notes") = "Plot 1" : drPlot("Stand") = oIO.StandsRead(dtProp).Rows(0)("Created")
            drPlot("Created") = #1/1/1900# : drPlot("LastUpdate") = Now
            Assert.Equal("", oIO.PlotsSave(drPlot))
        End If
        Dim dtStand As Date = oIO.StandsRead(dtProp).Rows(0)("Created")
        Dim dtPlot As Date = oIO.PlotsRead(dtStand).Rows(0)("Created")

        Dim dtTrees As DataTable = oIO.TreesRead(dtPlot)
        For Each oTree As Object() In oTrees
            Dim drTree As DataRow = dtTrees.NewRow
            drTree("SpeciesCode") = oTree(0) : drTree("DBH") = oTree(1) : drTree("Length") = oTree(2)
            drTree("ClassID") = oTree(3) : drTree("Quantity") = oTree(4) : drTree("TenYear") = ""
            dtTrees.Rows.Add(drTree)
        Next
        Assert.Equal("", oIO.TreesSave(dtPlot, dtTrees))
        Assert.Equal("", oIO.CurrentSelectionSave(dtOwner, dtProp, dtStand, dtPlot, #1/1/1900#))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList()
            frmOpen.Dispose()
        Next
        Directory.SetCurrentDirectory(sOldFolder)
        SQLiteConnection.ClearAllPools()
        Try
            Directory.Delete(sFolder, True)
        Catch ex As IOException
        End Try
    End Sub

End Class
