
''' <summary>Jobs 8 and 9: temperature data exported to Excel, imported from Excel, removed.</summary>
Public Class TemperatureTests

    ''' <summary>A workbook with a sheet per area: two days of hourly rows, DBT with a decimal.</summary>
    Public Shared Function MakeWorkbook(ByVal areas() As String, Optional ByVal header() As String = Nothing) As String
        ' Every call writes areas.xls in currentdir, replacing any earlier one. The export test
        ' reopens this fixed path to read its second sheet.
        Dim file As String = Path.Combine(currentdir, "areas.xls")
        Dim book As New HSSFWorkbook
        For a As Integer = 0 To areas.Length - 1
            Dim sheet = book.CreateSheet(areas(a))
            ' The five-column header passed by the last test is how a header other than A to D is
            ' produced.
            Dim titles() As String = If(header, {"Month", "Day", "Hour", "DBT (C)"})
            Dim head = sheet.CreateRow(0)
            For c As Integer = 0 To titles.Length - 1
                head.CreateCell(c).SetCellValue(titles(c))
            Next
            For r As Integer = 1 To 48
                Dim row = sheet.CreateRow(r)
                row.CreateCell(0).SetCellValue(7)
                ' Rows 1 to 24 are day 1 and rows 25 to 48 are day 2; for r = 25, the day is 1 +
                ' 24 \ 24 = 2 and the hour is 1 + 24 Mod 24 = 1.
                row.CreateCell(1).SetCellValue(1 + (r - 1) \ 24)
                row.CreateCell(2).SetCellValue(1 + (r - 1) Mod 24)
                ' r / 4 is floating division, and each later sheet is 5 degrees warmer. For
                ' example a = 0, r = 1 gives 20.55, and a = 1, r = 48 gives 37.3.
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
        ' The import is read back through the global datareadarray, which the caller keeps for
        ' comparison.
        Return datareadarray
    End Function

    <Fact>
    Public Sub Import_TwoAreasOfANewCountry_LeavesTheWorkbook_ThenExportPattern3_ReadsBackEqual()
        Workspace.Open()
        Dim workbook As String = MakeWorkbook({"Osaka", "Sapporo"})
        Dim bytes() As Byte = File.ReadAllBytes(workbook)
        Using robot As New Robot
            Dim main As Form1 = StartForm1()
            main.ToolStripButton23.PerformClick()
            Dim f As Form5 = Application.OpenForms.OfType(Of Form5).Last()
            robot.ChooseFile(f.OpenFileDialog2, workbook)
            f.Button2.PerformClick()
            Dim osaka As Object(,) = Import(f, "Japan", "Osaka")
            Import(f, "Japan", "Sapporo")
            ' The first import creates the country and its area; the second adds an area to the
            ' country now known, and each gets its own message.
            Assert.Equal({"New Country 'Japan' and Area 'Osaka' Have Been Imported!!", "New Area 'Sapporo' Has Been Imported into 'Japan'!!"}, robot.Messages)
            Assert.Equal({"Japan"}, f.ComboBox1.Items.Cast(Of String).ToArray())
            Assert.Equal({"Osaka", "Sapporo"}, f.ComboBox2.Items.Cast(Of String).ToArray())
            Assert.Contains("<Country Name=""Japan"" />", File.ReadAllText(nameofcountry_xmlfile))
            ' The workbook is only read.
            Assert.Equal(bytes, File.ReadAllBytes(workbook))

            ' Remove Area with no area chosen removes nothing.
            f.ComboBox2.Text = ""
            f.Button4.PerformClick()
            Assert.Equal("Please Select the Area!!", robot.Messages.Last())
            Assert.Contains("<Country Name=""Japan"" />", File.ReadAllText(nameofcountry_xmlfile))
            ' Japan's area data is in capitalofcountrytemp_xmlfile followed by "J.xml". The other
            ' tests likewise put Cote d'Ivoire and Chad in "C.xml", keyed by the country's first
            ' letter.
            Assert.Contains("Sapporo", File.ReadAllText(capitalofcountrytemp_xmlfile & "J.xml"))
            f.Close()
            ' Closing Form5 clears form5openflag.
            Assert.False(form5openflag)

            ' Opened again, Form5 shows the workbook that Import reads.
            main.ToolStripButton23.PerformClick()
            f = Application.OpenForms.OfType(Of Form5).Last()
            Assert.Equal(workbook, f.TextBox2.Text)
            f.Close()
            main.Hide()

            Dim ctry As New countrytemperature
            exported_xls_file = Path.Combine(currentdir, "export.xls")
            sameexlfileflag = False
            previouscitysheet = ""
            selectedcountry = "Japan"
            selectedcity = "Osaka"
            ' The export globals are set by hand before exportdata_byexl runs; sameexlfileflag is
            ' False, so this pattern 3 export writes a new workbook with the Osaka sheet.
            ctry.exportdata_byexl(3, "Japan", "Osaka")
            Assert.Equal(0, ctry.xcelsheetred(exported_xls_file, "Osaka"))
            ' xcelsheetred returns 0 when the sheet is read and 2 when the sheet is absent;
            ' Sapporo was not exported.
            Assert.Equal(2, ctry.xcelsheetred(exported_xls_file, "Sapporo"))
            For r As Integer = 1 To 48
                For c As Integer = 1 To 4
                    ' Exported and imported values are compared after rounding to one decimal, for
                    ' all 48 rows and 4 columns.
                    Assert.Equal(Math.Round(CDbl(osaka(r, c)), 1), Math.Round(CDbl(datareadarray(r, c)), 1))
                Next
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Export_EveryPatternThroughForm4_AndAddsToTheLastWorkbookWithoutLosingASheet()
        Workspace.Open()
        Dim ctry As New countrytemperature
        ' Osaka is read and then imported while arrayList_country is empty, so Japan is created.
        ' Japan is then added to the list, so Sapporo goes in as an area of a known country.
        ctry.xcelsheetred(MakeWorkbook({"Osaka", "Sapporo"}), "Osaka")
        arrayList_country.Clear()
        ctry.xmlimport("Japan", "Osaka", False, capitalofcountrytemp_xmlfile & "J.xml")
        arrayList_country.Add("Japan")
        ctry.xcelsheetred(Path.Combine(currentdir, "areas.xls"), "Sapporo")
        ctry.xmlimport("Japan", "Sapporo", False, capitalofcountrytemp_xmlfile & "J.xml")
        File.WriteAllText(nameofcountry_xmlfile, "<ArrayOfCountry><Country Name=""Japan"" /></ArrayOfCountry>")
        previous_exported_xls_file = ""

        Using robot As New Robot
            Dim main As Form1 = StartForm1()
            main.ToolStripButton22.PerformClick()
            Dim f As Form4 = Application.OpenForms.OfType(Of Form4).Last()
            ' The lambda exports one pattern and area, either into the last workbook or into a new
            ' p<pattern>.xls. It returns each sheet's name with its LastRowNum, which is
            ' zero-based, so a header plus 48 rows gives 48.
            Dim sheets = Function(pattern As Integer, area As String, add As Boolean) As String
                             f.ComboBox1.SelectedIndex = pattern
                             f.ComboBox3.SelectedItem = area
                             f.CheckBox1.Checked = add
                             If Not add Then robot.ChooseFile(f.SaveFileDialog1, Path.Combine(currentdir, "p" & pattern & ".xls"))
                             f.Button1.PerformClick()
                             Assert.Equal("Export of Temperature Data Has Been Completed!!" & vbCrLf & exported_xls_file, robot.Messages.Last())
                             Using stream As New FileStream(exported_xls_file, FileMode.Open)
                                 Dim book As New HSSFWorkbook(stream)
                                 Return String.Join(",", Enumerable.Range(0, book.NumberOfSheets).Select(Function(i) book.GetSheetAt(i).SheetName & ":" & book.GetSheetAt(i).LastRowNum))
                             End Using
                         End Function
            ' Adding to an earlier workbook is disabled before any export has been made.
            Assert.False(f.CheckBox1.Enabled)
            ' Pattern 0 writes a "City" sheet with one row per hour of the current year: 8760, or
            ' 8784 in a leap year.
            Dim hours As Integer = If(Date.IsLeapYear(Now.Year), 8784, 8760)
            Assert.Equal("City:" & hours, sheets(0, "Osaka", False))
            ' Pattern 0 writes a workbook of its own, so it adds to none.
            Assert.False(f.CheckBox1.Enabled)
            ' Pattern 3 with adding ticked appends a Sapporo sheet to the pattern 0 workbook.
            Assert.Equal("City:" & hours & ",Sapporo:48", sheets(3, "Sapporo", True))
            Assert.Equal("Osaka:48,Sapporo:48", sheets(1, "Osaka", False))
            Assert.Equal("Osaka:48,Sapporo:48", sheets(2, "Osaka", False))
            ' Adding Osaka to a workbook that already has an Osaka sheet creates "Osaka1" and
            ' keeps both existing sheets.
            Assert.Equal("Osaka:48,Sapporo:48,Osaka1:48", sheets(3, "Osaka", True))

            ' A workbook that cannot be saved, or a data file gone, is told and not taken as done.
            f.ComboBox1.SelectedIndex = 1
            f.CheckBox1.Checked = False
            robot.ChooseFile(f.SaveFileDialog1, "/proc/dorvito.xls")
            f.Button1.PerformClick()
            Assert.Equal("Failed to Save ' /proc/dorvito.xls',Please Retry!!", robot.Messages.Last())
            ' With Japan's data file deleted, the pattern 2 export fails on reading it.
            File.Delete(capitalofcountrytemp_xmlfile & "J.xml")
            f.ComboBox1.SelectedIndex = 2
            robot.ChooseFile(f.SaveFileDialog1, Path.Combine(currentdir, "gone.xls"))
            f.Button1.PerformClick()
            Assert.Equal("Xml Base Data File Read Error! Pls Check  \config folder! ", robot.Messages.Last())
            ' Neither failed export replaces the last workbook: it is still p2.xls, the one the
            ' final successful add wrote into.
            Assert.Equal(Path.Combine(currentdir, "p2.xls"), previous_exported_xls_file)
            f.Close()
            main.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub Xmlimport_ReplacesRecords_RemovesAreasAndCountries_AndRefusesUnknownOnes()
        Workspace.Open()
        Dim ctry As New countrytemperature
        Dim file As String = capitalofcountrytemp_xmlfile & "C.xml"
        ctry.xcelsheetred(MakeWorkbook({"Osaka", "Sapporo"}), "Osaka")
        arrayList_country.Clear()
        ' Cote d'Ivoire is not in arrayList_country, so the import creates it with its first area
        ' and returns 1. Names with apostrophes are used on purpose.
        Assert.Equal(1, ctry.xmlimport("Cote d'Ivoire", "M'Bahiakro", False, file))
        arrayList_country.Add("Cote d'Ivoire")
        ' With the country now listed, a new area returns 2.
        Assert.Equal(2, ctry.xmlimport("Cote d'Ivoire", "Sapporo", False, file))

        ctry.xcelsheetred(Path.Combine(currentdir, "areas.xls"), "Sapporo")
        ' Importing Sapporo's sheet under an area already held replaces its records and returns 3.
        Assert.Equal(3, ctry.xmlimport("Cote d'Ivoire", "M'Bahiakro", False, file))
        ctry.city_pickup("Cote d'Ivoire")
        Assert.Equal({"M'Bahiakro", "Sapporo"}, arrayList_city.Cast(Of String).ToArray())
        ' The analysis counts hours per degree from -30 to 50; 48 hours are counted in all.
        ctry.alltem_analysis("Cote d'Ivoire", "M'Bahiakro", -30, 50)
        Assert.Equal(48, temparray_ch.Sum())
        ' The first 55 counts cover -30 up to 24 degrees and must be zero, since the replaced data
        ' runs from 25.55 to 37.3.
        Assert.Equal(0, temparray_ch.Take(25 - -30).Sum())

        ' With the flag True the call removes: 51 for an unknown area, 5 for a removed area, 41
        ' for an unknown country and 4 for a removed country.
        Assert.Equal(51, ctry.xmlimport("Cote d'Ivoire", "Kyoto", True, file))
        Assert.Equal(5, ctry.xmlimport("Cote d'Ivoire", "M'Bahiakro", True, file))
        ctry.city_pickup("Cote d'Ivoire")
        Assert.Equal({"Sapporo"}, arrayList_city.Cast(Of String).ToArray())
        Assert.Equal(41, ctry.xmlimport("Chad", "", True, file))
        Assert.Equal(4, ctry.xmlimport("Cote d'Ivoire", "", True, file))
        ' Once the country is removed, its name is gone from the data file.
        Assert.DoesNotContain("Ivoire", IO.File.ReadAllText(file))
    End Sub

    <Fact>
    Public Sub Xcelsheetred_RefusesAMissingWorkbookOrSheet_AndAHeaderNotAToD()
        Workspace.Open()
        Dim ctry As New countrytemperature
        Dim file As String = MakeWorkbook({"Osaka"})
        ' Code 2 covers both a missing sheet and a missing workbook.
        Assert.Equal(2, ctry.xcelsheetred(file, "Tokyo"))
        Assert.Equal(2, ctry.xcelsheetred(Path.Combine(currentdir, "none.xls"), "Osaka"))
        Assert.Equal(0, ctry.xcelsheetred(file, "Osaka"))
        ' The array holds 48 data rows by 4 columns; the header row is not counted.
        Assert.Equal(48 * 4, datareadarray.Length)
        file = MakeWorkbook({"Osaka"}, {"Month", "Day", "Hour", "DBT (C)", "Note"})
        ' A fifth header column is refused with code 3.
        Assert.Equal(3, ctry.xcelsheetred(file, "Osaka"))
    End Sub

End Class
