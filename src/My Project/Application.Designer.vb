Namespace My

    ' The start: the application framework shows Form1 as the main form.
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.MapAPI.Form1
        End Sub
    End Class
End Namespace
