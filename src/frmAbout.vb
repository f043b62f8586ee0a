' Shows an about box that fills its version and updated labels from the first row MainIO returns,
' and opens web pages from the logo and buttons. The MainIO field's connection is closed when the
' form closes, so that field can only be used before Closing runs.
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class frmAbout
    Inherits System.Windows.Forms.Form
    Private oIo As New MainIO
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Uses its own MainIO instance rather than the field. VersionRead must return at least one
    ''' row, because Rows.Item(0) throws on an empty table.
    ''' </summary>
    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oIO As New MainIO
        Dim dt As New DataTable
        Dim dtRow As DataRow
        dt = oIO.VersionRead()
        dtRow = dt.Rows.Item(0)
        lblVersion.Text = "Version " & dtRow.Item("Version")
        lblUpdated.Text = "Updated " & dtRow.Item("Updated")
    End Sub
    Private Sub itmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmClose.Click
        Me.Close()
    End Sub


    Private Sub lblMsg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMsg.Click
        Dim sMsg As String = "Everyone brings out the choice wine " & vbCrLf & _
          "first and then the cheaper wine after " & vbCrLf & _
          "the guests have had too much to drink; " & vbCrLf & _
          "but you have saved the best till now."
        MsgBox(sMsg, , "John 2:10")
    End Sub

    Private Sub pctLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctLogo.Click
        ' Starts a separate browser process, then minimizes the about box so the page can be seen;
        ' the form itself stays open.
        System.Diagnostics.Process.Start("IExplore.exe", "http://www.vendor.example/")
        Me.WindowState = FormWindowState.Minimized

    End Sub

    Private Sub frmAbout_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Runs on every way the form closes, including itmClose, so the field's connection ends
        ' with the form.
        Call oIo.CloseConnection()
    End Sub

    Private Sub btnContactUs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContactUs.Click
        Dim browser As New System.Windows.Forms.WebBrowser
        ' True opens the page in a new browser window; the control is never added to a form, so
        ' it is disposed once the window is asked for.
        browser.Navigate("http://www.vendor.example/ContactUs.aspx", True)
        browser.Show()
        browser.Dispose()
    End Sub

    Private Sub btnWebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWebsite.Click
        Dim browser As New System.Windows.Forms.WebBrowser
        ' Uses the same pattern as the contact button: True asks for a new window, so the hidden
        ' control can be disposed right after.
        browser.Navigate("http://www.vendor.example", True)
        browser.Show()
        browser.Dispose()
    End Sub
End Class
