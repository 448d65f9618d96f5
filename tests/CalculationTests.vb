''' <summary>Jobs 10 to 15: the calculation page opened from Form1, calculated, saved and reported.</summary>
Public Class CalculationTests

    ''' <summary>A year of hourly temperatures for Osaka and Sapporo in Japan, in the layout that
    ''' xmlimport writes, and Japan in the country list.</summary>
    Public Shared Sub WriteClimate()
        ' Writes the file for country letter J: ArrayOfCountry, one Country, then for each area an
        ' outer Area holding a named inner Area, whose outer Record holds one inner Record per
        ' hour.
        Using w As Xml.XmlWriter = Xml.XmlWriter.Create(capitalofcountrytemp_xmlfile & "J.xml")
            w.WriteStartElement("ArrayOfCountry")
            w.WriteStartElement("Country")
            w.WriteAttributeString("Name", "Japan")
            ' Each area's value is its yearly mean in °C, so Osaka runs 8 degrees warmer than
            ' Sapporo at every hour.
            For Each area As KeyValuePair(Of String, Double) In {New KeyValuePair(Of String, Double)("Osaka", 17), New KeyValuePair(Of String, Double)("Sapporo", 9)}
                w.WriteStartElement("Area")
                w.WriteStartElement("Area")
                w.WriteAttributeString("Name", area.Key)
                w.WriteStartElement("Record")
                ' Days 0 to 364 make one non-leap year and hours run 1 to 24, so each area gets
                ' 8760 records, the count the period test expects for one area.
                For d As Integer = 0 To 364
                    Dim day As Date = New Date(2026, 1, 1).AddDays(d)
                    For h As Integer = 1 To 24
                        w.WriteStartElement("Record")
                        w.WriteAttributeString("Month", day.Month.ToString)
                        w.WriteAttributeString("Day", day.Day.ToString)
                        w.WriteAttributeString("Hour", h.ToString)
                        ' The formula is the mean, minus an 11-degree yearly cosine lowest on day
                        ' 19, plus a 4-degree daily sine highest at hour 15. So Osaka on day 19 at
                        ' hour 15 is 17 - 11 + 4 = 10.0, and Sapporo on day 19 at hour 3 is 9 - 11
                        ' - 4 = -6.0. Invariant culture keeps a point as the decimal separator
                        ' under any test culture.
                        w.WriteAttributeString("DBT", Math.Round(area.Value - 11 * Math.Cos(2 * Math.PI * (d - 19) / 365) + 4 * Math.Sin(2 * Math.PI * (h - 9) / 24), 1).ToString(Globalization.CultureInfo.InvariantCulture))
                        w.WriteEndElement()
                    Next
                Next
                ' Closes the outer Record, the inner Area and the outer Area, in that order, so
                ' the next area starts again at Country level.
                w.WriteEndElement()
                w.WriteEndElement()
                w.WriteEndElement()
            Next
            w.WriteEndElement()
            w.WriteEndElement()
        End Using
        ' The country list names only Japan, the one entry the first test expects in ComboBox1.
        File.WriteAllText(nameofcountry_xmlfile, "<ArrayOfCountry><Country Name=""Japan"" /></ArrayOfCountry>")
    End Sub

    ''' <summary>Form1 started on the climate data, with an electricity price and a CO2 factor.</summary>
    Private Shared Function Start() As Form1
        Workspace.Open()
        WriteClimate()
        Dim f As Form1 = StartForm1()
        ' Price and CO2 factor feed the cost and CO2 columns: the first test's 1017.7 kWh gives
        ' 30530.2 at 30 JPY/kWh and 508.8 at 0.5 kg/kWh.
        electricfee = 30
        co2kg = 0.5
        currency = "JPY"
        Return f
    End Function

    Private Shared Function Page() As Form2
        ' Takes the newest calculation page, since an earlier page can still be open, as in the
        ' report test.
        Return Application.OpenForms.OfType(Of Form2).Last()
    End Function

    Private Shared Sub AddModelCase(ByVal p As Form2, ByVal indoor As String)
        ' Switches to the case tab, picks outdoor OD-50M and the given indoor unit, and Button5
        ' adds the case to DataGridView3.
        p.TabControl1.SelectedTab = p.TabPage2
        p.ComboBox5.SelectedItem = "OD-50M"
        p.ComboBox6.SelectedItem = indoor
        p.Button5.PerformClick()
    End Sub

    Private Shared Sub AddParameterCase(ByVal p As Form2, ByVal comp As String, ByVal multi As String, ByVal ratings() As Integer)
        p.TabControl1.SelectedTab = p.TabPage2
        p.Button5.PerformClick()
        ' The row Button5 just added is the last one: column 1 takes the compressor type, column 2
        ' the multi type and columns 14 to 23 the ten ratings.
        Dim r As Integer = p.DataGridView3.RowCount - 1
        p.DataGridView3(1, r).Value = comp
        p.DataGridView3(2, r).Value = multi
        For k As Integer = 0 To 9
            ' Ratings go in as text, as if typed, so ratings must hold at least ten values.
            p.DataGridView3(14 + k, r).Value = ratings(k).ToString
        Next
    End Sub

    Private Shared Function Apf(ByVal p As Form2, ByVal r As Integer) As Double
        ' Column 10 holds the APF. Val reads it with a point as decimal separator whatever the
        ' culture, and gives 0 for empty text.
        Return Val(p.DataGridView3(10, r).Value)
    End Function

    <Fact>
    Public Sub ModelBase_TwoCases_CalculateResultsTablesChartsAndCosts()
        Dim f As Form1 = Start()
        Using robot As New Robot
            f.ToolStripButton25.PerformClick()
            Dim p As Form2 = Page()
            ' The lists come from the written files: one country, its two areas in file order, and
            ' the outdoor models offered.
            Assert.Equal({"Japan"}, p.ComboBox1.Items.Cast(Of String).ToArray())
            Assert.Equal({"Osaka", "Sapporo"}, p.ComboBox2.Items.Cast(Of String).ToArray())
            Assert.Equal({"OD-50M", "OD-28S"}, p.ComboBox5.Items.Cast(Of String).ToArray())
            ' Two cases share outdoor unit OD-50M with different indoor units, and Button1
            ' calculates both together.
            AddModelCase(p, "ID-25W")
            AddModelCase(p, "ID-50C")
            p.Button1.PerformClick()
            Assert.Empty(robot.Messages)

            ' Case 1 (compressor type 1) worked out apart from the program from WriteClimate's
            ' temperatures: Office (Blr 0.8), load 5000 W, 842 cooling hours from 24 °C and 1019
            ' heating hours up to 16 °C on the weekday schedule: loads and energies (kWh), CSPF, HSPF,
            ' APF, cost at 30 JPY/kWh, CO2 at 0.5 kg/kWh. Case 2 (type 2) holds the program's APF.
            Assert.Equal({"1889.1", "623.0", "3.03", "1203.0", "394.7", "0.0", "3.05", "3.04", "30530.2", "508.8"},
                         Enumerable.Range(3, 10).Select(Function(k) p.DataGridView3(k, 0).Value).ToArray())
            ' Row 0 is self-consistent: energy 623.0 + 394.7 + 0.0 = 1017.7 kWh gives APF 3092.1 /
            ' 1017.7 ≈ 3.04. The cooling and heating hour arrays are the bins behind those loads.
            Assert.Equal(842, temparray_c.Sum())
            Assert.Equal(1019, temparray_h.Sum())
            Assert.Equal("5.07", p.DataGridView3(10, 1).Value)
            ' The monthly table has 14 rows, with heating energy on row 11. The twelve monthly
            ' values under indexes 4 and 1 add up to totalHSTE, compared to whole units.
            Assert.Equal(14, p.DataGridView4.RowCount)
            Assert.Equal("Heating Energy", p.DataGridView4(0, 11).Value)
            Assert.Equal(totalHSTE, CSng(Enumerable.Range(0, 12).Sum(Function(m) monthtotal(m, 4, 1))), 0)
            ' Each of the five chart streams received an image.
            For Each s As MemoryStream In {stream1, stream2, stream3, stream4, stream5}
                Assert.True(s.Length > 0)
            Next

            ' The newest cost entries are case 2's. An empty first field marks entries from a page
            ' with no project, and the second field is the case number.
            Dim years() As String = pj_yearcost.Cast(Of String()).Last()
            Dim months() As String = pj_monthlycost.Cast(Of String()).Last()
            Assert.Equal({"", "2"}, years.Take(2).ToArray())
            ' Thousands of the currency, as the comparison draws them.
            Dim cost As Double = Val(p.DataGridView3(11, 1).Value)
            ' Values from index 2 run per year, so index 14 holds 12 years of case 2's cost in
            ' thousands: a yearly cost of 30000 gives 360. The monthly values from index 2 add up
            ' to one year.
            Assert.Equal(cost * 12 / 1000, Val(years(14)), 2)
            Assert.Equal(cost / 1000, months.Skip(2).Sum(Function(v) Val(v)), 3)

            ' Calculating again replaces the page's rows, so its list numbers stay 1 to n.
            p.Button1.PerformClick()
            ' After the second Calculate, exactly two entries have an empty first field, numbered
            ' 1 and 2, rather than four.
            Assert.Equal({"1", "2"}, pj_yearcost.Cast(Of String()).Where(Function(v) v(0) = "").Select(Function(v) v(1)).ToArray())
            Assert.Equal(2, pj_monthlycost.Cast(Of String()).Count(Function(v) v(0) = ""))

            ' The building type's load ratio and the schedule reach the results.
            Dim heating As Double = Val(p.DataGridView3(6, 0).Value)
            Dim cooling As Double = Val(p.DataGridView3(3, 0).Value)
            p.ComboBox3.SelectedItem = "House"
            p.DataGridView1(12, 2).Value = False
            p.Button1.PerformClick()
            ' The House result equals the Office result over 0.8, so 1203.0 would become 1503.75.
            ' Unticking Wednesday hour 12 in the cooling schedule (row 2, Monday being row 0)
            ' lowers cooling.
            Assert.Equal(heating / 0.8, Val(p.DataGridView3(6, 0).Value), 0)
            Assert.True(Val(p.DataGridView3(3, 0).Value) < cooling)
            p.Close()
        End Using
        f.Hide()
    End Sub

    <Fact>
    Public Sub ParameterBase_OneCase_CalculatesFromTheTypedRatings()
        Dim f As Form1 = Start()
        Using robot As New Robot
            ' ToolStripButton24 opens a parameter-base page, where ratings are typed in and no
            ' outdoor model list is shown.
            f.ToolStripButton24.PerformClick()
            Dim p As Form2 = Page()
            Assert.False(p.ComboBox5.Visible)
            AddParameterCase(p, "2", "A", {5000, 1450, 2500, 520, 6000, 1550, 3000, 580, 4700, 1650})
            p.Button1.PerformClick()
            Assert.Empty(robot.Messages)
            ' Compressor type "2" and multi type "A" reach the globals comptype and multitype.
            Assert.Equal(2, comptype)
            Assert.True(multitype)
            ' The ratings of the model OD-50M / ID-50C, whose APF the model-base test pins.
            Assert.Equal(5.07, Apf(p, 0))
            ' The fourth chart stream stays empty on this page.
            Assert.Equal(0, stream4.Length)

            ' An unknown compressor type stops the calculation with a single message naming the
            ' case.
            p.DataGridView3(1, 0).Value = "7"
            p.Button1.PerformClick()
            Assert.Equal("Case 1: The Compressor Type 7 Is Unknown!!", robot.Messages.Single())
            p.Close()
        End Using
        f.Hide()
    End Sub

    <Fact>
    Public Sub Save_ThenOpenFromTheList_ShowsEveryInputAsItWas()
        Dim f As Form1 = Start()
        Using robot As New Robot
            ' The project is registered as number 1 in parameter base mode. The apostrophe in its
            ' name has to pass through the project file's edit and read.
            calculationmode = "parameter base"
            Assert.Equal(1, New projectinformation().pjxmlfileedit("Alpha's", 1))
            Call New projectinformation().pjxmlfileread()
            ' Form1's project row holds number 1, the name, and the mode in column 7. Setting
            ' selectedrow to 0 makes ToolStripButton19 open this row's page.
            f.DataGridView1.Rows.Add(1, "Alpha's", "", "", "", "", "", "parameter base", "", "", "")
            selectedrow = 0
            f.ToolStripButton19.PerformClick()
            Dim p As Form2 = Page()
            Assert.Equal("Calculation Page: Alpha's [parameter base]", p.Text)
            p.ComboBox2.SelectedItem = "Sapporo"
            p.ComboBox3.SelectedItem = "EvercoolRoom"
            p.TextBox3.Text = "18"
            p.TextBox4.Text = "22"
            p.TextBox5.Text = "35"
            p.ComboBox4.Text = "4200"
            p.TextBox1.Text = "25"
            p.TextBox9.Text = "10/15"
            p.TextBox8.Text = "10/1"
            ' One schedule change each way: Sunday hour 3 is ticked for cooling, and Monday hour 9
            ' is unticked for heating.
            p.DataGridView1(3, 6).Value = True
            p.DataGridView2(9, 0).Value = False
            p.TextBox15.Text = "1200"
            AddParameterCase(p, "3", "B", {2800, 780, 1400, 280, 3600, 900, 1800, 330, 2900, 980})
            ' Saving twice gives the same message each time, and the reopened page still holds one
            ' case row.
            p.Button2.PerformClick()
            Assert.Equal({"Pj Data Has Been Saved!!"}, robot.Messages)
            p.Button2.PerformClick()
            Assert.Equal("Pj Data Has Been Saved!!", robot.Messages.Last())
            ' These are the twenty text controls compared before saving and after reopening.
            Dim texts = Function(x As Form2) New Control() {x.ComboBox1, x.ComboBox2, x.ComboBox3, x.ComboBox4, x.TextBox1, x.TextBox2, x.TextBox3, x.TextBox4, x.TextBox5, x.TextBox6, x.TextBox7,
                                                             x.TextBox8, x.TextBox9, x.TextBox10, x.TextBox11, x.TextBox12, x.TextBox13, x.TextBox14, x.TextBox15, x.TextBox16}.Select(Function(c) c.Text).ToArray()
            Dim saved() As String = texts(p)
            ' Each schedule is 7 days by 24 hours, read as index i = day * 24 + hour. An empty
            ' cell counts as unticked.
            Dim cooling() As Boolean = Enumerable.Range(0, 168).Select(Function(i) CBool(If(p.DataGridView1(i Mod 24, i \ 24).Value, False))).ToArray()
            Dim heating() As Boolean = Enumerable.Range(0, 168).Select(Function(i) CBool(If(p.DataGridView2(i Mod 24, i \ 24).Value, False))).ToArray()
            ' All 24 cells of the single case row are kept, with empty cells as empty text.
            Dim row() As String = Enumerable.Range(0, 24).Select(Function(k) If(p.DataGridView3(k, 0).Value, "").ToString).ToArray()
            p.Close()

            ' Saved in °C and opened while °F is set: the page shows the unit it calculates in.
            tempunitceliusflag = False
            f.ToolStripButton19.PerformClick()
            Dim q As Form2 = Page()
            Assert.NotSame(p, q)
            Assert.Equal({"°C", "°C"}, {q.Label7.Text, q.Label8.Text})
            Assert.True(tempunitceliusflag)
            Assert.Equal(saved, texts(q))
            Assert.Equal(cooling, Enumerable.Range(0, 168).Select(Function(i) CBool(If(q.DataGridView1(i Mod 24, i \ 24).Value, False))).ToArray())
            Assert.Equal(heating, Enumerable.Range(0, 168).Select(Function(i) CBool(If(q.DataGridView2(i Mod 24, i \ 24).Value, False))).ToArray())
            Assert.Equal(row, Enumerable.Range(0, 24).Select(Function(k) If(q.DataGridView3(k, 0).Value, "").ToString).ToArray())
            ' Two saves left one case row, not two.
            Assert.Equal(1, q.DataGridView3.RowCount)
            q.Close()
        End Using
        f.Hide()
    End Sub

    <Fact>
    Public Sub EvercoolRoom_RunsThroughJra4048Cool_AndRefusesABalancePointBelowTheLoadFlatTemperature()
        Dim f As Form1 = Start()
        Using robot As New Robot
            f.ToolStripButton25.PerformClick()
            Dim p As Form2 = Page()
            ' Choosing EvercoolRoom shows its three fields: load-flat temperature 20 (Tfl),
            ' capacity-flat temperature 22 (Tfca) and ratio 40 (Rtio).
            p.ComboBox3.SelectedItem = "EvercoolRoom"
            Assert.True(p.TextBox3.Visible)
            p.TextBox3.Text = "20"
            p.TextBox4.Text = "22"
            p.TextBox5.Text = "40"
            ' Cooling runs over the whole year.
            p.TextBox6.Text = "1/1"
            p.TextBox7.Text = "12/31"
            AddModelCase(p, "ID-25W")
            p.Button1.PerformClick()
            Assert.Empty(robot.Messages)
            ' On this EvercoolRoom page the cooling bands start at -40 °C.
            Assert.Equal(-40, mintemp_c)
            Assert.Equal({20, 22, 40}, {Tfl, Tfca, CInt(Rtio)})
            ' With no heating load, the APF is cooling load over cooling energy, checked to one
            ' decimal.
            Assert.Equal("0.0", p.DataGridView3(6, 0).Value)
            Assert.True(Val(p.DataGridView3(3, 0).Value) > 0)
            Assert.Equal(Val(p.DataGridView3(3, 0).Value) / Val(p.DataGridView3(4, 0).Value), Apf(p, 0), 1)

            ' A 20000 W load moves the balance point below the 20 °C load-flat temperature, and
            ' the calculation is refused with one message.
            p.ComboBox4.Text = "20000"
            p.Button1.PerformClick()
            Assert.Equal("Case 1: The Balance Point Falls Below the Load-flat Temperature!!", robot.Messages.Single())
            p.Close()
        End Using
        f.Hide()
    End Sub

    <Fact>
    Public Sub ModelFile_CompactWithUnnamedModelsAndDecimalRatings_UnderACommaCulture_AndMissingAtCalculate()
        Dim f As Form1 = Start()
        ' The first two models lack an outdoor and an indoor name and are not offered. The third
        ' has a decimal capacity written with a point.
        File.WriteAllText(basemodel_xmlfile, "<ArrayOfModel><Model InDoorName=""ID-X""><Type Comp=""1"" Multi=""A"" /></Model>" &
                          "<Model OutDoorName=""OD-50M""><Type Comp=""1"" Multi=""A"" /></Model>" &
                          "<Model OutDoorName=""OD-50M"" InDoorName=""ID-25W""><Type Comp=""1"" Multi=""A"" /><Cool NormalCapacity=""5000.5"" NormalConsumption=""1550"" InterlevelCapacity=""2500"" InterlevelConsumption=""560"" />" &
                          "<Heat NormalCapacity=""6000"" NormalConsumption=""1650"" InterlevelCapacity=""3000"" InterlevelConsumption=""620"" LowerCapacity=""4600"" LowerConsumption=""1700"" /></Model></ArrayOfModel>")
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' German culture writes decimals with a comma, so 5000.5 only comes through if the file is
        ' parsed without the thread culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Using robot As New Robot
                f.ToolStripButton25.PerformClick()
                Dim p As Form2 = Page()
                Assert.Equal({"OD-50M"}, p.ComboBox5.Items.Cast(Of String).ToArray())
                Assert.Equal({"ID-25W"}, p.ComboBox6.Items.Cast(Of String).ToArray())
                AddModelCase(p, "ID-25W")
                p.Button1.PerformClick()
                Assert.Empty(robot.Messages)
                ' The capacity arrives as 5000.5, not as 50005 or 5000.
                Assert.Equal(5000.5F, coolratedability)

                ' The model file gone by the time Calculate reads it.
                File.Delete(basemodel_xmlfile)
                p.Button1.PerformClick()
                ' The file read fails first, and then the case is reported as incomplete, naming
                ' the missing file.
                Assert.Equal({"Xml File Read Error!", "The Model Data of Case 1 Is Not Complete! Please Check " & basemodel_xmlfile & "!!"}, robot.Messages)
                p.Close()
            End Using
        Finally
            ' Restores the thread culture so later tests run under the one they started with.
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        f.Hide()
    End Sub

    ''' <summary>One bin of one hour at temperature t, in the bands that apfculation walks.</summary>
    Private Shared Sub OneBin(ByVal cooling As Boolean, ByVal t As Integer)
        ' A cooling bin fixes the heating band at 16 °C with no hours, and a heating bin fixes the
        ' cooling band at 24 °C, matching Tah and Tac below.
        mintemp_c = If(cooling, t, 24)
        maxtemp_c = mintemp_c
        mintemp_h = If(cooling, 16, t)
        maxtemp_h = mintemp_h
        ' The arrays are twelve months by one band, and the single hour sits in January.
        ReDim temparray_cmonth(11, 0)
        ReDim temparray_hmonth(11, 0)
        If cooling Then temparray_cmonth(0, 0) = 1 Else temparray_hmonth(0, 0) = 1
    End Sub

    <Fact>
    Public Sub Types3And4_HeatTheColdBinsBetweenTheBalancePoints_AndCoolFromTheCapacityFlatRatio()
        ' apfculation takes its inputs from globals, so every rating is set before the calls.
        Dim ap As New apfculation
        multitype = False
        coolratedability = 5000
        coolratedpower = 1500
        coolhalfability = 2500
        coolhalfpower = 500
        heatratedability = 15000
        heatratedpower = 4000
        heathalfability = 6000
        heathalfpower = 1200
        heatlowratedability = 10000
        heatlowratedpower = 3500
        Tac = 24
        Tah = 16
        Blr = 1
        heatload = 5000
        ' The half-capacity balance point lies near 0 °C and the rated one near -10.5 °C: at -8 °C
        ' the load of 7500 W is divided by the ratio on the rated line there.
        OneBin(False, -8)
        ' jra4048 for type 3 returns 0, and the bin's load is 7500 W, 1.5 times the heatload of
        ' 5000.
        Assert.Equal(0, ap.jra4048(3))
        Assert.Equal(7500, totalHLoad)
        ' On the rated line, COP 9600/3280 ≈ 2.927 moves by -1/9 of the step to 13065/3744 ≈
        ' 3.490, giving about 2.864, so the energy is 7500 / 2.864 ≈ 2618.4.
        Assert.Equal(7500 / (9600 / 3280 + (13065 / 3744 - 9600 / 3280) * -1 / 9), totalHSTE, 1)

        ' EvercoolRoom: load flat below 18 °C, capacity flat below 22 °C. At 27 °C, below the
        ' half-capacity balance point, the ratio runs from its value at 22 °C on the half line.
        Tfl = 18
        Tfca = 22
        Rtio = 40
        heatload = 3000
        OneBin(True, 27)
        ' jra4048_cool for type 3 returns 0, and one hour at 27 °C gives 362.1, checked to one
        ' decimal.
        Assert.Equal(0, ap.jra4048_cool(3))
        Assert.Equal(362.1, totalCSTE, 1)
    End Sub

    ''' <summary>Hours that Calculate counts in the cooling bands, from -40 °C here, for the cooling
    ''' periods and a schedule of the given weekdays (Monday 0) and hours (0 to 23).</summary>
    Private Shared Function Counted(ByVal p As Form2, ByVal periods() As String, ByVal days() As Integer, ByVal hours() As Integer) As Integer
        ' -40 °C lies below every temperature WriteClimate writes (lowest -6.0), so only periods
        ' and schedule limit the count.
        p.TextBox1.Text = "-40"
        ' TextBox6 and TextBox7 bound the first cooling period and TextBox8 and TextBox9 the
        ' second, which empty text leaves out.
        p.TextBox6.Text = periods(0)
        p.TextBox7.Text = periods(1)
        p.TextBox8.Text = periods(2)
        p.TextBox9.Text = periods(3)
        For d As Integer = 0 To 6
            For h As Integer = 0 To 23
                ' Ticks only the given weekday and hour cells of the cooling schedule.
                p.DataGridView1(h, d).Value = days.Contains(d) AndAlso hours.Contains(h)
            Next
        Next
        p.Button1.PerformClick()
        Return temparray_c.Sum()
    End Function

    <Fact>
    Public Sub Calculate_CountsThePeriodsTheScheduleTheWeekdayAndOnlyTheChosenArea()
        Dim f As Form1 = Start()
        Using robot As New Robot
            f.ToolStripButton25.PerformClick()
            Dim p As Form2 = Page()
            AddModelCase(p, "ID-25W")
            Dim everyday() As Integer = {0, 1, 2, 3, 4, 5, 6}
            Dim allhours() As Integer = Enumerable.Range(0, 24).ToArray()
            ' One area of two in the country: a year is 8760 hours, not those of both areas.
            Assert.Equal(8760, Counted(p, {"1/1", "12/31", "", ""}, everyday, allhours))
            ' June and August give (30 + 31) days of 24 hours.
            Assert.Equal((30 + 31) * 24, Counted(p, {"6/1", "6/30", "8/1", "8/31"}, everyday, allhours))
            ' Two scheduled hours on each of June's 30 days.
            Assert.Equal(30 * 2, Counted(p, {"6/1", "6/30", "", ""}, everyday, {8, 17}))
            ' The data's first day is day 0, a Monday, as are days 7, 14, ..., 364: 53 whole Mondays.
            Assert.Equal(53 * 24, Counted(p, {"1/1", "12/31", "", ""}, {0}, allhours))
            Assert.Empty(robot.Messages)
            p.Close()
        End Using
        f.Hide()
    End Sub

    ''' <summary>A cell's text on a report's Calculation sheet, "" for no cell.</summary>
    Private Shared Function Cells(ByVal report As String, ByVal rows() As Integer, ByVal column As Integer) As String()
        ' Opens the saved workbook with NPOI's HSSF reader, where rows and columns count from 0.
        Using stream As New FileStream(report, FileMode.Open)
            Dim sheet = New HSSFWorkbook(stream).GetSheet("Calculation")
            ' A missing row or cell gives "" through the null-conditional chain.
            Return rows.Select(Function(r) If(sheet.GetRow(r)?.GetCell(column)?.ToString(), "")).ToArray()
        End Using
    End Function

    <Fact>
    Public Sub Report_HoldsTheInputsTheCalculatedCasesMonthlyResultsAndCharts_AndOnlyThePagesOwnHeader()
        Dim f As Form1 = Start()
        Dim report As String = Path.Combine(currentdir, "report.xls")
        Dim alpha As String = Path.Combine(currentdir, "alpha.xls")
        Dim header() As String = {"Alpha", "2026/01/05", "2026/01/06", "ACME", "2026/02/01", "2026/03/01", "model base", "two rooms", "Suzuki", "note"}
        Dim headerrows() As Integer = Enumerable.Range(6, 10).ToArray()
        Using robot As New Robot
            ' A project's page stays open while a new page is calculated and reported.
            f.DataGridView1.Rows.Add(New Object() {1}.Concat(header).ToArray())
            selectedrow = 0
            f.ToolStripButton19.PerformClick()
            Dim a As Form2 = Page()
            ' A second, unsaved page opens beside the project page, and Page() returns the new
            ' one.
            f.ToolStripButton25.PerformClick()
            Dim p As Form2 = Page()
            AddModelCase(p, "ID-25W")
            AddModelCase(p, "ID-50C")
            p.Button1.PerformClick()
            ' A case added after Calculate is not reported.
            AddModelCase(p, "ID-50C")
            ' The robot answers the save dialog with the report path before Button3 writes the
            ' report.
            robot.ChooseFile(p.SaveFileDialog1, report)
            p.Button3.PerformClick()
            Assert.Equal("Excel Report File Has Been Completed!!", robot.Messages.Single())
            p.Close()
            ' An unsaved page reports only its mode, in the seventh header row.
            Assert.Equal({"", "", "", "", "", "", "model base", "", "", ""}, Cells(report, headerrows, 3))
            Assert.Equal({"Osaka"}, Cells(report, {7}, 12))
            Assert.Equal({"6/1"}, Cells(report, {8}, 10))
            ' Case rows start at row 30. The third case, added after Calculate, leaves row 32
            ' empty.
            Assert.Equal({"ID-25W", "ID-50C", ""}, Cells(report, {30, 31, 32}, 3))
            ' Report column 11 holds table column 10, the APF, of the second case.
            Assert.Equal(CStr(extable3(1, 10)), Cells(report, {31}, 11)(0))
            ' Table row 11, Heating Energy, lands on row 75 with its value in column 5, and row 78
            ' is empty.
            Assert.Equal({"Heating Energy", "Heater Energy", ""}, Cells(report, {75, 76, 78}, 2))
            Assert.Equal(CStr(extable5(11, 2)), Cells(report, {75}, 5)(0))
            Using stream As New FileStream(report, FileMode.Open)
                ' The Graph sheet holds five pictures, anchored at the listed column and row
                ' pairs.
                Dim pictures = CType(New HSSFWorkbook(stream).GetSheet("Graph").DrawingPatriarch, HSSFPatriarch).Children.OfType(Of HSSFPicture)()
                Assert.Equal({"1,3", "13,3", "1,20", "1,37", "1,64"}, pictures.Select(Function(x) CType(x.Anchor, HSSFClientAnchor).Col1 & "," & CType(x.Anchor, HSSFClientAnchor).Row1).ToArray())
            End Using

            ' The project's page reports its own header.
            AddModelCase(a, "ID-25W")
            a.Button1.PerformClick()
            robot.ChooseFile(a.SaveFileDialog1, alpha)
            a.Button3.PerformClick()
            ' All ten header fields come out unchanged.
            Assert.Equal(header, Cells(alpha, headerrows, 3))

            ' With the template gone nothing is written.
            File.Delete(defaultexcelFilename_model)
            robot.ChooseFile(a.SaveFileDialog1, Path.Combine(currentdir, "none.xls"))
            a.Button3.PerformClick()
            Assert.False(File.Exists(Path.Combine(currentdir, "none.xls")))
            a.Close()
        End Using
        f.Hide()
    End Sub

End Class
