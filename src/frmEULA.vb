' Shows a disclaimer and records whether the user accepts it, using the shared oIO object both to
' read any earlier acceptance and to store a new one. On load, Reset chooses between the
' Accept/Decline buttons and a plain close item, depending on whether an acceptance date is on
' record. Accepting opens the main form only when oIO reports a date back; Decline ends the
' program.
Option Strict On
Option Explicit On

Public Class frmEULA

    ''' <summary>
    ''' Shared by Reset and btnAccept_Click, so the acceptance is both read and written through this
    ''' one instance.
    ''' </summary>
    Dim oIO As New MainIO

    Private Sub frmEULA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Reset()
    End Sub

    Private Sub Reset()
        Dim nDateTime As DateTime

        nDateTime = oIO.EULAAccepted

        ' Only a date after 1 Jan 1900 counts as accepted; a value such as 1/1/0001 falls through
        ' and shows the Accept and Decline buttons.
        If nDateTime > #1/1/1900# Then
            btnAccept.Visible = False
            btnDecline.Visible = False
            itmClose.Visible = True
        Else
            btnAccept.Visible = True
            btnDecline.Visible = True
            itmClose.Visible = False
        End If

        ' Each paragraph is separated by a blank line made from two vbCrLf pairs.
        txtEULA.Text = "While ObvoDor make every effort to deliver high quality products, we do not guarantee that our products are free from defects. Our software is provided 'as is,' and you use the software at your own risk." & _
                       vbCrLf & vbCrLf & _
                       "We make no warranties as to performance, merchantability, fitness for a particular purpose, or any other warranties whether expressed or implied." & _
                       vbCrLf & vbCrLf & _
                       "No oral or written communication from or information provided by ObvoDor shall create a warranty." & _
                       vbCrLf & vbCrLf & _
                       "Under no circumstances shall ObvoDor be liable for direct, indirect, special, incidental, or consequential damages resulting from the use, misuse, or inability to use this software, even if ObvoDor has been advised of the possibility of such damages." & _
                       vbCrLf & vbCrLf & _
                       "These exclusions and limitations may not apply in all jurisdictions. You may have additional rights and some of these limitations may not apply to you."
    End Sub

    ''' <summary>
    ''' This form is hidden rather than closed, so its instance stays alive while the new main form
    ''' runs.
    ''' </summary>
    Private Sub CallMainForm()

        ' If selection is good we return to the Main Form
        Dim Main As New frmMain

        ' Now lets hide the message form and show the main form
        Me.Hide()
        Main.Show()

    End Sub

    Private Sub CallCloseForm()
        Me.Close()
    End Sub

    ''' <summary>
    ''' The End statement stops the whole process at once, without running form closing events.
    ''' </summary>
    Private Sub btnDecline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDecline.Click
        End
    End Sub

    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        Dim sLoad As String
        sLoad = oIO.EULAAccept
        ' A result that parses as a date means the acceptance was stored; any other text is
        ' treated as an error message for the user.
        If IsDate(sLoad) Then
            CallMainForm()
        Else
            MsgBox(sLoad, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Change Notification")
        End If
    End Sub

    Private Sub itmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmClose.Click
        CallCloseForm()
    End Sub
End Class
