' Two-way sync of the Trees table between the local connection oConn and the remote connection
' oRemoteConn, matching rows on Created plus TreeID. The first pass walks the local rows and looks
' each one up remotely. A missing row queues an insert for the remote side, and a different
' LastUpdate queues an update toward the side holding the older value. The second pass walks the
' remote rows and queues local inserts only for rows absent locally. TreeCommand builds each
' queued command from the reader's current row; the local queue runs first, then the remote one.
Imports System.Data.SQLite

Partial Public Class MainIO

    ''' <summary>
    ''' Compares Trees rows in both databases by Created and TreeID. Commands that write to oConn go
    ''' to LocalList and those that write to oRemoteConn go to RemoteList. None run until both
    ''' scans finish, so each scan sees unchanged tables.
    ''' </summary>
    Private Function SyncTree() As Integer

        ' Any runtime error jumps to Cleanup, where Err.Erl reports the most recent numeric label
        ' reached, so labels such as 240 identify the failing step.
        On Error GoTo Cleanup

100:    Dim iRows As Integer = 0
110:    oCmd.Connection = oConn
120:    Dim RemoteCmd As New SQLiteCommand
        RemoteCmd.Connection = oRemoteConn
200:    oCmd.CommandText = "select * from Trees order by Created, TreeID"
        Dim RemoteReader, LocalReader As System.Data.SQLite.SQLiteDataReader
        LocalReader = oCmd.ExecuteReader()
        Dim LocalList As New SortedList
        Dim RemoteList As New SortedList
        ' Counters start at 1 because the run loops read keys 1 to count minus 1, and the integer
        ' keys keep each SortedList in queue order.
        Dim iRemoteCount As Integer = 1

        Dim iLocalCount As Integer = 1
        Dim RowNum As Integer
210:    If LocalReader.HasRows Then
            While LocalReader.Read
220:            RemoteCmd.CommandText = "select * from Trees where Created = @Created and TreeID = @TreeID"
                RemoteCmd.Parameters.Clear()
                ' Created is bound as text, the same form TreeCommand writes it in, so lookups
                ' match copied rows.
                RemoteCmd.Parameters.AddWithValue("@Created", TreeText(LocalReader("Created")))
                RemoteCmd.Parameters.AddWithValue("@TreeID", LocalReader("TreeID"))
                ' The remote reader opens on a different connection while LocalReader stays open,
                ' and it must be closed before the next loop pass reopens it.
                RemoteReader = RemoteCmd.ExecuteReader()
230:            If Not RemoteReader.HasRows Then
                    RemoteList.Add(iRemoteCount, TreeCommand(oRemoteConn, TreeInsertSql, LocalReader))
                    iRemoteCount += 1
                    iRows += 1
                Else
                    ' Only the first matching remote row is compared.
                    RemoteReader.Read()
240:                If CDate(RemoteReader("LastUpdate")) < CDate(LocalReader("LastUpdate")) Then
                        ' If remote LastUpdate is earlier than local, the remote row gets the
                        ' local values; equal values queue nothing in either branch.
                        RemoteList.Add(iRemoteCount, TreeCommand(oRemoteConn, TreeUpdateSql, LocalReader))
                        iRemoteCount += 1
                        iRows += 1
                    End If
250:                If CDate(RemoteReader("LastUpdate")) > CDate(LocalReader("LastUpdate")) Then
                        ' The parameters are taken from RemoteReader now, while it is still on
                        ' this row, because it is closed before the local queue runs.
                        LocalList.Add(iLocalCount, TreeCommand(oConn, TreeUpdateSql, RemoteReader))
                        iLocalCount += 1
                        iRows += 1
                    End If
                End If
299:            RemoteReader.Close()
            End While
        End If
        LocalReader.Close()

300:    RemoteCmd.Parameters.Clear()
        ' No LastUpdate test is needed here, because rows present on both sides were already
        ' handled in the first pass.
        RemoteCmd.CommandText = "select * from Trees order by Created, TreeID"
        RemoteReader = RemoteCmd.ExecuteReader()
310:    If RemoteReader.HasRows Then
            While RemoteReader.Read
320:            oCmd.CommandText = "select * from Trees where Created = @Created and TreeID = @TreeID"
                oCmd.Parameters.Clear()
                oCmd.Parameters.AddWithValue("@Created", TreeText(RemoteReader("Created")))
                oCmd.Parameters.AddWithValue("@TreeID", RemoteReader("TreeID"))
                LocalReader = oCmd.ExecuteReader()
330:            If Not LocalReader.HasRows Then
                    LocalList.Add(iLocalCount, TreeCommand(oConn, TreeInsertSql, RemoteReader))
                    iLocalCount += 1
                    iRows += 1
                End If
399:            LocalReader.Close()
            End While
        End If
        RemoteReader.Close()
        ' oCmd is shared with the rest of the class, so its lookup parameters are removed before
        ' it is reused elsewhere.
        oCmd.Parameters.Clear()
400:    For RowNum = 1 To iLocalCount - 1
410:        Using InsCmd As SQLiteCommand = DirectCast(LocalList(RowNum), SQLiteCommand)
420:            InsCmd.ExecuteNonQuery()
            End Using
        Next
500:    For RowNum = 1 To iRemoteCount - 1
510:        Using InsCmd As SQLiteCommand = DirectCast(RemoteList(RowNum), SQLiteCommand)
520:            InsCmd.ExecuteNonQuery()
            End Using
        Next
999:    Return iRows

' Reached only through On Error, since the success path returns first.
Cleanup:

        If Not RemoteReader Is Nothing Then RemoteReader.Close()
        If Not LocalReader Is Nothing Then LocalReader.Close()
        oCmd.Parameters.Clear()
        MsgBox("Error (" & Str(Err.Erl) & "): " & Err.Description)
        ' -1 marks failure, unlike 0, which means both sides already matched.
        Return -1

    End Function

    Private Const TreeInsertSql As String = "insert into Trees (SpeciesCode,ClassID,DBH,Length,TenYear,Quantity,TaperFactor,Plot,Created,LastUpdate,TreeID) values (@SpeciesCode,@ClassID,@DBH,@Length,@TenYear,@Quantity,@TaperFactor,@Plot,@Created,@LastUpdate,@TreeID)"
    ''' <summary>
    ''' Created and TreeID stay in the WHERE clause rather than SET, because together they form the
    ''' match key.
    ''' </summary>
    Private Const TreeUpdateSql As String = "Update Trees set SpeciesCode = @SpeciesCode, ClassID = @ClassID, DBH = @DBH, Length = @Length, TenYear = @TenYear, Quantity = @Quantity, TaperFactor = @TaperFactor, Plot = @Plot, LastUpdate = @LastUpdate where Created = @Created and TreeID = @TreeID"

    Private Shared Function TreeText(ByVal value As Object) As String
        Return "" & value
    End Function

    ''' <summary>
    ''' Returns an unexecuted command whose parameters are copied from the reader's current row. The
    ''' names suit both TreeInsertSql and TreeUpdateSql, and the caller's Using block disposes the
    ''' command. DBH, Length, Quantity, TaperFactor and TreeID keep their raw values, while the
    ''' other columns go through TreeText.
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
