Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.SYS_UPDATE.SYS_UPDATE
        End Sub
    End Class
End Namespace
