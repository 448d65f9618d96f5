''' <summary>
''' Small modeless dialog shown while an Excel report is written.
''' </summary>
Public Class Dialog1

    Public Sub sendreport()
        Label1.Text = "Creating the Excel report file. Please wait..."
    End Sub

End Class
