' Stand-in for the Crystal Reports engine, which can't be had on this machine.
' A report file here is plain text holding one SELECT over the report's SQLite database;
' only the members ForestStats calls are written.
Imports System.IO

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Public ReadOnly Property Database As New Database
        Public Property SelectText As String = ""

        Public Sub Load(sFileName As String, oMethod As CrystalDecisions.Shared.OpenReportMethod)
            ' Load here reads the file as plain text into SelectText and resets Tables to one
            ' fresh Table, unlike the Crystal engine, which loads a report definition file and its
            ' tables.
            SelectText = File.ReadAllText(sFileName)
            Database.Tables.Clear()
            Database.Tables.Add(New Table)
        End Sub
    End Class

    Public Class Database
        Public ReadOnly Property Tables As New List(Of Table)
    End Class

    Public Class Table
        Public Property LogOnInfo As New CrystalDecisions.Shared.TableLogOnInfo

        Public Sub ApplyLogOnInfo(toInfo As CrystalDecisions.Shared.TableLogOnInfo)
            LogOnInfo = toInfo
        End Sub

        Public Function ConnectionString() As String
            Return "URI=file:" & LogOnInfo.ConnectionInfo.DatabaseName
        End Function

        Public Function TestConnectivity() As Boolean
            If Not File.Exists(LogOnInfo.ConnectionInfo.DatabaseName) Then Return False
            Try
                Using oConn As New System.Data.SQLite.SQLiteConnection(ConnectionString())
                    oConn.Open()
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class

End Namespace

Namespace CrystalDecisions.Shared

    Public Enum OpenReportMethod
        OpenReportByDefault
    End Enum

    Public Class ConnectionInfo
        Public Property DatabaseName As String = ""
        Public Property ServerName As String = ""
        Public Property UserID As String = ""
        Public Property Password As String = ""
    End Class

    Public Class TableLogOnInfo
        Public Property ConnectionInfo As New ConnectionInfo
    End Class

End Namespace
