''' <summary>Jobs 16 and 17: the costs of projects calculated on the calculation page compared, and the report.</summary>
Public Class ComparisonTests

    ''' <summary>A project created in the history, opened from the list, calculated with one case of
    ''' the indoor model and saved, as a user does it; its annual cost as the page shows it.</summary>
    Private Shared Function Calculate(ByVal f As Form1, ByVal name As String, ByVal indoor As String, ByVal initial As String) As Double
        calculationmode = "model base"
        Call New projectinformation().pjxmlfileedit(name, 1)
        f.DataGridView1.Rows.Add(f.DataGridView1.RowCount + 1, name, "", "", "", "", "", "model base", "", "", "")
        selectedrow = f.DataGridView1.RowCount - 1
        f.ToolStripButton19.PerformClick()
        Dim p As Form2 = Application.OpenForms.OfType(Of Form2).Last()
        p.TextBox14.Text = initial
        p.TabControl1.SelectedTab = p.TabPage2
        p.ComboBox5.SelectedItem = "OD-50M"
        p.ComboBox6.SelectedItem = indoor
        p.Button5.PerformClick()
        p.Button1.PerformClick()
        p.Button2.PerformClick()
        Calculate = Val(p.DataGridView3(11, 0).Value)
        p.Close()
    End Function

    Private Shared Sub Pick(ByVal c As Form3, ByVal name As String, ByVal listno As String)
        c.ComboBox1.SelectedItem = name
        If listno <> "" Then c.DataGridView1(1, c.DataGridView1.RowCount - 1).Value = listno
    End Sub

    Private Shared Function Values(ByVal chart As DataVisualization.Charting.Chart, ByVal series As String) As Double()
        Return chart.Series(series).Points.Select(Function(p) p.YValue).ToArray()
    End Function

    <Fact>
    Public Sub Compare_TwoCalculatedProjects_DrawsYearlyAndMonthlyCosts_AndReportsBothCharts()
        Workspace.Open()
        CalculationTests.WriteClimate()
        Dim report As String = Path.Combine(currentdir, "comparison.xls")
        Dim f As Form1 = StartForm1()
        ' The fee and currency are set after StartForm1 because loading Form1 reads the settings
        ' row into these globals (see StartTests), which would otherwise overwrite them.
        electricfee = 30
        currency = "JPY"
        Using robot As New Robot
            ' Only Alpha's annual cost is kept; Beta is calculated just so it has cost data to
            ' compare.
            Dim cost As Double = Calculate(f, "Alpha", "ID-25W", "100000")
            Calculate(f, "Beta", "ID-50C", "150000")
            ' Gamma gets a history entry but is never calculated. It is therefore listed in the
            ' comparison combo, but picking it is refused.
            Call New projectinformation().pjxmlfileedit("Gamma", 1)
            f.ToolStripButton27.PerformClick()
            Dim c As Form3 = Application.OpenForms.OfType(Of Form3).Last()
            ' The combo lists every history entry in creation order, whether calculated or not.
            Assert.Equal({"Alpha", "Beta", "Gamma"}, c.ComboBox1.Items.Cast(Of String).ToArray())

            Pick(c, "Gamma", "")
            Assert.Equal("This Pj has never been caluclated or ProjectdataFile  error!!", robot.Messages.Last())
            Pick(c, "Alpha", "1")
            c.Button1.PerformClick()
            ' With one project in the grid, Button1 refuses to compare.
            Assert.Equal("Please select at least 2 Pjs!!", robot.Messages.Last())
            Pick(c, "Beta", "1")
            ' Only the two accepted picks added rows; the refused Gamma pick added none.
            Assert.Equal(2, c.DataGridView1.RowCount)
            Dim shown As Integer = robot.Messages.Count
            c.Button1.PerformClick()
            ' A comparison of two projects shows no message at all, so the message count must not
            ' change.
            Assert.Equal(shown, robot.Messages.Count)

            ' Each pj_yearcost entry is a string array with the project name at index 0 and
            ' plotted values from index 2 on. Single fails the test unless exactly one entry has
            ' that name.
            Dim alpha() As String = pj_yearcost.Cast(Of String()).Single(Function(v) v(0) = "Alpha")
            Dim beta() As String = pj_monthlycost.Cast(Of String()).Single(Function(v) v(0) = "Beta")
            Dim yearly() As Double = Values(c.Chart1, "Alpha List No1Cost")
            ' Both sides pass through CSng, so the chart points are expected to equal the cost
            ' strings rounded to single precision.
            Assert.Equal(alpha.Skip(2).Select(Function(v) CDbl(CSng(v))).ToArray(), yearly)
            ' Thousands of the currency, as the axes say.
            Assert.Equal(100, yearly(0))
            ' Worked case: an initial cost of 100000 gives 100 at year 0, and each yearly step
            ' adds the annual cost in thousands, checked to three decimals.
            Assert.Equal(cost / 1000, yearly(1) - yearly(0), 3)
            ' The step from point 11 to point 12 must equal the first step, so the cost keeps
            ' growing at the same rate to the last year.
            Assert.Equal(yearly(1) - yearly(0), yearly(12) - yearly(11), 3)
            ' Beta's initial cost of 150000 gives 150 as its first point.
            Assert.Equal(150, Values(c.Chart1, "Beta List No1Cost")(0))
            Assert.Equal(beta.Skip(2).Select(Function(v) CDbl(CSng(v))).ToArray(), Values(c.Chart2, "Beta List No1Cost"))
            ' Alpha's monthly points on Chart2 must add up to its annual cost in thousands.
            Assert.Equal(cost / 1000, Values(c.Chart2, "Alpha List No1Cost").Sum(), 3)

            ' The report shows the charts of the last comparison.
            c.Chart1.Width = 640
            ' The widths are set before Button1 runs the comparison again. The pictures in the
            ' report are then expected to be exactly 640 and 600 pixels wide.
            c.Chart2.Width = 600
            c.Button1.PerformClick()
            ' The save path is queued for SaveFileDialog1 before Button2 asks for it.
            robot.ChooseFile(c.SaveFileDialog1, report)
            c.Button2.PerformClick()
            Assert.Equal("Excel Cost Copmarison Graph File Has Been Completed!!", robot.Messages.Last())
            c.Close()
        End Using
        f.Hide()
        Using stream As New FileStream(report, FileMode.Open)
            ' The report is read back with NPOI: only the pictures drawn on the sheet named
            ' "Graph" are inspected.
            Dim pictures = CType(New HSSFWorkbook(stream).GetSheet("Graph").DrawingPatriarch, HSSFPatriarch).Children.OfType(Of HSSFPicture)()
            ' Chart1's picture is anchored at column 0, row 3 and Chart2's at column 0, row 15, in
            ' the order the drawing holds them.
            Assert.Equal({"0,3", "0,15"}, pictures.Select(Function(x) CType(x.Anchor, HSSFClientAnchor).Col1 & "," & CType(x.Anchor, HSSFClientAnchor).Row1).ToArray())
            Assert.Equal({640, 600}, pictures.Select(Function(x) New Bitmap(New MemoryStream(x.PictureData.Data)).Width).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub Compare_RefusesFourProjects_AndDeleteSelectedPjRemovesARow()
        Workspace.Open()
        Dim n As New projectinformation
        calculationmode = "model base"
        ' The schedule and table arrays are given bounds 0..23 by 0..6, 0..23 by 0..6 and 0..8 by
        ' 0..23 before pjxmlsetdatawrite is called for each project.
        ReDim scheduletable_cool(23, 6)
        ReDim scheduletable_heat(23, 6)
        ReDim extable3(8, 23)
        For Each name As String In {"A1", "A2", "A3", "A4"}
            n.pjxmlfileedit(name, 1)
            ' Unlike Gamma above, each project gets both a history entry and a project data entry,
            ' so picking it adds a grid row.
            n.pjxmlsetdatawrite(projectdataFilename, name, 1)
        Next
        Using robot As New Robot
            Dim c As New Form3
            c.Show()
            For Each name As String In {"A1", "A2", "A3", "A4"}
                Pick(c, name, "")
            Next
            Assert.Equal(4, c.DataGridView1.RowCount)
            c.Button1.PerformClick()
            ' The array holds exactly one message, so the four picks themselves showed none and
            ' only the compare was refused.
            Assert.Equal({"Please select less than 3 Pjs!!"}, robot.Messages)
            c.DataGridView1.CurrentCell = c.DataGridView1(0, 1)
            c.Button4.PerformClick()
            ' Removing row 1 (A2) shifts A3 and A4 up, leaving three rows in their original order.
            Assert.Equal({"A1", "A3", "A4"}, Enumerable.Range(0, 3).Select(Function(r) CStr(c.DataGridView1(0, r).Value)).ToArray())
            c.Close()
        End Using
    End Sub

End Class
