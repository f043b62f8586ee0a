Imports System.Data.SQLite

Partial Public Class MainIO

    ''' <summary>
    ''' Compares Trees rows in both databases by Created and TreeID. Commands that write to oConn go
    ''' to InsertList and those that write to oRemoteConn go to UpdateList. None run until both
    ''' scans finish, so each scan sees unchanged tables.
    ''' </summary>
    Private Function SyncTree() As Integer

        ' Any failure, including CDate on a null LastUpdate, jumps to Cleanup; commands already
        ' executed are not undone.
        On Error GoTo Cleanup

100:    Dim iRows As Integer = 0
110:    oCmd.Connection = oConn
120:    Dim LocalCmd As New SQLiteCommand
        LocalCmd.Connection = oRemoteConn
200:    oCmd.CommandText = "select * from Trees order by Created, TreeID"
        Dim LocalReader, RemoteReader As System.Data.SQLite.SQLiteDataReader
        RemoteReader = oCmd.ExecuteReader()
        Dim InsertList As New SortedList
        Dim UpdateList As New SortedList
        ' Both counters start at 1 and give contiguous list keys, so the final loops run 1 To
        ' count - 1; three queued commands leave a counter at 4.
        Dim lCount As Integer = 1

        Dim iCount As Integer = 1
        Dim RowNum As Integer
210:    If RemoteReader.HasRows Then
            While RemoteReader.Read
220:            LocalCmd.CommandText = "select * from Trees where Created = @Created and TreeID = @TreeID"
                LocalCmd.Parameters.Clear()
                LocalCmd.Parameters.AddWithValue("@Created", TreeText(RemoteReader("Created")))
                LocalCmd.Parameters.AddWithValue("@TreeID", RemoteReader("TreeID"))
                LocalReader = LocalCmd.ExecuteReader()
230:            If Not LocalReader.HasRows Then
                    UpdateList.Add(lCount, TreeCommand(oRemoteConn, TreeInsertSql, RemoteReader))
                    lCount += 1
                    iRows += 1
                Else
                    LocalReader.Read()
240:                If CDate(LocalReader("LastUpdate")) < CDate(RemoteReader("LastUpdate")) Then
                        UpdateList.Add(lCount, TreeCommand(oRemoteConn, TreeUpdateSql, RemoteReader))
                        lCount += 1
                        iRows += 1
                    End If
250:                If CDate(LocalReader("LastUpdate")) > CDate(RemoteReader("LastUpdate")) Then
                        ' Equal LastUpdate values queue nothing; a newer oRemoteConn row is copied
                        ' back into oConn.
                        InsertList.Add(iCount, TreeCommand(oConn, TreeUpdateSql, LocalReader))
                        iCount += 1
                        iRows += 1
                    End If
                End If
299:            LocalReader.Close()
            End While
        End If
        RemoteReader.Close()

300:    LocalCmd.Parameters.Clear()
        LocalCmd.CommandText = "select * from Trees order by Created, TreeID"
        LocalReader = LocalCmd.ExecuteReader()
310:    If LocalReader.HasRows Then
            While LocalReader.Read
320:            oCmd.CommandText = "select * from Trees where Created = @Created and TreeID = @TreeID"
                oCmd.Parameters.Clear()
                oCmd.Parameters.AddWithValue("@Created", TreeText(LocalReader("Created")))
                oCmd.Parameters.AddWithValue("@TreeID", LocalReader("TreeID"))
                RemoteReader = oCmd.ExecuteReader()
330:            If Not RemoteReader.HasRows Then
                    InsertList.Add(iCount, TreeCommand(oConn, TreeInsertSql, LocalReader))
                    iCount += 1
                    iRows += 1
                End If
399:            RemoteReader.Close()
            End While
        End If
        LocalReader.Close()
        oCmd.Parameters.Clear()
400:    For RowNum = 1 To iCount - 1
410:        Using InsCmd As SQLiteCommand = DirectCast(InsertList(RowNum), SQLiteCommand)
420:            InsCmd.ExecuteNonQuery()
            End Using
        Next
500:    For RowNum = 1 To lCount - 1
510:        Using InsCmd As SQLiteCommand = DirectCast(UpdateList(RowNum), SQLiteCommand)
520:            InsCmd.ExecuteNonQuery()
            End Using
        Next
999:    Return iRows

Cleanup:

        If Not LocalReader Is Nothing Then LocalReader.Close()
        If Not RemoteReader Is Nothing Then RemoteReader.Close()
        oCmd.Parameters.Clear()
        ' Erl reports the last numbered label reached, so keep the labels when moving steps.
        MsgBox("Error (" & Str(Err.Erl) & "): " & Err.Description)
        Return -1

    End Function

    Private Const TreeInsertSql As String = "insert into Trees (SpeciesCode,ClassID,DBH,Length,TenYear,Quantity,TaperFactor,Plot,Created,LastUpdate,TreeID) values (@SpeciesCode,@ClassID,@DBH,@Length,@TenYear,@Quantity,@TaperFactor,@Plot,@Created,@LastUpdate,@TreeID)"
    Private Const TreeUpdateSql As String = "Update Trees set SpeciesCode = @SpeciesCode, ClassID = @ClassID, DBH = @DBH, Length = @Length, TenYear = @TenYear, Quantity = @Quantity, TaperFactor = @TaperFactor, Plot = @Plot, LastUpdate = @LastUpdate where Created = @Created and TreeID = @TreeID"

    ''' <summary>
    ''' Concatenation turns a null into an empty string, so these columns are matched and stored as
    ''' text.
    ''' </summary>
    Private Shared Function TreeText(ByVal value As Object) As String
        Return "" & value
    End Function

    ''' <summary>
    ''' conn picks the database written to; rdr supplies the values of the row it is on when this is
    ''' called.
    ''' </summary>
    Private Shared Function TreeCommand(ByVal conn As SQLiteConnection, ByVal sql As String, ByVal rdr As SQLiteDataReader) As SQLiteCommand
        Dim cmd As New SQLiteCommand(sql, conn)
        cmd.Parameters.AddWithValue("@SpeciesCode", TreeText(rdr("SpeciesCode")))
        cmd.Parameters.AddWithValue("@ClassID", TreeText(rdr("ClassID")))
        cmd.Parameters.AddWithValue("@DBH", rdr("DBH"))
        cmd.Parameters.AddWithValue("@Length", rdr("Length"))
        cmd.Parameters.AddWithValue("@TenYear", TreeText(rdr("TenYear")))
        cmd.Parameters.AddWithValue("@Quantity", rdr("Quantity"))
        cmd.Parameters.AddWithValue("@TaperFactor", rdr("TaperFactor"))
        cmd.Parameters.AddWithValue("@Plot", TreeText(rdr("Plot")))
        cmd.Parameters.AddWithValue("@Created", TreeText(rdr("Created")))
        cmd.Parameters.AddWithValue("@LastUpdate", TreeText(rdr("LastUpdate")))
        cmd.Parameters.AddWithValue("@TreeID", rdr("TreeID"))
        Return cmd
    End Function
End Class
