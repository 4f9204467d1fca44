Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.MemCheck.MemCheck
        End Sub
    End Class
End Namespace
