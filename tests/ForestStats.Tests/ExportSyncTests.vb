Imports System.Data.SQLite

''' <summary>
''' Export (frmCopying: MainIO.Exporting and ExportToCSV) and Synchronize (frmSynchronize: FolderCheck,
''' then MainIO.Synchronize for a ForestStats.db or MainIO.ImportXML for a ForestStats.xml). Both
''' dialogs end every run of their menu item in a MsgBox, so the tests call MainIO as those items do.
''' </summary>
Public Class ExportSyncTests
    Inherits TestDb

    Private ReadOnly oIO As New MainIO

    ''' <summary>An owner, property, stand, plot and three trees, entered through MainIO's save routines.</summary>
    Private Sub EnterRecords()
        SaveInventory(oIO, False, {"WO", 14, 32, "1", 1}, {"RO", 18, 48, "2", 1}, {"SM", 11, 16, "S", 1})
    End Sub

    ''' <summary>Every row of the five levels in a folder's database, one sorted line per row.</summary>
    Private Shared Function Records(sFolderOf As String) As String
        Dim lstRows As New List(Of String)
        Using oConn As New SQLiteConnection("URI=file:" & Path.Combine(sFolderOf, "ForestStats.db"))
            oConn.Open()
            For Each sTable As String In {"LandOwners", "Properties", "Stands", "Plots", "Trees"}
                Using oCmd As New SQLiteCommand("select * from " & sTable, oConn)
                    Using r As SQLiteDataReader = oCmd.ExecuteReader()
                        While r.Read()
                            lstRows.Add(sTable & ": " & String.Join(" | ", Enumerable.Range(0, r.FieldCount).Select(Function(k) r(k).ToString())))
                        End While
                    End Using
                End Using
            Next
        End Using
        lstRows.Sort()
        Return String.Join(vbLf, lstRows)
    End Function

    ''' <summary>Another folder with a fresh database, kept in the test's folder so it goes with it.</summary>
    Private Function OtherFolder(sName As String) As String
        Dim sOther As String = Path.Combine(sFolder, sName)
        Directory.Move(NewDatabaseFolder(), sOther)
        Return sOther
    End Function

    ''' <summary>The counts frmSynchronize shows, in its order.</summary>
    Private Shared Function Counts(sl As SortedList) As String
        Return String.Join(",", {"LandOwner", "Property", "Stand", "Plot", "Tree"}.Select(Function(k) CStr(sl(k))))
    End Function

    ''' <summary>The file frmSynchronize.FolderCheck picks in a folder, as itmSynchronize then uses it.</summary>
    Private Shared Function PickedFile(sChosen As String) As String
        Dim frm As New frmSynchronize
        frm.txtLocation.Text = sChosen
        Assert.True(CBool(CallPrivate(frm, "FolderCheck")))
        Return frm.txtLocation.Text
    End Function

    ''' <summary>
    ''' Runs a call of the program, closing any message box it shows (each failed step shows one, which
    ''' would block the run), and fails the test with that message.
    ''' </summary>
    Private Shared Function NoMessage(Of T)(fCall As Func(Of T)) As T
        Dim lstShown As New List(Of String)
        Using tmrClose As New Timer With {.Interval = 100}
            AddHandler tmrClose.Tick, Sub()
                                          For Each frmBox As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                                              lstShown.Add(frmBox.Text & ": " & CStr(frmBox.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)?.GetValue(frmBox)))
                                              frmBox.Close()
                                          Next
                                      End Sub
            tmrClose.Start()
            Dim oResult As T = fCall()
            Assert.Empty(lstShown)
            Return oResult
        End Using
    End Function

    <Fact>
    Public Sub ExportWritesEachFileAndTheXmlImportsIntoAFreshDatabase()
        EnterRecords()
        Dim drPlot As DataRow = oIO.PlotsRead(CDate(Scalar("select Created from Stands"))).Rows(0)
        drPlot("Notes") = "Plot ""A""" & vbTab & "1"
        Assert.Equal("", oIO.PlotsSave(drPlot))
        ' The folder as frmCopying's txtLocation holds it, without a trailing separator.
        Assert.True(NoMessage(Function() oIO.Exporting(sFolder)))
        Assert.True(NoMessage(Function() oIO.ExportToCSV(sFolder, True)))
        Assert.True(NoMessage(Function() oIO.ExportToCSV(sFolder, False)))
        Dim aCsv() As String = File.ReadAllLines(Path.Combine(sFolder, "ForestStats.csv"))
        Dim aTxt() As String = File.ReadAllLines(Path.Combine(sFolder, "ForestStats.txt"))
        Assert.Equal(4, aCsv.Length)
        Assert.StartsWith("""Ann Birch"",""1 Mill Road"",", aCsv(1))
        Assert.Contains(",""Plot """"A""""" & vbTab & "1"",", aCsv(1))
        ' Tab-separated, one line per tree with all 43 columns; column 34 is the species.
        Assert.Equal(4, aTxt.Length)
        Assert.Equal("Plot ""A"" 1", aTxt(1).Split(ControlChars.Tab)(31))
        Assert.Equal({"RO", "SM", "WO"}, aTxt.Skip(1).Select(Function(s) s.Split(ControlChars.Tab)(34)).OrderBy(Function(s) s))
        Assert.All(aTxt.Skip(1), Sub(s) Assert.Equal(43, s.Split(ControlChars.Tab).Length))

        ' A folder holding only the exported ForestStats.xml, synchronized into a fresh database.
        Dim sXmlFolder As String = Path.Combine(sFolder, "xml")
        Directory.CreateDirectory(sXmlFolder)
        File.Copy(Path.Combine(sFolder, "ForestStats.xml"), Path.Combine(sXmlFolder, "ForestStats.xml"))
        Dim sFresh As String = OtherFolder("fresh")
        Directory.SetCurrentDirectory(sFresh)
        Dim sXml As String = PickedFile(sXmlFolder)
        Assert.EndsWith("ForestStats.xml", sXml)
        Assert.Equal("1,1,1,1,3", Counts(New MainIO().ImportXML(sXml)))
        Assert.Equal(Records(sFolder), Records(sFresh))
        Assert.Equal("0,0,0,0,0", Counts(New MainIO().ImportXML(sXml)))
        Assert.Equal(Records(sFolder), Records(sFresh))
    End Sub

    <Fact>
    Public Sub SyncBringsInEveryRecordAndARepeatChangesNothing()
        EnterRecords()
        Dim sFresh As String = OtherFolder("fresh")
        Directory.SetCurrentDirectory(sFresh)
        Dim oSync As New MainIO
        Dim sDb As String = PickedFile(sFolder)
        Assert.EndsWith("ForestStats.db", sDb)
        Assert.Equal("1,1,1,1,3", Counts(NoMessage(Function() oSync.Synchronize(sDb))))
        Assert.Equal(Records(sFolder), Records(sFresh))
        Assert.Equal("0,0,0,0,0", Counts(NoMessage(Function() oSync.Synchronize(sDb))))
        Assert.Equal(Records(sFolder), Records(sFresh))
    End Sub

    <Fact>
    Public Sub SyncTakesTheNewerEditOnEachSide()
        EnterRecords()
        Dim sOther As String = OtherFolder("other")
        Assert.Equal("1,1,1,1,3", Counts(NoMessage(Function() oIO.Synchronize(Path.Combine(sOther, "ForestStats.db")))))
        Threading.Thread.Sleep(1100)
        ' Here the owner's phone changes; in the other folder the stand's name.
        Dim drOwner As DataRow = oIO.LandOwnersRead().Rows(0)
        drOwner("Phone") = "555-0199"
        Assert.True(IsDate(oIO.LandOwnersSave(drOwner)))
        Directory.SetCurrentDirectory(sOther)
        Dim oOther As New MainIO
        Dim drStand As DataRow = oOther.StandsRead(CDate(oOther.PropertiesRead(CDate(drOwner("Created"))).Rows(0)("Created"))).Rows(0)
        drStand("Name") = "Ridge top"
        Assert.Equal("", oOther.StandsSave(drStand))
        Directory.SetCurrentDirectory(sFolder)

        Assert.Equal("1,0,1,0,0", Counts(NoMessage(Function() oIO.Synchronize(Path.Combine(sOther, "ForestStats.db")))))
        Assert.Equal(Records(sFolder), Records(sOther))
        Assert.Contains("555-0199", Records(sOther))
        Assert.Contains("Ridge top", Records(sFolder))
    End Sub

    <Fact>
    Public Sub VersionMismatchIsRefusedAndTheNextFolderStillSyncs()
        EnterRecords()
        Dim sOld As String = OtherFolder("old")
        Using oConn As New SQLiteConnection("URI=file:" & Path.Combine(sOld, "ForestStats.db"))
            oConn.Open()
            Using oCmd As New SQLiteCommand("update Version set Version = @Version", oConn)
                oCmd.Parameters.AddWithValue("@Version", "0.900")
                oCmd.ExecuteNonQuery()
            End Using
        End Using
        Assert.Equal(0, NoMessage(Function() oIO.Synchronize(Path.Combine(sOld, "ForestStats.db"))).Count)
        Assert.Equal("", Records(sOld))
        ' frmSynchronize keeps one MainIO, so the next folder chosen goes through the same one.
        Dim sGood As String = OtherFolder("good")
        Assert.Equal("1,1,1,1,3", Counts(NoMessage(Function() oIO.Synchronize(Path.Combine(sGood, "ForestStats.db")))))
        Assert.Equal(Records(sFolder), Records(sGood))
    End Sub

End Class
