''' <summary>
''' Exports temperature data to an Excel workbook through countrytemperature.exportdata_byexl.
''' </summary>
Public Class Form4

    Dim ctry As New countrytemperature

    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ctry.country_pickup()
        ComboBox2.Items.Clear()
        For Each c As String In arrayList_country
            ComboBox2.Items.Add(c)
        Next
        If ComboBox2.Items.Count > 0 Then ComboBox2.SelectedIndex = 0
        ComboBox1.SelectedIndex = 0
        Offeradd()
    End Sub

    ''' <summary>Adding to the last workbook needs one written in this session, and a pattern that
    ''' adds sheets: pattern 0 writes a workbook of its own.</summary>
    Private Sub Offeradd()
        CheckBox1.Enabled = previous_exported_xls_file <> "" AndAlso ComboBox1.SelectedIndex > 0
        If Not CheckBox1.Enabled Then CheckBox1.Checked = False
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Offeradd()
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ctry.city_pickup(ComboBox2.Text)
        ComboBox3.Items.Clear()
        For Each c As String In arrayList_city
            ComboBox3.Items.Add(c)
        Next
        If ComboBox3.Items.Count > 0 Then ComboBox3.SelectedIndex = 0
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim pattern As Integer = ComboBox1.SelectedIndex

        If pattern > 0 AndAlso ComboBox2.Text = "" Then
            MsgBox("Please Select a Country!!")
            Exit Sub
        End If
        If pattern = 3 AndAlso ComboBox3.Text = "" Then
            MsgBox("Please Select an Area!!")
            Exit Sub
        End If

        If CheckBox1.Checked Then
            ' New sheets follow the last sheet written, in the workbook written last.
            sameexlfileflag = True
            exported_xls_file = previous_exported_xls_file
        Else
            SaveFileDialog1.Filter = "xls(*.xls)|*.xls|all files(*.*)|*.*"
            SaveFileDialog1.DefaultExt = "xls"
            If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
            sameexlfileflag = False
            exported_xls_file = SaveFileDialog1.FileName
            previouscitysheet = ""
        End If

        selectedcountry = ComboBox2.Text
        selectedcity = ComboBox3.Text
        executecount = 0
        Me.Cursor = Cursors.WaitCursor
        ctry.exportdata_byexl(pattern, selectedcountry, selectedcity)
        Me.Cursor = Cursors.Default

        ' The export sets executecount to -1 when it could not open the workbook or the data file,
        ' or save the workbook.
        If executecount <> -1 Then
            previous_exported_xls_file = exported_xls_file
            Offeradd()
            MsgBox("Export of Temperature Data Has Been Completed!!" + vbCrLf + exported_xls_file)
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class
