Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.CybeTro.Form1
        End Sub
    End Class
End Namespace
