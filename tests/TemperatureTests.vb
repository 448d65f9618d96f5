
''' <summary>Jobs 8 and 9: temperature data exported to Excel, imported from Excel, removed.</summary>
Public Class TemperatureTests

    ''' <summary>A workbook with a sheet per area: two days of hourly rows, DBT with a decimal.</summary>
    Public Shared Function MakeWorkbook(ByVal areas() As String, Optional ByVal header() As String = Nothing) As String
        Dim file As String = Path.Combine(currentdir, "areas.xls")
        Dim book As New HSSFWorkbook
        For a As Integer = 0 To areas.Length - 1
            Dim sheet = book.CreateSheet(areas(a))
            Dim titles() As String = If(header, {"Month", "Day", "Hour", "DBT (C)"})
            Dim head = sheet.CreateRow(0)
            For c As Integer = 0 To titles.Length - 1
                head.CreateCell(c).SetCellValue(titles(c))
            Next
            For r As Integer = 1 To 48
                Dim row = sheet.CreateRow(r)
                row.CreateCell(0).SetCellValue(7)
                row.CreateCell(1).SetCellValue(1 + (r - 1) \ 24)
                row.CreateCell(2).SetCellValue(1 + (r - 1) Mod 24)
                row.CreateCell(3).SetCellValue(20 + a * 5 + r / 4 + 0.3)
            Next
        Next
        Using stream As New FileStream(file, FileMode.Create)
            book.Write(stream)
        End Using
        Return file
    End Function

    Private Shared Function Import(ByVal f As Form5, ByVal country As String, ByVal area As String) As Object(,)
        f.ComboBox1.Text = country
        f.ComboBox2.Text = area
        f.Button3.PerformClick()
        Return datareadarray
    End Function

    <Fact>
    Public Sub Import_TwoAreasOfANewCountry_ThenExportPattern3_ReadsBackEqual()
        Workspace.Open()
        filename_xsl_for_import = MakeWorkbook({"Osaka", "Sapporo"})
        Using robot As New Robot
            Dim f As New Form5
            f.Show()
            Dim osaka As Object(,) = Import(f, "Japan", "Osaka")
            Import(f, "Japan", "Sapporo")
            Assert.Equal({"New Country 'Japan' and Area 'Osaka' Have Been Imported!!", "New Area 'Sapporo' Has Been Imported into 'Japan'!!"}, robot.Messages)
            Assert.Equal({"Japan"}, f.ComboBox1.Items.Cast(Of String).ToArray())
            Assert.Equal({"Osaka", "Sapporo"}, f.ComboBox2.Items.Cast(Of String).ToArray())
            Assert.Contains("<Country Name=""Japan"" />", File.ReadAllText(nameofcountry_xmlfile))
            f.Close()
            Assert.False(form5openflag)

            Dim ctry As New countrytemperature
            exported_xsl_file = Path.Combine(currentdir, "export.xls")
            sameexlfileflag = False
            previouscitysheet = ""
            selectedcountry = "Japan"
            selectedcity = "Osaka"
            ctry.exportdata_byexl(3, "Japan", "Osaka")
            Assert.Equal(0, ctry.xcelsheetred(exported_xsl_file, "Osaka"))
            Assert.Equal(2, ctry.xcelsheetred(exported_xsl_file, "Sapporo"))
            For r As Integer = 1 To 48
                For c As Integer = 1 To 4
                    Assert.Equal(Math.Round(CDbl(osaka(r, c)), 1), Math.Round(CDbl(datareadarray(r, c)), 1))
                Next
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Export_EveryPattern_WritesTheSheetsOfTheClimateFile_AndAddsToTheLastWorkbook()
        Workspace.Open()
        Dim ctry As New countrytemperature
        ctry.xcelsheetred(MakeWorkbook({"Osaka", "Sapporo"}), "Osaka")
        arrayList_country.Clear()
        ctry.xmlimport("Japan", "Osaka", False, capitalofcountrytemp_xmlfile & "J.xml")
        arrayList_country.Add("Japan")
        ctry.xcelsheetred(Path.Combine(currentdir, "areas.xls"), "Sapporo")
        ctry.xmlimport("Japan", "Sapporo", False, capitalofcountrytemp_xmlfile & "J.xml")
        selectedcountry = "Japan"
        selectedcity = "Sapporo"

        Dim sheets = Function(pattern As Integer, add As Boolean) As String
                         If Not add Then
                             exported_xsl_file = Path.Combine(currentdir, "p" & pattern & ".xls")
                             previouscitysheet = ""
                         End If
                         sameexlfileflag = add
                         ctry.exportdata_byexl(pattern, "Japan", selectedcity)
                         Using stream As New FileStream(exported_xsl_file, FileMode.Open)
                             Dim book As New HSSFWorkbook(stream)
                             Return String.Join(",", Enumerable.Range(0, book.NumberOfSheets).Select(Function(i) book.GetSheetAt(i).SheetName & ":" & book.GetSheetAt(i).LastRowNum))
                         End Using
                     End Function
        Dim hours As Integer = If(Date.IsLeapYear(Now.Year), 8784, 8760)
        Assert.Equal("City:" & hours, sheets(0, False))
        Assert.Equal("Osaka:48,Sapporo:48", sheets(1, False))
        Assert.Equal("Osaka:48,Sapporo:48", sheets(2, False))
        Assert.Equal("Sapporo:48", sheets(3, False))
        selectedcity = "Osaka"
        Assert.Equal("Sapporo:48,Osaka:48", sheets(3, True))
    End Sub

    <Fact>
    Public Sub Xmlimport_ReplacesRecords_RemovesAreasAndCountries_AndRefusesUnknownOnes()
        Workspace.Open()
        Dim ctry As New countrytemperature
        Dim file As String = capitalofcountrytemp_xmlfile & "J.xml"
        ctry.xcelsheetred(MakeWorkbook({"Osaka", "Sapporo"}), "Osaka")
        arrayList_country.Clear()
        Assert.Equal(1, ctry.xmlimport("Japan", "Osaka", False, file))
        arrayList_country.Add("Japan")
        Assert.Equal(2, ctry.xmlimport("Japan", "Sapporo", False, file))

        ctry.xcelsheetred(Path.Combine(currentdir, "areas.xls"), "Sapporo")
        Assert.Equal(3, ctry.xmlimport("Japan", "Osaka", False, file))
        ctry.city_pickup("Japan")
        Assert.Equal({"Osaka", "Sapporo"}, arrayList_city.Cast(Of String).ToArray())
        ctry.alltem_analysis("Japan", "Osaka", -30, 50)
        Assert.Equal(48, temparray_ch.Sum())
        Assert.Equal(0, temparray_ch.Take(25 - -30).Sum())

        Assert.Equal(51, ctry.xmlimport("Japan", "Kyoto", True, file))
        Assert.Equal(5, ctry.xmlimport("Japan", "Osaka", True, file))
        ctry.city_pickup("Japan")
        Assert.Equal({"Sapporo"}, arrayList_city.Cast(Of String).ToArray())
        Assert.Equal(41, ctry.xmlimport("Jamaica", "", True, file))
        Assert.Equal(4, ctry.xmlimport("Japan", "", True, file))
        Assert.DoesNotContain("Japan", IO.File.ReadAllText(file))
    End Sub

    <Fact>
    Public Sub Xcelsheetred_RefusesAMissingWorkbookOrSheet_AndAHeaderNotAToD()
        Workspace.Open()
        Dim ctry As New countrytemperature
        Dim file As String = MakeWorkbook({"Osaka"})
        Assert.Equal(2, ctry.xcelsheetred(file, "Tokyo"))
        Assert.Equal(2, ctry.xcelsheetred(Path.Combine(currentdir, "none.xls"), "Osaka"))
        Assert.Equal(0, ctry.xcelsheetred(file, "Osaka"))
        Assert.Equal(48 * 4, datareadarray.Length)
        file = MakeWorkbook({"Osaka"}, {"Month", "Day", "Hour", "DBT (C)", "Note"})
        Assert.Equal(3, ctry.xcelsheetred(file, "Osaka"))
    End Sub

End Class
