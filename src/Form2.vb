''' <summary>
''' Calculation page: gathers the inputs into the shared values that countrytemperature, modeldata
''' and apfculation read, runs them for each case, shows what they leave, saves the page into the
''' project data file and writes the Excel report.
''' </summary>
Public Class Form2

    ''' <summary>Heating-to-cooling load ratio of each building type, in the order of the names.</summary>
    Dim buildingnames() As String = {"Office", "Shop", "Restaurant", "House", "EvercoolRoom"}
    ''' <summary>
    ''' Gatherinputs finds Blr by the position of the chosen building name in buildingnames, so the
    ''' two arrays must keep the same length and order. For example, "Shop" is at index 1 and gives
    ''' 0.6. ComboBox3's text has to be one of these names for the lookup to land inside the array.
    ''' </summary>
    Dim buildingblrs() As Single = {0.8, 0.6, 0.5, 1.0, 0}
    ''' <summary>The fixed ends of the temperature bands: the cooling bands end at the top one,
    ''' the heating bands start at the bottom one.</summary>
    Const bandtop As Integer = 50
    ''' <summary>
    ''' Bandchart labels column i as low + i. The year-round chart starts at this value, so its
    ''' first column reads "-40". An EvercoolRoom's cooling bands also start here instead of at Tac.
    ''' </summary>
    Const bandbottom As Integer = -40
    ''' <summary>
    ''' Serves as both the month column headers of DataGridView4 and the x labels of the monthly
    ''' chart.
    ''' </summary>
    Dim monthname() As String = {"Jan", "Feb", "Mar", "Apr", "May", "Jun", "Jul", "Aug", "Sep", "Oct", "Nov", "Dec"}
    ''' <summary>
    ''' Names the seven quantities q = 0 to 6 of monthdata(m, q). Each case gets one monthly-table
    ''' row per name, and the monthly chart draws only q 0, 1, 3 and 4.
    ''' </summary>
    Dim monthlabel() As String = {"Cooling Load", "Cooling Energy", "(not used)", "Heating Load", "Heating Energy", "Heater Energy", "(not used)"}
    ''' <summary>
    ''' Its pickups fill the shared arrayList_country and arrayList_city, which the combo boxes
    ''' copy. Its analyses run before each calculation and fill the band counts that the charts
    ''' draw.
    ''' </summary>
    Dim ctry As New countrytemperature
    ''' <summary>
    ''' Fills arrayList_outdoor and arrayList_indoor for the model choosers. In model base it also
    ''' loads each case's ratings through basemodelparameter.
    ''' </summary>
    Dim model As New modeldata
    ''' <summary>
    ''' Stays False until Load has finished. Setting Me.Size during Load raises Resize, and this
    ''' keeps that early event from overwriting the saved size.
    ''' </summary>
    Dim loaded As Boolean
    ''' <summary>The number of cases that the last Calculate worked out, which the report writes; 0 before.</summary>
    Dim calculated As Integer
    ' The page's project, mode and header: a page opened, or a project created or edited, later
    ' changes the shared ones.
    Dim pagename As String = pjname
    Dim pagemode As String = calculationmode
    ''' <summary>
    ''' The header is held in the order that Gatherinputs copies it back: index 0 is createdate and
    ''' index 7 is remark.
    ''' </summary>
    Dim pageheader() As String = {createdate, editdate, customername, installdate, commissioningdate, caldescription, personincharge, remark}

    ''' <summary>
    ''' The order matters here. Tablesetting must build the grids before Showvalues or Showdefaults
    ''' writes into their cells, and the country list must be filled before a saved country can be
    ''' selected.
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Calculation Page: " + If(pjname = "", "(new page)", pjname) + " [" + calculationmode + "]"
        ' A stored width or height of 0 means no size has been kept yet, so the designer size
        ' stays.
        If form2xsize <> 0 AndAlso form2ysize <> 0 Then
            Me.Size = New Size(form2xsize, form2ysize)
        End If

        Tablesetting()

        ' Fills arrayList_country, which the loop below copies into ComboBox1.
        ctry.country_pickup()
        For Each c As String In arrayList_country
            ComboBox1.Items.Add(c)
        Next
        If calculationmode = "model base" Then
            model.outmodellistserach()
            For Each m As String In arrayList_outdoor
                ' The Contains check keeps an outdoor model that is listed more than once from
                ' showing twice.
                If Not ComboBox5.Items.Contains(m) Then ComboBox5.Items.Add(m)
            Next
            ' Selecting the first outdoor model raises ComboBox5_SelectedIndexChanged, which fills
            ' ComboBox6 with that model's indoor units.
            If ComboBox5.Items.Count > 0 Then ComboBox5.SelectedIndex = 0
        Else
            ' The parameter base types its ratings into the case table, so it hides the model
            ' choosers.
            Label24.Visible = False
            ComboBox5.Visible = False
            Label25.Visible = False
            ComboBox6.Visible = False
        End If

        Dim pj As New projectinformation
        ' Only a return of 0 counts as loaded. A page without a project name never reads the file,
        ' because AndAlso stops early. Any other return shows the defaults instead.
        If pjname <> "" AndAlso pj.pjxmlsetdataread(projectdataFilename, pjname, False) = 0 Then
            Showvalues()
        Else
            Showdefaults()
        End If

        ' The unit that the page calculates in: a project's own, loaded above.
        Dim unit As String = If(tempunitceliusflag, "°C", "°F")
        Label7.Text = unit
        Label8.Text = unit
        Label9.Text = "Load-flat Temp (" + unit + ")"
        Label10.Text = "Capacity-flat Temp (" + unit + ")"
        ' Showsettings runs after the project is read, so the unit shown is the project's own.
        Showsettings()
        ' From here on, Resize may store the window size.
        loaded = True
    End Sub

    Private Sub Form2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The exit button keeps the size in the settings row.
        If loaded AndAlso Me.WindowState = FormWindowState.Normal Then
            ' Only the Normal state is kept, so a minimized or maximized size is never stored as
            ' the size to restore.
            form2xsize = Me.Width
            form2ysize = Me.Height
        End If
    End Sub

    ''' <summary>The schedule grids (7 days by 24 hours), the case table and the monthly table.</summary>
    Private Sub Tablesetting()
        ' Monday comes first, the same day order that Dayflags hands to tem_analysis.
        Dim days() As String = {"Mon", "Tue", "Wed", "Thu", "Fri", "Sat", "Sun"}
        ' Both schedule grids share one layout: column h is the hour and row d is the day. Cell
        ' grid(h, d) therefore matches schedule(h, d) in the shared tables.
        For Each grid As DataGridView In {DataGridView1, DataGridView2}
            grid.AllowUserToAddRows = False
            grid.RowHeadersWidth = 50
            grid.RowTemplate.Height = 18
            For h As Integer = 0 To 23
                Dim column As New DataGridViewCheckBoxColumn
                column.HeaderText = h.ToString
                column.Width = 36
                grid.Columns.Add(column)
            Next
            For d As Integer = 0 To 6
                grid.Rows.Add()
                grid.Rows(d).HeaderCell.Value = days(d)
            Next
        Next

        ' There are 24 heads. Columns 0 to 12 are the case number, models and results, column 13
        ' is an empty spacer, and columns 14 to 23 are the ratings that only the parameter base
        ' uses.
        Dim heads() As String = {"No.", "Outdoor Model", "Indoor Model", "Cooling Load (kWh)", "Cooling Energy (kWh)", "CSPF", "Heating Load (kWh)", "Heating Energy (kWh)", "Heater Energy (kWh)", "HSPF", "APF", "Annual Cost", "CO2 (kg)", "",
                                 "Cool Rated Capacity (W)", "Cool Rated Power (W)", "Cool Half Capacity (W)", "Cool Half Power (W)", "Heat Rated Capacity (W)", "Heat Rated Power (W)", "Heat Half Capacity (W)", "Heat Half Power (W)", "Heat Low Capacity (W)", "Heat Low Power (W)"}
        ' In the parameter base, columns 1 and 2 hold the compressor type and the Multi letter
        ' instead of model names.
        If calculationmode = "parameter base" Then
            heads(1) = "Comp Type (1-4)"
            heads(2) = "Multi (A/B)"
        End If
        DataGridView3.AllowUserToAddRows = False
        DataGridView3.RowHeadersVisible = False
        DataGridView3.SelectionMode = DataGridViewSelectionMode.CellSelect
        For i As Integer = 0 To 23
            DataGridView3.Columns.Add("c" & i, heads(i))
            DataGridView3.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            DataGridView3.Columns(i).Width = If(i = 0, 35, 80)
            ' Only the parameter base types its type, Multi and ratings.
            DataGridView3.Columns(i).ReadOnly = Not (calculationmode = "parameter base" AndAlso (i = 1 Or i = 2 Or i >= 14))
            ' Column 13 is never shown, and columns 14 to 23 are shown only in the parameter base.
            ' For example, column 15 is hidden in model base.
            DataGridView3.Columns(i).Visible = i <> 13 AndAlso (i < 14 Or calculationmode = "parameter base")
        Next

        ' The monthly table has 14 columns (Item, No. and twelve months), matching the 14 columns
        ' of extable5 that Button1_Click copies in.
        DataGridView4.AllowUserToAddRows = False
        DataGridView4.RowHeadersVisible = False
        DataGridView4.ReadOnly = True
        DataGridView4.Columns.Add("item", "Item")
        DataGridView4.Columns.Add("no", "No.")
        For m As Integer = 0 To 11
            DataGridView4.Columns.Add("m" & m, monthname(m))
        Next
        DataGridView4.Columns(0).Width = 110
        DataGridView4.Columns(1).Width = 35
    End Sub

    ''' <summary>
    ''' The default temperatures are written in the page's unit. The Fahrenheit values round to the
    ''' Celsius ones: 75 °F gives (75 − 32) × 5 / 9 = 23.9, which rounds to 24.
    ''' </summary>
    Private Sub Showdefaults()
        Dim f As Boolean = Not tempunitceliusflag
        ComboBox3.SelectedItem = "Office"
        ComboBox4.Text = "default"
        TextBox1.Text = If(f, "75", "24")
        TextBox2.Text = If(f, "61", "16")
        TextBox3.Text = If(f, "68", "20")
        TextBox4.Text = If(f, "68", "20")
        TextBox5.Text = "40"
        ' Cooling has one window, June to September, and the second cooling window (TextBox8 and
        ' TextBox9) stays empty, which Readmonthday reads as no window. Heating uses two windows,
        ' November to December and January to March, to span the year end.
        TextBox6.Text = "6/1"
        TextBox7.Text = "9/30"
        TextBox10.Text = "11/1"
        TextBox11.Text = "12/31"
        TextBox12.Text = "1/1"
        TextBox13.Text = "3/31"
        ' The default schedule is days 0 to 4 (Monday to Friday) from hour 8 to hour 17, ten hours
        ' a day, in both grids.
        For Each grid As DataGridView In {DataGridView1, DataGridView2}
            For d As Integer = 0 To 4
                For h As Integer = 8 To 17
                    grid(h, d).Value = True
                Next
            Next
        Next
        TextBox14.Text = "0"
        TextBox15.Text = "0"
        TextBox16.Text = "0"
        ' Selecting the first country raises ComboBox1_SelectedIndexChanged, which fills the city
        ' list and selects its first city.
        If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
    End Sub

    ''' <summary>Shows the values that pjxmlsetdataread loaded.</summary>
    Private Sub Showvalues()
        ' SelectedItem takes effect only for an item already in the list. Setting the country
        ' first raises the handler that fills ComboBox2, so the saved city can then be found.
        ComboBox1.SelectedItem = selectedcountry
        ComboBox2.SelectedItem = selectedcity
        ComboBox3.SelectedItem = buildingtype
        ComboBox4.Text = setload
        TextBox1.Text = startcool
        TextBox2.Text = startheat
        ' Only an EvercoolRoom stores these three values, so other building types leave the boxes
        ' empty.
        If buildingtype = "EvercoolRoom" Then
            TextBox3.Text = Tfl.ToString
            TextBox4.Text = Tfca.ToString
            TextBox5.Text = Rtio.ToString
        End If
        ' Monthday gives "" for month 0, so an unused window shows as an empty field.
        TextBox6.Text = Monthday(startmonth_c, startday_c)
        TextBox7.Text = Monthday(endmonth_c, endday_c)
        TextBox8.Text = Monthday(startmonth_c1, startday_c1)
        TextBox9.Text = Monthday(endmonth_c1, endday_c1)
        TextBox10.Text = Monthday(startmonth_h, startday_h)
        TextBox11.Text = Monthday(endmonth_h, endday_h)
        TextBox12.Text = Monthday(startmonth_h1, startday_h1)
        TextBox13.Text = Monthday(endmonth_h1, endday_h1)
        For d As Integer = 0 To 6
            For h As Integer = 0 To 23
                DataGridView1(h, d).Value = scheduletable_cool(h, d)
                DataGridView2(h, d).Value = scheduletable_heat(h, d)
            Next
        Next
        ' Rows that were never filled have nothing in column 0 and are skipped, so only the saved
        ' cases come back as grid rows.
        For i As Integer = 0 To extable3.GetLength(0) - 1
            If extable3(i, 0) <> "" Then
                Dim r As Integer = DataGridView3.Rows.Add()
                For k As Integer = 0 To 23
                    DataGridView3(k, r).Value = extable3(i, k)
                Next
            End If
        Next
        ' The three initial-cost parts are added together into one sum in Button1_Click.
        TextBox14.Text = initialcost(0).ToString
        TextBox15.Text = initialcost(1).ToString
        TextBox16.Text = initialcost(2).ToString
    End Sub

    Private Sub Showsettings()
        Label21.Text = "Electricity Price: " + electricfee.ToString + " " + currency + "/kWh" + vbCrLf +
                       "CO2 Factor: " + co2kg.ToString + " kg/kWh" + vbCrLf +
                       "Temperature Unit: " + If(tempunitceliusflag, "°C", "°F")
    End Sub

    ''' <summary>
    ''' A month of 0 marks an unused window and gives "". Otherwise the result is "M/D", for example
    ''' 6 and 1 give "6/1".
    ''' </summary>
    Private Shared Function Monthday(ByVal month As Integer, ByVal day As Integer) As String
        If month = 0 Then Return ""
        Return month.ToString + "/" + day.ToString
    End Function

    ''' <summary>Month and day of a "M/D" field; an empty field gives 0 and 0, no window.</summary>
    Private Shared Sub Readmonthday(ByVal text As String, ByRef month As Integer, ByRef day As Integer)
        ' For example, "9/30" gives 9 and 30, and "12" gives 12 and 0. Val reads text that is not
        ' a number as 0.
        Dim parts() As String = text.Split("/"c)
        month = Val(parts(0))
        day = If(parts.Length > 1, Val(parts(1)), 0)
    End Sub

    ''' <summary>A typed temperature in °C.</summary>
    Private Shared Function Celsius(ByVal text As String) As Integer
        ' Both branches round to a whole degree. In Fahrenheit, "75" gives (75 − 32) × 5 / 9 =
        ' 23.89, which rounds to 24, and "-40" gives -40.
        If tempunitceliusflag Then
            Return CInt(Math.Round(Val(text)))
        End If
        Return CInt(Math.Round((Val(text) - 32) * 5 / 9))
    End Function

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' city_pickup refills arrayList_city for the chosen country. Selecting the first city
        ' keeps ComboBox2 from holding an area of the previous country.
        ctry.city_pickup(ComboBox1.Text)
        ComboBox2.Items.Clear()
        For Each c As String In arrayList_city
            ComboBox2.Items.Add(c)
        Next
        If ComboBox2.Items.Count > 0 Then ComboBox2.SelectedIndex = 0
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        ' The load-flat and capacity-flat temperatures and the load ratio are EvercoolRoom's.
        Dim evercool As Boolean = ComboBox3.Text = "EvercoolRoom"
        ' Showing and hiding these controls follows the building type. Gatherinputs reads the
        ' boxes only for an EvercoolRoom.
        For Each c As Control In {Label9, Label10, Label11, TextBox3, TextBox4, TextBox5}
            c.Visible = evercool
        Next
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        ' inmodellistserach refills arrayList_indoor with the indoor units listed for this outdoor
        ' model.
        model.inmodellistserach(ComboBox5.Text)
        ComboBox6.Items.Clear()
        For Each m As String In arrayList_indoor
            ComboBox6.Items.Add(m)
        Next
        If ComboBox6.Items.Count > 0 Then ComboBox6.SelectedIndex = 0
    End Sub

    ''' <summary>Add Case: model base takes the chosen models, parameter base an empty row to type in.</summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' The limit of 9 matches the nine rows of extable3 and the third dimension of monthtotal.
        If DataGridView3.RowCount >= 9 Then
            MsgBox("9 Cases at Most!!")
            Exit Sub
        End If
        Dim r As Integer = DataGridView3.Rows.Add()
        ' The case number is its 1-based row position, which Button6_Click keeps after a removal.
        DataGridView3(0, r).Value = (r + 1).ToString
        If calculationmode = "model base" Then
            DataGridView3(1, r).Value = ComboBox5.Text
            DataGridView3(2, r).Value = ComboBox6.Text
        Else
            ' A new parameter row starts as compressor type 1 and Multi "B". Button1_Click makes
            ' multitype True only for "A".
            DataGridView3(1, r).Value = "1"
            DataGridView3(2, r).Value = "B"
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Without a current cell there is nothing to remove. Renumbering afterwards keeps column 0
        ' running 1 to n.
        If DataGridView3.CurrentCell Is Nothing Then Exit Sub
        DataGridView3.Rows.RemoveAt(DataGridView3.CurrentCell.RowIndex)
        For r As Integer = 0 To DataGridView3.RowCount - 1
            DataGridView3(0, r).Value = (r + 1).ToString
        Next
    End Sub

    ''' <summary>Puts the page's inputs into the shared values that the calculation and the save read.</summary>
    Private Sub Gatherinputs()
        ' Another page may have changed the shared project values since this one opened. Copying
        ' the page's own values back first makes the calculation and the save use this page's
        ' project.
        pjname = pagename
        calculationmode = pagemode
        createdate = pageheader(0)
        editdate = pageheader(1)
        customername = pageheader(2)
        installdate = pageheader(3)
        commissioningdate = pageheader(4)
        caldescription = pageheader(5)
        personincharge = pageheader(6)
        remark = pageheader(7)
        selectedcountry = ComboBox1.Text
        selectedcity = ComboBox2.Text
        buildingtype = ComboBox3.Text
        ' This looks up the building's load ratio by the index of its name, as described at
        ' buildingblrs.
        Blr = buildingblrs(Array.IndexOf(buildingnames, buildingtype))
        ' The text is trimmed because Button1_Click compares it with "default" and otherwise reads
        ' it with Val.
        setload = ComboBox4.Text.Trim
        startcool = TextBox1.Text
        startheat = TextBox2.Text
        ' Tac and Tah are whole degrees Celsius for the analysis. startcool and startheat keep the
        ' typed text in the page's unit for the save.
        Tac = Celsius(startcool)
        Tah = Celsius(startheat)
        If buildingtype = "EvercoolRoom" Then
            tloadflat = TextBox3.Text
            tcapabilityflat = TextBox4.Text
            ' The Tflxml and Tfcaxml values keep the typed numbers for the file, while Tfl and
            ' Tfca hold the same temperatures in °C for the calculation.
            Tflxml = CInt(Val(tloadflat))
            Tfcaxml = CInt(Val(tcapabilityflat))
            Tfl = Celsius(tloadflat)
            Tfca = Celsius(tcapabilityflat)
            Rtio = Val(TextBox5.Text)
        End If
        Readmonthday(TextBox6.Text, startmonth_c, startday_c)
        Readmonthday(TextBox7.Text, endmonth_c, endday_c)
        Readmonthday(TextBox8.Text, startmonth_c1, startday_c1)
        Readmonthday(TextBox9.Text, endmonth_c1, endday_c1)
        Readmonthday(TextBox10.Text, startmonth_h, startday_h)
        Readmonthday(TextBox11.Text, endmonth_h, endday_h)
        Readmonthday(TextBox12.Text, startmonth_h1, startday_h1)
        Readmonthday(TextBox13.Text, endmonth_h1, endday_h1)
        ' Both tables are created fresh on every gather, sized hour 0 to 23 by day 0 to 6 like the
        ' grid cells.
        ReDim scheduletable_cool(23, 6)
        ReDim scheduletable_heat(23, 6)
        For d As Integer = 0 To 6
            For h As Integer = 0 To 23
                ' A cell that was never ticked holds Nothing, and If turns it into False before
                ' the conversion.
                scheduletable_cool(h, d) = CBool(If(DataGridView1(h, d).Value, False))
                scheduletable_heat(h, d) = CBool(If(DataGridView2(h, d).Value, False))
            Next
        Next
        ' There are always nine rows. Rows past the grid's row count stay Nothing, and
        ' Button1_Click later writes the results into columns 0 and 3 to 12 of the used rows.
        ReDim extable3(8, 23)
        For r As Integer = 0 To DataGridView3.RowCount - 1
            For k As Integer = 0 To 23
                extable3(r, k) = If(DataGridView3(k, r).Value, "").ToString
            Next
        Next
        initialcost(0) = Val(TextBox14.Text)
        initialcost(1) = Val(TextBox15.Text)
        initialcost(2) = Val(TextBox16.Text)
    End Sub

    ''' <summary>1 for each weekday (Monday first) with any hour on in the schedule.</summary>
    Private Shared Function Dayflags(ByVal schedule(,) As Boolean) As Integer()
        ' For example, a schedule whose only ticked cell is Saturday at hour 10 gives 1 at index 5
        ' and 0 everywhere else.
        Dim flags(6) As Integer
        For d As Integer = 0 To 6
            For h As Integer = 0 To 23
                If schedule(h, d) Then flags(d) = 1
            Next
        Next
        Return flags
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Calculate works in this order: it checks the inputs, analyses the temperatures, runs
        ' each case, then fills the tables, the cost lists and the charts.
        Dim cases As Integer = DataGridView3.RowCount
        If cases = 0 Then
            MsgBox("Please Add at Least One Case!!")
            Exit Sub
        End If
        If ComboBox1.Text = "" Or ComboBox2.Text = "" Then
            MsgBox("Please Select the Country and the Area!!")
            Exit Sub
        End If
        ' calculated is reset right after the gather. Any early exit below therefore leaves the
        ' report unavailable until a run goes through.
        Gatherinputs()
        calculated = 0
        Dim evercool As Boolean = buildingtype = "EvercoolRoom"

        ' A room cooled all year counts every band; otherwise the cooling bands start at Tac.
        mintemp_c = If(evercool, bandbottom, Tac)
        ' The cooling bands run up to the top band, and the heating bands run from the bottom band
        ' up to Tah. For example, Tac 24 and Tah 16 give cooling bands 24 to 50 and heating bands
        ' -40 to 16.
        maxtemp_c = bandtop
        mintemp_h = bandbottom
        maxtemp_h = Tah
        ' Each weekday goes to tem_analysis as its own 0 or 1 argument, Monday first.
        Dim c() As Integer = Dayflags(scheduletable_cool)
        Dim h() As Integer = Dayflags(scheduletable_heat)
        Me.Cursor = Cursors.WaitCursor
        ' The last argument is True for the cooling run and False for the heating run.
        ' alltem_analysis then counts the whole range from bottom to top for the year-round chart.
        ctry.tem_analysis(selectedcountry, selectedcity, startmonth_c, startday_c, endmonth_c, endday_c, startmonth_c1, startday_c1, endmonth_c1, endday_c1, c(0), c(1), c(2), c(3), c(4), c(5), c(6), mintemp_c, maxtemp_c, True)
        ctry.tem_analysis(selectedcountry, selectedcity, startmonth_h, startday_h, endmonth_h, endday_h, startmonth_h1, startday_h1, endmonth_h1, endday_h1, h(0), h(1), h(2), h(3), h(4), h(5), h(6), mintemp_h, maxtemp_h, False)
        ctry.alltem_analysis(selectedcountry, selectedcity, bandbottom, bandtop)
        Me.Cursor = Cursors.Default

        Dim ap As New apfculation
        ' monthtotal is indexed (month, quantity, case). extable5 holds seven rows per case, so 3
        ' cases give rows 0 to 20, each with an item, a number and twelve months.
        ReDim monthtotal(11, 6, 8)
        ReDim extable5(cases * 7 - 1, 13)
        Dim yearcost As New ArrayList
        Dim monthlycost As New ArrayList
        ' The initial cost is the sum of the three parts and is added once, as the year-0 cost of
        ' every case.
        Dim initial As Single = initialcost(0) + initialcost(1) + initialcost(2)

        For r As Integer = 0 To cases - 1
            Dim listno As String = (r + 1).ToString
            If calculationmode = "model base" Then
                ' A return of 1 stops the whole calculation. Results of earlier cases stay in the
                ' grid, but calculated stays 0.
                If model.basemodelparameter(extable3(r, 1), extable3(r, 2)) = 1 Then
                    MsgBox("The Model Data of Case " + listno + " Is Not Complete! Please Check " + basemodel_xmlfile + "!!")
                    Exit Sub
                End If
            Else
                ' In the parameter base, the typed columns are read into the same shared ratings
                ' that basemodelparameter fills in model base. Val reads an empty cell as 0.
                comptype = Val(extable3(r, 1))
                multi = extable3(r, 2).Trim
                coolratedability = Val(extable3(r, 14))
                coolratedpower = Val(extable3(r, 15))
                coolhalfability = Val(extable3(r, 16))
                coolhalfpower = Val(extable3(r, 17))
                heatratedability = Val(extable3(r, 18))
                heatratedpower = Val(extable3(r, 19))
                heathalfability = Val(extable3(r, 20))
                heathalfpower = Val(extable3(r, 21))
                heatlowratedability = Val(extable3(r, 22))
                heatlowratedpower = Val(extable3(r, 23))
            End If
            ' Only the letter "A" sets multitype. Any other text, including "B", leaves it False.
            multitype = multi = "A"
            ' "default" takes the cooling rated capacity. Any other text is read as a number, so
            ' "5000" gives 5000.
            heatload = If(setload = "default", coolratedability, Val(setload))

            ' An EvercoolRoom uses the cooling-only routine. The return value -1 or 1 ends the run
            ' with the message for that case.
            Dim result As Integer = If(evercool, ap.jra4048_cool(comptype), ap.jra4048(comptype))
            If result = -1 Then
                MsgBox("Case " + listno + ": The Balance Point Falls Below the Load-flat Temperature!!")
                Exit Sub
            ElseIf result = 1 Then
                MsgBox("Case " + listno + ": The Compressor Type " + comptype.ToString + " Is Unknown!!")
                Exit Sub
            End If

            ' The totals are divided by 1000 to give kWh. For example, 1,200,000 plus 800,000
            ' gives 2000 kWh, which at a price of 0.25 costs 500.
            Dim kwh As Single = (totalCSTE + totalHSTE) / 1000
            Dim cost As Single = kwh * electricfee
            extable3(r, 0) = listno
            extable3(r, 3) = Format(totalCLoad / 1000, "0.0")
            extable3(r, 4) = Format(totalCSTE / 1000, "0.0")
            ' The seasonal factor is the load divided by the energy, shown as "-" when the energy
            ' is 0 to avoid dividing by zero. For example, 3,000,000 over 1,000,000 gives "3.00".
            extable3(r, 5) = If(totalCSTE > 0, Format(totalCLoad / totalCSTE, "0.00"), "-")
            extable3(r, 6) = Format(totalHLoad / 1000, "0.0")
            extable3(r, 7) = Format(totalHSTE / 1000, "0.0")
            extable3(r, 8) = Format(totalHeater / 1000, "0.0")
            extable3(r, 9) = If(totalHSTE > 0, Format(totalHLoad / totalHSTE, "0.00"), "-")
            ' The annual factor divides both seasons' loads by both seasons' energy together, so a
            ' zero-energy season still counts.
            extable3(r, 10) = If(totalCSTE + totalHSTE > 0, Format((totalCLoad + totalHLoad) / (totalCSTE + totalHSTE), "0.00"), "-")
            extable3(r, 11) = Format(cost, "0.0")
            extable3(r, 12) = Format(kwh * co2kg, "0.0")
            ' Only columns 0 to 12 are written back to the grid, so the typed ratings in columns
            ' 14 to 23 stay as they are.
            For k As Integer = 0 To 12
                DataGridView3(k, r).Value = extable3(r, k)
            Next

            ' Each year row holds the project name, the case number and the cumulative cost of
            ' years 0 to 12. For example, an initial cost of 1000 and a yearly cost of 500 give
            ' "1" for year 0 and "2" for year 2.
            Dim years(14) As String
            years(0) = pjname
            years(1) = listno
            ' The comparison (Form3) draws these in thousands of the currency.
            For y As Integer = 0 To 12
                years(y + 2) = ((initial + cost * y) / 1000).ToString
            Next
            yearcost.Add(years)
            ' A month's cost is its cooling plus heating energy in kWh times the price, in
            ' thousands. For example, 120,000 plus 30,000 gives 150 kWh, which at 0.2 costs 30 and
            ' is stored as "0.03".
            Dim months(13) As String
            months(0) = pjname
            months(1) = listno
            For m As Integer = 0 To 11
                months(m + 2) = ((monthdata(m, 1) + monthdata(m, 4)) / 1000 * electricfee / 1000).ToString
                For q As Integer = 0 To 6
                    ' monthtotal keeps every case's months, because monthdata holds only the case
                    ' just run and the monthly chart may show any case.
                    monthtotal(m, q, r) = monthdata(m, q)
                Next
            Next
            monthlycost.Add(months)
            For q As Integer = 0 To 6
                ' Case r takes rows r × 7 to r × 7 + 6. For example, the heating energy (q = 4) of
                ' case 2 (r = 1) is row 11.
                extable5(r * 7 + q, 0) = monthlabel(q)
                extable5(r * 7 + q, 1) = listno
                For m As Integer = 0 To 11
                    extable5(r * 7 + q, m + 2) = Math.Round(monthdata(m, q))
                Next
            Next
        Next

        ' The project's earlier rows are replaced, so its list numbers stay 1 to n.
        For Each list As ArrayList In {pj_yearcost, pj_monthlycost}
            ' The loop walks backwards, so RemoveAt never shifts a row that has not been checked
            ' yet.
            For i As Integer = list.Count - 1 To 0 Step -1
                ' Element 0 of each stored row is the project name, so all earlier rows of this
                ' project are dropped from both lists.
                If list(i)(0) = pjname Then list.RemoveAt(i)
            Next
        Next
        pj_yearcost.AddRange(yearcost)
        pj_monthlycost.AddRange(monthlycost)

        ' The monthly table is rebuilt from extable5, so a run with fewer cases leaves no old rows
        ' behind.
        DataGridView4.Rows.Clear()
        For i As Integer = 0 To extable5.GetLength(0) - 1
            Dim r As Integer = DataGridView4.Rows.Add()
            For k As Integer = 0 To 13
                DataGridView4(k, r).Value = extable5(i, k)
            Next
        Next

        ' The monthly chart shows the case whose row holds the current cell, or case 1 when there
        ' is none.
        Dim selected As Integer = If(DataGridView3.CurrentCell Is Nothing, 0, DataGridView3.CurrentCell.RowIndex)
        Drawcharts(cases, selected)
        ' This line is reached only when every case has gone through, and it is what enables the
        ' Excel report.
        calculated = cases
    End Sub

    ''' <summary>Clears a chart and gives it its area, title and legend.</summary>
    Private Sub Chartbase(ByVal chart As DataVisualization.Charting.Chart, ByVal title As String, ByVal axis As String)
        ' Everything is cleared first, so a repeated calculation redraws a chart instead of adding
        ' to the old one.
        chart.Series.Clear()
        chart.ChartAreas.Clear()
        chart.Legends.Clear()
        chart.Titles.Clear()
        Dim area As New DataVisualization.Charting.ChartArea
        area.Name = "ChartArea1"
        area.AxisX.Title = axis
        chart.ChartAreas.Add(area)
        Dim t As New DataVisualization.Charting.Title
        t.Name = "Title1"
        t.Text = title
        chart.Titles.Add(t)
        Dim legend As New DataVisualization.Charting.Legend
        legend.Name = "Legend1"
        chart.Legends.Add(legend)
    End Sub

    ''' <summary>Adds one column series of values over labels.</summary>
    Private Sub Chartseries(ByVal chart As DataVisualization.Charting.Chart, ByVal name As String, ByVal labels() As String, ByVal values() As Single)
        Dim data As New DataVisualization.Charting.Series
        data.Name = name
        data.ChartType = DataVisualization.Charting.SeriesChartType.Column
        chart.Series.Add(data)
        ' The labels become the x values and the numbers become the y values, one column per
        ' label.
        data.Points.DataBindXY(labels, New IEnumerable() {values})
    End Sub

    ''' <summary>Keeps the chart's picture in stream for the report.</summary>
    Private Sub Chartsave(ByVal chart As DataVisualization.Charting.Chart, ByVal stream As IO.MemoryStream)
        ' The stream is emptied before saving, so the new picture replaces the previous one
        ' instead of following it.
        stream.SetLength(0)
        chart.SaveImage(stream, Imaging.ImageFormat.Png)
    End Sub

    ''' <summary>The hours of each whole degree from low up, a column each.</summary>
    Private Sub Bandchart(ByVal chart As DataVisualization.Charting.Chart, ByVal title As String, ByVal low As Integer, ByVal counts() As Integer, ByVal stream As IO.MemoryStream)
        ' One column per count, labelled from low upward. For example, a low of 24 with 27 counts
        ' gives labels 24 to 50.
        Dim labels(counts.Length - 1) As String
        Dim hours(counts.Length - 1) As Single
        For i As Integer = 0 To counts.Length - 1
            labels(i) = (low + i).ToString
            hours(i) = counts(i)
        Next
        ' The axis always reads °C, because the bands come from Tac, Tah and the band ends, which
        ' are all in °C.
        Chartbase(chart, title, "°C")
        Chartseries(chart, "Hours", labels, hours)
        Chartsave(chart, stream)
    End Sub

    Private Sub Drawcharts(ByVal cases As Integer, ByVal selected As Integer)
        ' Each chart keeps its picture in its own stream, from stream1 to stream5.
        Bandchart(Chart1, "Cooling Hours per Temperature Band", mintemp_c, temparray_c, stream1)
        Bandchart(Chart2, "Heating Hours per Temperature Band", mintemp_h, temparray_h, stream2)

        Chartbase(Chart3, "Monthly Loads and Energy of Case " + (selected + 1).ToString, "Month")
        For Each q As Integer In {0, 1, 3, 4}
            Dim values(11) As Single
            For m As Integer = 0 To 11
                ' The monthly values are in the same units as the annual totals and are divided by
                ' 1000 for the kWh axis.
                values(m) = monthtotal(m, q, selected) / 1000
            Next
            Chartseries(Chart3, monthlabel(q) + " (kWh)", monthname, values)
        Next
        Chartsave(Chart3, stream3)

        ' Side by side only when there are cases to compare; the report leaves it out otherwise.
        If cases > 1 Then
            Dim listnos(cases - 1) As String
            Dim cooling(cases - 1) As Single
            Dim heating(cases - 1) As Single
            For r As Integer = 0 To cases - 1
                listnos(r) = (r + 1).ToString
                ' The values are read back from the formatted kWh text in columns 4 and 7, so they
                ' carry its one-decimal rounding.
                cooling(r) = Val(extable3(r, 4))
                heating(r) = Val(extable3(r, 7))
            Next
            Chartbase(Chart4, "Annual Energy of the Cases", "Case")
            Chartseries(Chart4, "Cooling Energy (kWh)", listnos, cooling)
            Chartseries(Chart4, "Heating Energy (kWh)", listnos, heating)
            Chartsave(Chart4, stream4)
        Else
            ' With a single case, the comparison chart and its stream are emptied, so an earlier
            ' comparison is neither shown nor kept.
            Chart4.Series.Clear()
            stream4.SetLength(0)
        End If

        ' The year-round chart starts at the bottom band, to match the range that alltem_analysis
        ' counted.
        Bandchart(Chart5, "Year-round Temperature Distribution", bandbottom, temparray_ch, stream5)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Saving needs a project name, because the page is stored in the data file under that
        ' name.
        If pjname = "" Then
            MsgBox("This Page Has No Project! Please Create a Project in the History List and Open Its Calculation Page to Save.")
            Exit Sub
        End If
        Gatherinputs()
        Dim pj As New projectinformation
        ' A read returning -1 picks action 1, and any other return picks action 2. The write
        ' counts as saved only when it returns the same action number.
        Dim action As Integer = If(pj.pjxmlsetdataread(projectdataFilename, pjname, True) = -1, 1, 2)
        If pj.pjxmlsetdatawrite(projectdataFilename, pjname, action) <> action Then
            MsgBox("Failed to Save the Pj Data. Please Check " + projectdataFilename + "!!")
            Exit Sub
        End If
        MsgBox("Pj Data Has Been Saved!!")
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' calculated is 0 until a Calculate run finishes every case, so the report is never
        ' written from a partial run.
        If calculated = 0 Then
            MsgBox("No Data Is Available, Please Try After 'Calculate'!!")
            Exit Sub
        End If
        SaveFileDialog1.Filter = "xls(*.xls)|*.xls|all files(*.*)|*.*"
        SaveFileDialog1.DefaultExt = "xls"
        If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then
            Exit Sub
        End If
        ' The chosen path goes into the shared saveexcelFilename before the report is written.
        saveexcelFilename = SaveFileDialog1.FileName

        Dim efp As New exceltable
        ' The wait dialog is painted through its Refresh override before excel_table_graph holds
        ' the UI thread, and it is closed and disposed once the file is written.
        Dialog1.StartPosition = FormStartPosition.CenterScreen
        Dialog1.sendreport()
        Dialog1.Show()
        Dialog1.Refresh()
        efp.excel_table_graph(saveexcelFilename, calculated)
        Dialog1.Close()
        Dialog1.Dispose()
        ' Activate brings this page back to the front after the wait dialog closes.
        Me.Activate()
        MsgBox("Excel Report File Has Been Completed!!")
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

End Class
