Namespace My

    ''' <summary>
    ''' The start of the program: the application framework opens frmSplash as the main form.
    ''' </summary>
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ForestStats.frmSplash
        End Sub

    End Class

End Namespace
