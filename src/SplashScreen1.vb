Public NotInheritable Class SplashScreen1

    ''' <summary>
    ''' Form1 shows the splash, refreshes it and then holds the UI thread, so the refresh also sends
    ''' the painted window out to the screen.
    ''' </summary>
    Public Overrides Sub Refresh()
        MyBase.Refresh()
        Application.DoEvents()
    End Sub

End Class
