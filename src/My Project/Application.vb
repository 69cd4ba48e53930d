Namespace My
    ' The application framework starts the program with FormMain as its main window.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Mentori.FormMain
        End Sub
    End Class
End Namespace
