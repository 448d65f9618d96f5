''' <summary>
''' Initial setting: electricity price, CO2 factor, currency and temperature unit, kept in the
''' settings row of the project history file.
''' </summary>
Public Class Form8

    Private Sub Form8_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = electricfee.ToString
        TextBox2.Text = co2kg.ToString
        TextBox3.Text = currency
        RadioButton1.Checked = tempunitceliusflag
        RadioButton2.Checked = Not tempunitceliusflag
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If Not IsNumeric(TextBox1.Text) Or Not IsNumeric(TextBox2.Text) Then
            MsgBox("Please Input Numbers for the Electricity Price and the CO2 Factor!!")
            Exit Sub
        End If

        electricfee = TextBox1.Text
        co2kg = TextBox2.Text
        currency = TextBox3.Text.Trim()
        tempunitceliusflag = RadioButton1.Checked

        ' Written with the current column widths, as the exit button does.
        Dim n As New projectinformation
        If n.pjbasicparameterwrite(New ArrayList({w0, w1, w2, w3, w4, w5, w6, w7, w8, w9, w10})) = -1 Then
            MsgBox("Projecthistoryfile Writing  Error! Please Check " + projecthistoryfile + "!!" + vbCrLf)
        End If
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub

End Class
