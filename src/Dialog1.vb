''' <summary>
''' Small modeless dialog shown while an Excel report is written.
''' </summary>
Public Class Dialog1

    Public Sub sendreport()
        Label1.Text = "Creating the Excel report file. Please wait..."
    End Sub

    ''' <summary>
    ''' The caller refreshes the dialog and then holds the UI thread while the report is written, so
    ''' the refresh also sends the painted window out to the screen.
    ''' </summary>
    Public Overrides Sub Refresh()
        MyBase.Refresh()
        Application.DoEvents()
    End Sub

End Class
