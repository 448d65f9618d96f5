''' <summary>
''' Imports an area's hourly temperatures from an Excel sheet into the climate files, or removes an
''' area or a country, through countrytemperature.xcelsheetred and xmlimport. It works on the
''' config files, or on an XML file of the same layout that the user opens (form5openflag).
''' </summary>
Public Class Form5

    ''' <summary>
    ''' Its pickups fill the shared arrayList_country and arrayList_city that the combo boxes copy.
    ''' Its import and removal work on the file that Rwxmlfile names.
    ''' </summary>
    Dim ctry As New countrytemperature

    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each opening starts on the config files, whatever file an earlier opening used.
        form5openflag = False
        TextBox1.Text = "config"
        ' Import reads the workbook chosen last, in this opening or an earlier one.
        TextBox2.Text = filename_xls_for_import
        Refreshlist()
    End Sub

    Private Sub Form5_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' The other forms read the config files.
        form5openflag = False
    End Sub

    ''' <summary>Reads the country list again, as xmlimport decides from it whether a country exists.</summary>
    Private Sub Refreshlist()
        ' The typed country is kept and put back after the items are refilled, so a reload does
        ' not lose it.
        Dim country As String = ComboBox1.Text
        ctry.country_pickup()
        ComboBox1.Items.Clear()
        For Each c As String In arrayList_country
            ComboBox1.Items.Add(c)
        Next
        ComboBox1.Text = country
        Refreshcity()
    End Sub

    Private Sub Refreshcity()
        Dim area As String = ComboBox2.Text
        ComboBox2.Items.Clear()
        ' A country that is not listed leaves the area list empty, since there are no areas to
        ' pick up.
        If arrayList_country.Contains(ComboBox1.Text) Then
            ctry.city_pickup(ComboBox1.Text)
            For Each c As String In arrayList_city
                ComboBox2.Items.Add(c)
            Next
        End If
        ComboBox2.Text = area
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Refreshcity()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        OpenFileDialog1.Filter = "xml(*.xml)|*.xml|all files(*.*)|*.*"
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then
            Exit Sub
        End If
        filename_xml_for_RW = OpenFileDialog1.FileName
        ' From here on, Rwxmlfile returns this file and imports skip the config country list.
        form5openflag = True
        TextBox1.Text = filename_xml_for_RW
        Refreshlist()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        OpenFileDialog2.Filter = "xls(*.xls)|*.xls|all files(*.*)|*.*"
        If OpenFileDialog2.ShowDialog() <> DialogResult.OK Then
            Exit Sub
        End If
        filename_xls_for_import = OpenFileDialog2.FileName
        TextBox2.Text = filename_xls_for_import
    End Sub

    ''' <summary>The country's letter file in config, or the XML file opened here.</summary>
    Private Function Rwxmlfile(ByVal country As String) As String
        ' For example, "France" gives capitalofcountrytemp_xmlfile followed by "F.xml", so
        ' countries with the same first letter share one file.
        If form5openflag Then
            Return filename_xml_for_RW
        End If
        Return capitalofcountrytemp_xmlfile & Strings.Left(country.Trim, 1) & ".xml"
    End Function

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim country As String = ComboBox1.Text.Trim()
        Dim area As String = ComboBox2.Text.Trim()

        ' All three values are needed: the workbook to read, and the country and area that the
        ' records are stored under.
        If filename_xls_for_import = "" Or country = "" Or area = "" Then
            MsgBox("Please Select the Workbook, the Country and the Area!!")
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        ' xcelsheetred returns 2 when the workbook or sheet is missing and 3 when the header is
        ' wrong. Any other value goes on to the import.
        Dim result As Integer = ctry.xcelsheetred(filename_xls_for_import, area)
        Me.Cursor = Cursors.Default
        If result = 2 Then
            MsgBox("No Workbook or No Sheet Named '" + area + "' in " + filename_xls_for_import + "!!")
            Exit Sub
        ElseIf result = 3 Then
            MsgBox("The Sheet '" + area + "' Must Have Month, Day, Hour and DBT (C) in A1 to D1!!")
            Exit Sub
        End If

        ' The country list is read again just before xmlimport, which decides from it whether the
        ' country is new.
        ctry.country_pickup()
        Me.Cursor = Cursors.WaitCursor
        ' False asks for an import. It returns 1 for a new country, 2 for a new area and 3 for
        ' replaced records.
        result = ctry.xmlimport(country, area, False, Rwxmlfile(country))
        Me.Cursor = Cursors.Default
        Select Case result
            Case 1
                ' Only the config files have the country list, so an opened XML file leaves it
                ' unchanged.
                If Not form5openflag Then
                    Keepcountrylist(country, True)
                End If
                MsgBox("New Country '" + country + "' and Area '" + area + "' Have Been Imported!!")
            Case 2
                MsgBox("New Area '" + area + "' Has Been Imported into '" + country + "'!!")
            Case 3
                MsgBox("The Records of Area '" + area + "' Have Been Replaced!!")
        End Select
        Refreshlist()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' An empty area would remove the whole country.
        If ComboBox2.Text.Trim() = "" Then
            MsgBox("Please Select the Area!!")
            Exit Sub
        End If
        ' The area name is trimmed the same way as the name stored on import.
        Remove(ComboBox2.Text.Trim())
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' An empty area asks Remove to remove the whole country.
        Remove("")
    End Sub

    ''' <summary>Removes the area, or with area "" the whole country.</summary>
    Private Sub Remove(ByVal area As String)
        Dim country As String = ComboBox1.Text.Trim()
        If country = "" Then
            MsgBox("Please Select the Country!!")
            Exit Sub
        End If

        ctry.country_pickup()
        ' True asks for a removal. It returns 4 or 5 when a country or area was removed, and 41 or
        ' 51 when it was not found.
        Select Case ctry.xmlimport(country, area, True, Rwxmlfile(country))
            Case 4
                If Not form5openflag Then
                    Keepcountrylist(country, False)
                End If
                ' The removed name is cleared, so Refreshlist does not put it back into the box.
                ComboBox1.Text = ""
                MsgBox("Country '" + country + "' Has Been Removed!!")
            Case 41
                MsgBox("Country '" + country + "' Is Not Listed!!")
            Case 5
                ComboBox2.Text = ""
                MsgBox("Area '" + area + "' Has Been Removed from '" + country + "'!!")
            Case 51
                MsgBox("Area '" + area + "' Is Not Found in '" + country + "'!!")
        End Select
        Refreshlist()
    End Sub

    ''' <summary>Adds the country to config\nameofcountry.xml, or takes it out.</summary>
    Private Sub Keepcountrylist(ByVal country As String, ByVal add As Boolean)
        ' The file is loaded, changed and saved as a whole. An added country goes at the end of
        ' the root element.
        Dim doc As New Xml.XmlDocument
        doc.Load(nameofcountry_xmlfile)
        If add Then
            Dim node As Xml.XmlElement = doc.CreateElement("Country")
            node.SetAttribute("Name", country)
            doc.DocumentElement.AppendChild(node)
        Else
            Dim nodes As Xml.XmlNodeList = doc.DocumentElement.ChildNodes
            ' The loop walks backwards so a removal does not shift the nodes still to be checked.
            ' The TypeOf test skips comments and text, and every element with this name is
            ' removed.
            For i As Integer = nodes.Count - 1 To 0 Step -1
                If TypeOf nodes(i) Is Xml.XmlElement AndAlso CType(nodes(i), Xml.XmlElement).GetAttribute("Name") = country Then
                    doc.DocumentElement.RemoveChild(nodes(i))
                End If
            Next
        End If
        doc.Save(nameofcountry_xmlfile)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Me.Close()
    End Sub

End Class
