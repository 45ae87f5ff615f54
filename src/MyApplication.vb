Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' The application framework calls this at startup to set the main form.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            ' Global makes Resynchro resolve from the root namespace, not within My.
            Me.MainForm = Global.Resynchro.Main
        End Sub
    End Class
End Namespace
