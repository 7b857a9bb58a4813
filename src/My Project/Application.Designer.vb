Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.NovellEngineX.EnginerForm
        End Sub
    End Class
End Namespace
