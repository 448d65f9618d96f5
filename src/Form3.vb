' Lets the user pick two or three projects and a list number for each, then draws two comparison
' charts. One is a line chart of running cost from the initial value through year 12; the other is
' a column chart of monthly electricity cost. Form3_Load fills the combo box, and
' ComboBox1_SelectedIndexChanged adds one grid row per project, each with a combo cell of list
' numbers. Button1_Click reads the grid and calls mschart1 and then mschart2, which render their
' charts as BMP images into streamc3 and streamc4. Button2_Click continues only when both streams
' hold data and graphflag is set, then hands a chosen .xls filename to exceltable.excel_pj_graph.
Imports System.IO
Public Class Form3

    ''' <summary>
    ''' Names of the selected projects, indexes 0 to 2, filled by Button1_Click from grid column 0;
    ''' index 2 is only rewritten when three rows are selected.
    ''' </summary>
    Dim projectname(2) As String
    ''' <summary>
    ''' Currency of the first project accepted into the grid; every later project must match it.
    ''' </summary>
    Dim _currency As String
    ''' <summary>
    ''' List number chosen for each selected project, read from grid column 1; 0 means nothing was
    ''' chosen.
    ''' </summary>
    Dim datanumber(2) As Integer
    ''' <summary>
    ''' Number of projects accepted since load; the currency check only applies once this is at
    ''' least 1.
    ''' </summary>
    Dim count As Integer
    ''' <summary>
    ''' True only after both charts were drawn by the last Button1 click; Button2_Click requires it
    ''' before exporting.
    ''' </summary>
    Dim graphflag As Boolean

    Private Sub Form3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Resets all per-session state so reopening the form starts from an empty selection.
        ComboBox1.Items.Clear()
        _currency = ""
        count = 0
        graphflag = False
        Dim pj As New projectinformation
        Dim value() As String

        ' A return of 0 is treated as success, and the first element of each arrayList_pjlist
        ' entry is the project name offered in the combo box.
        If pj.pjxmlfileread() = 0 Then
            For Each value In arrayList_pjlist
                ComboBox1.Items.Add(value(0))
            Next
        Else
            MsgBox("Failed  to Read Pj file!!")
            Exit Sub
        End If
        ' With an empty project list the load stops here, before the grid is configured.
        If ComboBox1.Items.Count() = 0 Then
            MsgBox("2 Projects are required!!")
            Exit Sub
        End If

        DataGridView1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        ' No blank new-row line, so RowCount equals the number of projects actually added; the
        ' row-count checks in Button1_Click and the combo handler rely on this.
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.Font = New Font("Black", 7, FontStyle.Regular)
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ' Single full-row selection, so Button4 removes exactly one project.
        DataGridView1.MultiSelect = False

    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim number As Integer = 2

        graphflag = False
        ' Only 2 or 3 rows pass; for example, 4 rows or 1 row stop here with a message.
        If DataGridView1.RowCount() >= 4 Then
            MsgBox("Please select less than 3 Pjs!!")
            Exit Sub

        ElseIf DataGridView1.RowCount() <= 1 Then
            MsgBox("Please select at least 2 Pjs!!")
            Exit Sub
        End If

        projectname(0) = DataGridView1(0, 0).Value.ToString()
        ' Column 1 holds a combo cell whose string value converts implicitly to Integer; an
        ' unchosen cell has no value and converts to 0, which the next check catches.
        datanumber(0) = DataGridView1(1, 0).Value
        projectname(1) = DataGridView1(0, 1).Value.ToString()
        datanumber(1) = DataGridView1(1, 1).Value
        If datanumber(0) = 0 Or datanumber(1) = 0 Then
            MsgBox("Please select List Number of Each Pj in  the Left Table!! " & "If you can not select List Number, Try After 'Calculation'　at Each Project !!")
            Exit Sub

        ElseIf DataGridView1.RowCount() = 3 Then
            number = 3
            projectname(2) = DataGridView1(0, 2).Value.ToString()
            datanumber(2) = DataGridView1(1, 2).Value
            If datanumber(2) = 0 Then
                MsgBox("Please select List Number of Each Pj in  the Left Table!! " & "If you can not select List Number, Try After 'Calculation'　at Each Project !!")
                Exit Sub
            End If

        End If

        ' number tells both chart methods how many series to add; with 2, the third name and
        ' number are passed but not plotted.
        mschart1(number, projectname(0), datanumber(0), projectname(1), datanumber(1), projectname(2), datanumber(2))
        mschart2(number, projectname(0), datanumber(0), projectname(1), datanumber(1), projectname(2), datanumber(2))
        ' Set only after both images were written, so an early exit above leaves Button2_Click
        ' refusing to export.
        graphflag = True

    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim efp As New exceltable

        'saveexcelFilenameクリア
        saveexcelFilename = ""

        ' A nonzero length means mschart1 and mschart2 have each saved an image into their stream.
        If streamc3.Length > 0 AndAlso streamc4.Length > 0 AndAlso graphflag = True Then

            'イメージファイル存在
            If MessageBox.Show("Do You Create Pj Cost Comparison Report File ? " & "If Yes,click 'Yes' Button ,Then Set The Filename of the Report File. ",
                               "Report File",
                             MessageBoxButtons.YesNo,
                             MessageBoxIcon.Question) = DialogResult.Yes Then

                saveexcelFilename = ""
                SaveFileDialog1.Filter = "xls(*.xls)|*.xls|all files(*.*)|*.*"
                SaveFileDialog1.DefaultExt = "xls"
                ' Cancelling leaves saveexcelFilename empty, so the check below ends the click
                ' without writing anything.
                If SaveFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If

                saveexcelFilename = SaveFileDialog1.FileName
            End If

        Else
            MsgBox("No Data Is Available,Please try After 'Calculation'　at Each Project !!")
            Exit Sub
        End If


        ' The filename is also empty when the user answered No to the question above.
        If saveexcelFilename = "" Then
            Exit Sub
        Else
            ' Dialog1 is shown modelessly and refreshed so it paints as a notice before the
            ' blocking Excel export runs on this thread.
            Dialog1.StartPosition = FormStartPosition.CenterScreen

            Call Dialog1.sendreport()
            Call Dialog1.Show()
            Call Dialog1.Refresh()

            ' Only the filename is passed; the chart images it needs were left in streamc3 and
            ' streamc4 by the last Button1 click.
            Call efp.excel_pj_graph(saveexcelFilename)
            Call Dialog1.Close()
            Call Dialog1.Dispose()
            Call Me.Activate()
            Call Me.Refresh()
            MsgBox("Excel Cost Copmarison Graph File Has Been Completed!!")
        End If

    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.Close()
        Me.Dispose()
    End Sub
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim n As Integer
        ' Nothing to remove when no cell is current, for example on an empty grid.
        If DataGridView1.CurrentCell Is Nothing Then
            Exit Sub
        End If
        n = DataGridView1.CurrentCell.RowIndex
        ' Bounds guard on the row index before removal; the removed project can then be added
        ' again from the combo box.
        If n < DataGridView1.RowCount() AndAlso n >= 0 Then
            DataGridView1.Rows.RemoveAt(n)
        End If
    End Sub

    ''' <summary>
    ''' Adds the chosen project as a new grid row, unless it is already listed, its data cannot be
    ''' read, or its currency differs from the first accepted project.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged

        Dim combocell As New DataGridViewComboBoxCell()
        Dim pj As New projectinformation
        Dim k As Integer
        Dim datacount As Integer
        Dim flag As Boolean
        Dim value() As String

        ' Adding is refused only once four rows exist; Button1_Click separately accepts just two
        ' or three.
        If DataGridView1.RowCount >= 4 Then
            MsgBox("Please select less than 3 Pjs!!")
            Exit Sub
        End If
        Dim row As New DataGridViewRow()
        row.CreateCells(DataGridView1)
        flag = False
        For k = 0 To DataGridView1.RowCount() - 1
            ' Compares against the trimmed combo text, so a project already in column 0 sets flag
            ' and nothing is added.
            If DataGridView1(0, k).Value = ComboBox1.Text.Trim() Then
                flag = True
            End If
        Next

        If flag = False Then

            row.Cells(0).Value = ComboBox1.Text.Trim()
            ' A nonzero return is treated as failure; on zero the code goes on to use currency and
            ' pj_yearcost.
            datacount = pj.pjxmlsetdataread(projectdataFilename, ComboBox1.Text.Trim(), True)
            If datacount <> 0 Then
                MsgBox("This Pj has never been caluclated or ProjectdataFile  error!!")
                Exit Sub
            Else
                ' For example, if the first accepted project had one currency and the second
                ' another, the second is rejected and no row is added.
                If _currency <> currency AndAlso count >= 1 Then
                    MsgBox("Currency is differnt,please use same Currency!!")
                    Exit Sub
                End If
                _currency = currency
                count = count + 1
            End If

            ' The offered list numbers are a running count of this project's pj_yearcost rows:
            ' three matching rows give the items "1", "2" and "3".
            datacount = 0

            For Each value In pj_yearcost
                If ComboBox1.Text.Trim() = value(0) Then
                    datacount = datacount + 1
                    combocell.Items.Add(datacount.ToString())
                End If
            Next

            DataGridView1.Rows.Add(row)

            ' The row is added first, and then its column 1 cell is replaced by the combo cell at
            ' the new last index.
            DataGridView1(1, DataGridView1.RowCount - 1) = combocell

        End If

    End Sub

    ''' <summary>
    ''' Draws the running-cost line chart in Chart1 and saves it as a BMP into streamc3.
    ''' </summary>
    Private Sub mschart1(ByVal number As Integer, ByVal pj1 As String, ByVal nu1 As Integer, ByVal pj2 As String, ByVal nu2 As Integer, ByVal pj3 As String, ByVal nu3 As Integer)
        ' グラフ初期化 
        Chart1.Series.Clear()
        ' Clearing everything first lets repeated Button1 clicks rebuild the chart without
        ' leftover series or areas.
        Chart1.ChartAreas.Clear()
        Chart1.Legends.Clear()
        Chart1.Titles.Clear()
        Chart1.Annotations.Clear()

        ' グラフのベース作成  
        Dim ca = New System.Windows.Forms.DataVisualization.Charting.ChartArea
        ca.Name = "ChartArea1"
        Chart1.Visible = True
        ca.BackColor = Color.AntiqueWhite
        Chart1.ChartAreas.Add(ca)
        ' データ作成  
        Dim data1 = New System.Windows.Forms.DataVisualization.Charting.Series
        Dim data2 = New System.Windows.Forms.DataVisualization.Charting.Series
        Dim data3 = New System.Windows.Forms.DataVisualization.Charting.Series
        Dim legend As System.Windows.Forms.DataVisualization.Charting.Legend

        'シリーズ名設定
        data1.Name = pj1 & " List No" & nu1.ToString() & "Cost"
        data2.Name = pj2 & " List No" & nu2.ToString() & "Cost"
        data3.Name = pj3 & " List No" & nu3.ToString() & "Cost"

        ' Series are later looked up by this exact string, for example "A List No2Cost" for
        ' project A with list number 2, so both builds of the name must stay identical.
        Chart1.Series.Add(data1)
        If number = 2 Or number = 3 Then
            Chart1.Series.Add(data2)
        End If
        If number = 3 Then
            Chart1.Series.Add(data3)
        End If

        ' Three projects by 13 values: value(2) through value(14) of a matching pj_yearcost row
        ' map to z(,0) "Ini" through z(,12) "12Y".
        Dim z(2, 12) As Single
        Dim value() As String

        'データセット呼出し
        For Each value In pj_yearcost
            ' Name and list number must both match, with value(1) converted for the comparison; if
            ' several rows match, the last one wins, and a project with no match keeps zeros.
            If pj1 = value(0) AndAlso nu1 = value(1) Then
                For i = 2 To 14
                    z(0, i - 2) = value(i)
                Next
            End If

            If pj2 = value(0) AndAlso nu2 = value(1) Then
                For i = 2 To 14
                    z(1, i - 2) = value(i)
                Next
            End If

            If pj3 = value(0) AndAlso nu3 = value(1) Then
                For i = 2 To 14
                    z(2, i - 2) = value(i)
                Next
            End If
        Next

        Dim x1(12) As Single
        Dim x2(12) As Single
        Dim x3(12) As Single

        For i = 0 To 12
            ' An empty or unset project name leaves its series at all zeros.
            If pj1 <> "" Then
                x1(i) = z(0, i)
            End If
            If pj2 <> "" Then
                x2(i) = z(1, i)
            End If
            If pj3 <> "" Then
                x3(i) = z(2, i)
            End If
        Next

        ' 13 labels, one for each of the 13 values copied per project.
        Dim chartx As String() = New String() {"Ini", "1Y", "2Y", "3Y", "4Y", "5Y", "6Y", "7Y", "8Y", "9Y", "10Y", "11Y", "12Y"}

        ' データの設定   
        Chart1.Series(pj1 & " List No" & nu1.ToString() & "Cost").Points.DataBindXY(chartx, New IEnumerable() {x1})
        ' DataBindXY pairs each label with the value at the same index in the array.
        If number = 2 Or number = 3 Then
            Chart1.Series(pj2 & " List No" & nu2.ToString() & "Cost").Points.DataBindXY(chartx, New IEnumerable() {x2})
        End If
        If number = 3 Then
            Chart1.Series(pj3 & " List No" & nu3.ToString() & "Cost").Points.DataBindXY(chartx, New IEnumerable() {x3})
        End If

        'ベース部分
        Chart1.BackGradientStyle = DataVisualization.Charting.GradientStyle.TopBottom
        Chart1.BackColor = Color.Silver
        Chart1.BackSecondaryColor = Color.DarkGray

        'タイトル
        Dim title1 = New System.Windows.Forms.DataVisualization.Charting.Title
        title1.Name = "Title1"
        title1.Text = "Running Cost Comparison Analysis"
        title1.Alignment = ContentAlignment.TopCenter
        title1.Font = New Font("MS UI Gothic", 10, FontStyle.Bold)
        title1.ForeColor = Color.Navy
        title1.ShadowColor = Color.Gray
        title1.ShadowOffset = 1
        Chart1.Titles.Add(title1)

        Chart1.ChartAreas("ChartArea1").AxisX.Title = "Year"
        Chart1.ChartAreas("ChartArea1").AxisX.TitleFont = New Font("MS UI Gothic", 10, FontStyle.Bold)

        Dim title2 = New System.Windows.Forms.DataVisualization.Charting.Title
        title2.Name = "Title2"
        ' currency holds the value from the last project read, which the currency check keeps
        ' equal to _currency.
        title2.Text = "Total Cost:UNIT K" & currency
        title2.Alignment = ContentAlignment.MiddleCenter
        title2.Docking = System.Windows.Forms.DataVisualization.Charting.Docking.Left
        title2.Font = New Font("MS UI Gothic", 10, FontStyle.Bold)

        title2.TextOrientation = System.Windows.Forms.DataVisualization.Charting.TextOrientation.Rotated90
        Chart1.Titles.Add(title2)

        legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        legend.Name = "Legend1"
        legend.Alignment = System.Drawing.StringAlignment.Far
        legend.Docking = System.Windows.Forms.DataVisualization.Charting.Docking.Top
        legend.BackColor = Color.Transparent
        Chart1.Legends.Add(legend)

        data1.ChartType = DataVisualization.Charting.SeriesChartType.Line
        data1.MarkerColor = Color.RoyalBlue
        data1.MarkerStyle = DataVisualization.Charting.MarkerStyle.Diamond
        data1.MarkerSize = 8
        Chart1.Series(pj1 & " List No" & nu1.ToString() & "Cost")("PointWidth") = "0.6"
        Chart1.Series(pj1 & " List No" & nu1.ToString() & "Cost").Color = Color.RoyalBlue
        If number = 2 Or number = 3 Then
            data2.ChartType = DataVisualization.Charting.SeriesChartType.Line
            data2.MarkerColor = Color.Orange
            data2.MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
            data2.MarkerSize = 8
            Chart1.Series(pj2 & " List No" & nu2.ToString() & "Cost")("PointWidth") = "0.6"
            Chart1.Series(pj2 & " List No" & nu2.ToString() & "Cost").Color = Color.Orange
        End If
        If number = 3 Then
            data3.ChartType = DataVisualization.Charting.SeriesChartType.Line
            data3.MarkerColor = Color.Crimson
            data3.MarkerStyle = DataVisualization.Charting.MarkerStyle.Square
            data3.MarkerSize = 8
            Chart1.Series(pj3 & " List No" & nu3.ToString() & "Cost")("PointWidth") = "0.6"
            Chart1.Series(pj3 & " List No" & nu3.ToString() & "Cost").Color = Color.Crimson
        End If

        ' Truncating first makes the stream hold only this image, and Button2_Click tests its
        ' length.
        streamc3.SetLength(0)
        Chart1.SaveImage(streamc3, Imaging.ImageFormat.Bmp)

    End Sub

    ''' <summary>
    ''' Same structure as mschart1, but draws a column chart of 12 monthly values from
    ''' pj_monthlycost into Chart2 and saves it into streamc4.
    ''' </summary>
    Private Sub mschart2(ByVal number As Integer, ByVal pj1 As String, ByVal nu1 As Integer, ByVal pj2 As String, ByVal nu2 As Integer, ByVal pj3 As String, ByVal nu3 As Integer)
        ' グラフ初期化 
        Chart2.Series.Clear()
        ' The area is named "ChartArea2", and the axis setup below looks it up by that name.
        Chart2.ChartAreas.Clear()
        Chart2.Legends.Clear()
        Chart2.Titles.Clear()
        Chart2.Annotations.Clear()

        ' グラフのベース作成  
        Dim ca = New System.Windows.Forms.DataVisualization.Charting.ChartArea
        ca.Name = "ChartArea2"
        Chart2.Visible = True
        ca.BackColor = Color.AntiqueWhite
        Chart2.ChartAreas.Add(ca)
        ' データ作成  
        Dim data1 = New System.Windows.Forms.DataVisualization.Charting.Series
        Dim data2 = New System.Windows.Forms.DataVisualization.Charting.Series
        Dim data3 = New System.Windows.Forms.DataVisualization.Charting.Series
        Dim legend As System.Windows.Forms.DataVisualization.Charting.Legend
        'シリーズ名設定
        data1.Name = pj1 & " List No" & nu1.ToString() & "Cost"
        data2.Name = pj2 & " List No" & nu2.ToString() & "Cost"
        data3.Name = pj3 & " List No" & nu3.ToString() & "Cost"
        Chart2.Series.Add(data1)
        If number = 2 Or number = 3 Then
            Chart2.Series.Add(data2)
        End If
        If number = 3 Then
            Chart2.Series.Add(data3)
        End If

        ' 12 values per project, the monthly electricity costs in value(2) to value(13) of the
        ' pj_monthlycost rows, one per label Jan to Dec.
        Dim z(2, 11) As Single
        Dim value() As String

        'データセット呼出し
        For Each value In pj_monthlycost
            ' Same matching rule as mschart1: the last matching row wins, and an unmatched project
            ' stays at zero.
            If pj1 = value(0) AndAlso nu1 = value(1) Then
                For i = 2 To 13
                    z(0, i - 2) = value(i)
                Next
            End If

            If pj2 = value(0) AndAlso nu2 = value(1) Then
                For i = 2 To 13
                    z(1, i - 2) = value(i)
                Next
            End If

            If pj3 = value(0) AndAlso nu3 = value(1) Then
                For i = 2 To 13
                    z(2, i - 2) = value(i)
                Next
            End If
        Next

        Dim x1(11) As Single
        Dim x2(11) As Single
        Dim x3(11) As Single

        ' An empty or unset name leaves its column values at zero.
        For i = 0 To 11
            If pj1 <> "" Then
                x1(i) = z(0, i)
            End If
            If pj2 <> "" Then
                x2(i) = z(1, i)
            End If
            If pj3 <> "" Then
                x3(i) = z(2, i)
            End If
        Next

        ' 12 month labels matching the 12 values copied per project.
        Dim chartx As String() = New String() {"Jan", "Feb", "Mar", "Apr", "May", "Jun", "Jul", "Aug", "Sep", "Oct", "Nov", "Dec"}

        ' データの設定   
        Chart2.Series(pj1 & " List No" & nu1.ToString() & "Cost").Points.DataBindXY(chartx, New IEnumerable() {x1})
        ' Only the series actually added to Chart2 are bound, because a lookup by the name of an
        ' unadded series would fail.
        If number = 2 Or number = 3 Then
            Chart2.Series(pj2 & " List No" & nu2.ToString() & "Cost").Points.DataBindXY(chartx, New IEnumerable() {x2})
        End If
        If number = 3 Then
            Chart2.Series(pj3 & " List No" & nu3.ToString() & "Cost").Points.DataBindXY(chartx, New IEnumerable() {x3})
        End If

        'ベース部分
        Chart2.BackGradientStyle = DataVisualization.Charting.GradientStyle.TopBottom
        Chart2.BackColor = Color.Silver
        Chart2.BackSecondaryColor = Color.DarkGray

        'タイトル
        Dim title1 = New System.Windows.Forms.DataVisualization.Charting.Title
        title1.Name = "Title1"
        title1.Text = "Monthly Electric Cost Comparison Analysis"
        title1.Alignment = ContentAlignment.TopCenter
        title1.Font = New Font("MS UI Gothic", 10, FontStyle.Bold)
        title1.ForeColor = Color.Navy
        title1.ShadowColor = Color.Gray
        title1.ShadowOffset = 1
        Chart2.Titles.Add(title1)

        Chart2.ChartAreas("ChartArea2").AxisX.Title = "Month"
        Chart2.ChartAreas("ChartArea2").AxisX.TitleFont = New Font("MS UI Gothic", 10, FontStyle.Bold)

        Dim title2 = New System.Windows.Forms.DataVisualization.Charting.Title
        title2.Name = "Title2"
        ' Same axis unit title as mschart1, using the currency of the last project read.
        title2.Text = "Total Cost:UNIT K" & currency
        title2.Alignment = ContentAlignment.MiddleCenter
        title2.Docking = System.Windows.Forms.DataVisualization.Charting.Docking.Left
        title2.Font = New Font("MS UI Gothic", 10, FontStyle.Bold)
        title2.TextOrientation = System.Windows.Forms.DataVisualization.Charting.TextOrientation.Rotated90
        Chart2.Titles.Add(title2)

        legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        legend.Name = "Legend1"
        legend.Alignment = System.Drawing.StringAlignment.Far
        legend.Docking = System.Windows.Forms.DataVisualization.Charting.Docking.Top
        legend.BackColor = Color.Transparent
        Chart2.Legends.Add(legend)

        ' Column series get no marker settings; the colours match the line chart so each project
        ' looks the same in both charts.
        data1.ChartType = DataVisualization.Charting.SeriesChartType.Column
        Chart2.Series(pj1 & " List No" & nu1.ToString() & "Cost")("PointWidth") = "0.6"
        Chart2.Series(pj1 & " List No" & nu1.ToString() & "Cost").Color = Color.RoyalBlue
        If number = 2 Or number = 3 Then
            data2.ChartType = DataVisualization.Charting.SeriesChartType.Column
            Chart2.Series(pj2 & " List No" & nu2.ToString() & "Cost")("PointWidth") = "0.6"
            Chart2.Series(pj2 & " List No" & nu2.ToString() & "Cost").Color = Color.Orange
        End If
        If number = 3 Then
            data3.ChartType = DataVisualization.Charting.SeriesChartType.Column
            Chart2.Series(pj3 & " List No" & nu3.ToString() & "Cost")("PointWidth") = "0.6"
            Chart2.Series(pj3 & " List No" & nu3.ToString() & "Cost").Color = Color.Crimson
        End If

        ' Truncates the previous image so that only this chart is saved for the export.
        streamc4.SetLength(0)
        Chart2.SaveImage(streamc4, Imaging.ImageFormat.Bmp)

    End Sub

End Class
