Namespace My
    ' The start: Form1 is the main window, and closing it ends the program.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.custom_dorvito.Form1
        End Sub
    End Class
End Namespace
