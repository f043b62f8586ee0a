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
