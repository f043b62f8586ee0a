' Lets the user pick a folder holding another ForestStats database or exported XML file, then runs
' a synchronization or XML import against it and shows the per-table change text. On load, only
' the folder and close menu items are shown. SelectFolder reveals the change boxes and repeats
' FolderBrowse and FolderCheck until a usable file is found or the user gives up, closing the form
' if they give up. FolderCheck replaces the folder path in txtLocation with a full file path,
' which itmSynchronize_Click reads to choose between ImportXML and Synchronize on the shared
' MainIO field.
Imports System.IO

Public Class frmSynchronize
    Inherits System.Windows.Forms.Form
    Private sMsg As String
    Private Const sTitle As String = "Synchronization Check"
    Private iProperty As Integer
    Private iRetn As Integer
    Private iLandOwner As Integer
    Private iStand As Integer
    Private iPlot As Integer
    Private iTree As Integer
    ''' <summary>
    ''' Used by itmSynchronize_Click; FolderCheck declares its own local MainIO that shadows this
    ''' field.
    ''' </summary>
    Private oIO As New MainIO

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmSynchronize_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Initial()
    End Sub
    ''' <summary>
    ''' Starting state: only Select Folder and Close are available, and every change label, change
    ''' box and location field stays hidden until a folder is chosen.
    ''' </summary>
    Private Sub Initial()
        itmReset.Visible = False
        itmSelectFolder.Visible = True
        lblInstructions.Text = "From the menu, please select a folder to syncrhonize against or select close.  The folder should contain an existing ForestStats system of the same version."
        itmSynchronize.Visible = False
        lblProposedChanges.Visible = False
        lblPropertyChanges.Visible = False
        txtPropertyChanges.Visible = False
        lblLandOwnerChanges.Visible = False
        txtLandOwnerChanges.Visible = False
        lblStandChanges.Visible = False
        txtStandChanges.Visible = False
        lblPlotChanges.Visible = False
        txtPlotChanges.Visible = False
        lblTreeChanges.Visible = False
        txtTreeChanges.Visible = False
        lblLocation.Visible = False
        txtLocation.Visible = False
    End Sub
    ''' <summary>
    ''' Runs for both Select Folder and Reset, so it clears the previous change texts before asking
    ''' for a folder again.
    ''' </summary>
    Private Sub SelectFolder()
        itmReset.Visible = True
        itmSelectFolder.Visible = False
        itmSynchronize.Visible = True
        lblProposedChanges.Visible = True
        lblLocation.Visible = True
        txtLocation.Visible = True
        lblPropertyChanges.Visible = True
        txtPropertyChanges.Visible = True
        lblLandOwnerChanges.Visible = True
        txtLandOwnerChanges.Visible = True
        lblStandChanges.Visible = True
        txtStandChanges.Visible = True
        lblPlotChanges.Visible = True
        txtPlotChanges.Visible = True
        lblTreeChanges.Visible = True
        txtTreeChanges.Visible = True
        txtPropertyChanges.Text = ""
        txtLandOwnerChanges.Text = ""
        txtStandChanges.Text = ""
        txtPlotChanges.Text = ""
        txtTreeChanges.Text = ""

        '*** retrieve folder from user and check validity
        Dim bCheck As Boolean
        bCheck = False
        Dim bLoop As Boolean
        bLoop = True
        lblInstructions.Text = "Synchronization is performed on the entries within the landowners, properties, stands, plots, and trees tables.  The records between the ForestStats system selected in the folder and this currently running ForestStats system will be the same upon completion.  If synchronization is not wanted, please close the screen." & ControlChars.CrLf & ControlChars.CrLf & "If the folder is an exported XML file from ForestStats (or the earlier version ForeSTats), the XML entries will update the currently running ForestStats system."

        ' The first pass skips the prompt, and each later pass follows a failed FolderCheck;
        ' answering No leaves the loop with bCheck still False.
        Do
            If bLoop = True Then
                bLoop = False
            Else
                Dim sPrompt As String
                sPrompt = "Folder did not contain functioning ForestStats" & ControlChars.CrLf & ControlChars.CrLf & "system of the same version." & ControlChars.CrLf & ControlChars.CrLf & "If it is valid, it must have its Surveyor's " & ControlChars.CrLf & "information setup.  Please execute the program " & ControlChars.CrLf & "on the remote system to setup the surveyor." & ControlChars.CrLf & ControlChars.CrLf & "Do you wish to select another remote system?"

                Select Case MsgBox(sPrompt, MsgBoxStyle.YesNo, "Remote ForestStats System")
                    Case MsgBoxResult.No
                        Exit Do
                End Select
            End If
            FolderBrowse()
            bCheck = FolderCheck()
        Loop While bCheck = False
        ' bCheck is False here only when the user declined to pick another folder, so the form
        ' closes.
        If bCheck = False Then CallCloseForm()
    End Sub
    Private Sub FolderBrowse()
        ' Any error from the dialog is shown as its number and description, then the sub returns
        ' with txtLocation unchanged.
        On Error GoTo Err_Handler

100:
        fldrBrowse.ShowNewFolderButton = False

200:
        ' On Cancel, txtLocation keeps its previous text, which FolderCheck then tests again.
        If fldrBrowse.ShowDialog = DialogResult.OK Then
            txtLocation.Text = fldrBrowse.SelectedPath
        End If

999:
        Exit Sub
Err_Handler:
        MsgBox(Str(Err.Number) & ": " & Err.Description)

    End Sub

    ''' <summary>
    ''' Tries ForestStats.db, then ForestStats.xml, then ForeStats.xml inside the folder named by
    ''' txtLocation, and stops at the first one that exists. On success, txtLocation becomes that
    ''' file's full path, so C:\Data becomes C:\Data\ForestStats.db. A blank location returns False.
    ''' </summary>
    Private Function FolderCheck() As Boolean
        Dim bCheck As Boolean
        Dim iSlash As Integer
        Dim oIO As New MainIO
        bCheck = False

        '*** check folder name for validity 
        Dim sFileName As String
        Dim sFolderName As String = txtLocation.Text
        iSlash = InStrRev(sFolderName, "/")
        If iSlash = 0 Then
            iSlash = InStrRev(sFolderName, "\")
        End If
        If iSlash > 0 Then
            sFolderName = Mid(sFolderName, iSlash + 1)
        End If
        '*** check ForestStats.db in folder for existence
        sFileName = txtLocation.Text & "\ForestStats.db"
        If Len(Trim(txtLocation.Text)) > 0 And File.Exists(sFileName) = True Then
            bCheck = True
            txtLocation.Text = sFileName
        Else
            '*** check ForestStats.xml in folder for existence
            sFileName = txtLocation.Text & "\ForestStats.xml"
            If Len(Trim(txtLocation.Text)) > 0 And File.Exists(sFileName) = True Then
                bCheck = True
                txtLocation.Text = sFileName
            Else
                '*** check ForeStats.xml in folder for existence
                sFileName = txtLocation.Text & "\ForeStats.xml"
                If Len(Trim(txtLocation.Text)) > 0 And File.Exists(sFileName) = True Then
                    bCheck = True
                    txtLocation.Text = sFileName
                End If
            End If
        End If

        FolderCheck = bCheck
    End Function

    Private Sub CallCloseForm()
        Me.Close()
    End Sub

    Private Sub itmSynchronize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmSynchronize.Click
        Dim sl As New SortedList
        ' The branch depends only on the path text: a location containing ".xml" in any letter
        ' case goes to ImportXML, and anything else, such as a .db path, goes to Synchronize.
        If InStr(txtLocation.Text, ".xml", CompareMethod.Text) > 0 Then
            sl = oIO.ImportXML(txtLocation.Text)
        Else
            sl = oIO.Synchronize(txtLocation.Text)
        End If

        ' A missing result, or one with fewer than five entries, counts as a failure and leaves
        ' the change boxes untouched. Otherwise the keys LandOwner, Property, Stand, Plot and Tree
        ' fill the matching boxes.
        If sl Is Nothing Then
            MsgBox("Error with Synchronization", MsgBoxStyle.OkOnly, "Synchronize")
            Exit Sub
        ElseIf sl.Count < 5 Then
            MsgBox("Error with Synchronization", MsgBoxStyle.OkOnly, "Synchronize")
            Exit Sub
        Else
            txtLandOwnerChanges.Text = CStr(sl.Item("LandOwner"))
            txtPropertyChanges.Text = CStr(sl.Item("Property"))
            txtStandChanges.Text = CStr(sl.Item("Stand"))
            txtPlotChanges.Text = CStr(sl.Item("Plot"))
            txtTreeChanges.Text = CStr(sl.Item("Tree"))
            MsgBox("Synchronization Completed", MsgBoxStyle.OkOnly, "Synchronize")
        End If
    End Sub

    Private Sub itmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmClose.Click
        CallCloseForm()
    End Sub

    ''' <summary>
    ''' Reset goes through the same folder selection path as Select Folder.
    ''' </summary>
    Private Sub itmReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmReset.Click
        SelectFolder()
    End Sub

    Private Sub itmSelectFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmSelectFolder.Click
        SelectFolder()
    End Sub

End Class
