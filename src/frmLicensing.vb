' A read-only licensing view that shows the disclaimer text and the installation date taken from
' oIO.LicenseInfo. A menu item opens the product web site and minimizes the form, and another menu
' item closes the form.
Option Strict On
Option Explicit On

Public Class frmLicensing
    Dim oIO As New MainIO

    Private Sub frmLicensing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Reset()
    End Sub

    Private Sub Reset()
        txtEULA.Text = "While ObvoDor make every effort to deliver high quality products, we do not guarantee that our products are free from defects. Our software is provided 'as is,' and you use the software at your own risk." & _
                       vbCrLf & vbCrLf & _
                       "We make no warranties as to performance, merchantability, fitness for a particular purpose, or any other warranties whether expressed or implied." & _
                       vbCrLf & vbCrLf & _
                       "No oral or written communication from or information provided by ObvoDor shall create a warranty." & _
                       vbCrLf & vbCrLf & _
                       "Under no circumstances shall ObvoDor be liable for direct, indirect, special, incidental, or consequential damages resulting from the use, misuse, or inability to use this software, even if ObvoDor has been advised of the possibility of such damages." & _
                       vbCrLf & vbCrLf & _
                       "These exclusions and limitations may not apply in all jurisdictions. You may have additional rights and some of these limitations may not apply to you."
        ' Clearing the selection and putting the caret at the start keeps the text from showing
        ' highlighted, with its top in view.
        txtEULA.SelectionLength = 0
        txtEULA.SelectionStart = 0

        Dim l As New SortedList
        l = oIO.LicenseInfo
        ' SortedList returns Nothing for a missing "InstallDate" key, which leaves the box empty
        ' instead of raising an error.
        txtInstallationDate.Text = CType(l("InstallDate"), String)
    End Sub

    Private Sub CallCloseForm()
        Me.Close()
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click

        ' Starts the IExplore.exe process with the site address as its argument, then minimizes
        ' this form so the browser stays in front.
        Process.Start("IExplore.exe", "http://www.obvodor.biz/")
        Me.WindowState = FormWindowState.Minimized

    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        CallCloseForm()
    End Sub
End Class
