''' <summary>
''' The agreement shown on a start without config\agreement.ex. Form1 reads agreementflag and
''' agreementdisplayflag after it closes.
''' </summary>
Public Class Dialog2

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        agreementflag = True
        agreementdisplayflag = CheckBox1.Checked
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        agreementflag = False
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
