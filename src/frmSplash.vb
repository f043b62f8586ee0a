''' <summary>
''' Shows the splash until its timer ticks or a key is pressed, then hides it and opens the main
''' form if MainIO reports an EULA acceptance date later than 1 January 1900, or the EULA form
''' otherwise.
''' </summary>
Public Class frmSplash
    Private Sub tmrSplash_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrSplash.Tick
        ExpireTimer()
    End Sub

    Private Sub ExpireTimer()
        ' Stopping the timer first keeps further ticks from opening another form.
        tmrSplash.Enabled = False
        Dim MainIO As New MainIO
        If MainIO.EULAAccepted > #1/1/1900# Then
            CallMainForm()
        Else
            CallEULAForm()
        End If
    End Sub

    Private Sub CallMainForm()
        Dim MainForm As New frmMain
        Me.Hide()
        MainForm.Show()
    End Sub

    Private Sub CallEULAForm()
        Dim EULAForm As New frmEULA
        Me.Hide()
        EULAForm.Show()

    End Sub

    Private Sub frmSplash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo Problem
        tmrSplash.Enabled = True
        Exit Sub
Problem:

Finished:
    End Sub

    Private Sub frmSplash_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ExpireTimer()
    End Sub
End Class
