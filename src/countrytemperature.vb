' Reads hourly dry-bulb temperature records from country XML files, counts them into temperature
' histograms, lists country and area names, exports records to Excel sheets and writes sheet data
' back into XML. The readers walk a Country element, then Area elements matched by Name, then
' their Record elements with Month, Day, Hour and DBT attributes; the file is chosen by appending
' the first letter of the trimmed country name and ".xml" to capitalofcountrytemp_xmlfile.
' tem_analysis and alltem_analysis leave their counts in the shared arrays temparray_c,
' temparray_h, their monthly forms and temparray_ch. exportdata_byexl keeps one Excel instance in
' the class fields, fills eachdata for each area and calls xcelsheetcreate, which relies on
' previouscitysheet to place and name each sheet. xmlimport reads the rows that xcelsheetred
' leaves in datareadarray, and it also relies on arrayList_country as filled by country_pickup.
Imports System.Xml
Imports System.Math
Imports MSXML2

Public Class countrytemperature

    ''' <summary>
    ''' Holds one area's records for the Excel export in 10001 slots filled from index 0.
    ''' xcelsheetcreate trims it before writing and re-creates it with 10001 zeroed slots
    ''' afterwards, so one area can supply at most 10001 records.
    ''' </summary>
    Dim eachdata(10000) As Dataarray
    ''' <summary>
    ''' These Excel objects are shared by exportdata_byexl, xcelsheetcreate and xcelsheetred.
    ''' xcelsheetcreate works on the application, workbook and sheet collection that
    ''' exportdata_byexl opened, so it only has something to work on while an export is running.
    ''' </summary>
    Dim xlApp As Excel.Application
    Dim xlBooks As Excel.Workbooks
    Dim xlBook As Excel.Workbook
    Dim xlSheet As Excel.Worksheet
    Dim xlSheets As Excel.Sheets
    Dim ps() As Process = System.Diagnostics.Process.GetProcessesByName("excel")
    Dim p As Process

    ' tem_analysis orders count temperature follow month and temperature.
    Public Sub tem_analysis(ByVal country As String, ByVal city As String, ByVal startmonth As Integer, ByVal startday As Integer, ByVal endmonth As Integer, ByVal endday As Integer, ByVal startmonth1 As Integer, ByVal startday1 As Integer, ByVal endmonth1 As Integer, ByVal endday1 As Integer, ByVal mon As Integer, ByVal tue As Integer, ByVal wen As Integer, ByVal thu As Integer, ByVal fri As Integer, ByVal sat As Integer, ByVal sun As Integer, ByVal mintemp As Integer, ByVal maxtemp As Integer, ByVal coolflag As Boolean)
        ' xw is the weekday index derived from a record's position, and xw1 is the running count
        ' of records that have a Month.
        Dim xw As Integer
        Dim xw1 As Integer
        Dim xmlr As XmlReader
        Dim xtemp As Integer
        ' Holds one bin per whole degree from mintemp to maxtemp inclusive, indexed by temperature
        ' minus mintemp. With mintemp -10 and maxtemp 40 there are 51 bins, and a reading of 23
        ' lands in bin 33.
        Dim xtemparray(maxtemp - mintemp) As Integer
        ' Holds the same bins split by month, with row Month - 1, so Month must be 1 to 12.
        Dim xtemparraymn(11, maxtemp - mintemp) As Integer
        ' Holds schedule flags by hour row (Hour - 1, 0 to 23) and weekday column (0 to 6); a
        ' record counts only when its cell is True.
        Dim xschedule(23, 6) As Boolean

        xw1 = 0
        xmlr = Nothing

        Try
            ' For example, country " Japan " opens capitalofcountrytemp_xmlfile & "J.xml". If the
            ' file cannot be opened, the message is shown and the shared result arrays keep their
            ' previous contents.
            xmlr = XmlReader.Create(capitalofcountrytemp_xmlfile & Left(country.Trim, 1) & ".xml")
        Catch ex As Exception
            MsgBox("Xml Base Data File Read Error! Pls Check  \config folder! ")
            Exit Sub
        End Try

        ' Chooses the cooling or heating schedule here; the same flag later decides whether
        ' results go to the _c or the _h arrays.
        If coolflag = True Then
            xschedule = scheduletable_cool.Clone
        Else
            xschedule = scheduletable_heat.Clone
        End If


        xw = 6
        ' Looks only at Country elements; a Country whose Name differs is skipped whole with Skip,
        ' so its areas are never read.
        Do While xmlr.Read()
            If xmlr.NodeType = XmlNodeType.Element Then
                If xmlr.LocalName = "Country" Then
                    If xmlr.GetAttribute("Name") = country Then
                        ' Once the country matches, this loop runs to the end of the file unless
                        ' the city's records end first. Area elements with another Name, including
                        ' an Area with no Name, are passed over while their children are still
                        ' read, which is how a named Area nested inside another Area is reached.
                        Do While xmlr.Read()
                            If xmlr.NodeType = XmlNodeType.Element Then
                                If xmlr.LocalName = "Area" Then
                                    If xmlr.GetAttribute("Name") = city Then
                                        ' From here on, Record elements belong to the matched
                                        ' city; the next Area or Country start tag ends them.
                                        Do While xmlr.Read()
                                            If xmlr.NodeType = XmlNodeType.Element Then
                                                Select Case xmlr.LocalName
                                                    Case "Record"

                                                        ' Nothing compares equal to an empty string here, so
                                                        ' a Record with no Month or an empty Month is
                                                        ' skipped, such as a Record that only wraps other
                                                        ' Records. Such a Record does not advance the
                                                        ' weekday count.
                                                        If xmlr.GetAttribute("Month") <> Nothing Then
                                                            ' xw1 counts every record of the area that has a
                                                            ' Month, before the date filter. The weekday below
                                                            ' therefore comes from the record's position in the
                                                            ' file, not from its Month and Day: records 1 to 24
                                                            ' are day 0 (Monday), 25 to 48 day 1, and so on.
                                                            xw1 = xw1 + 1
                                                            xw = (xw1 - 1) \ 24

                                                            ' A record passes when it lies in the first window
                                                            ' or the second, each inclusive and compared by
                                                            ' month first and then by day. With 6/1 to 8/31,
                                                            ' 7/15 passes because 7 > 6 and 7 < 8, and 6/1
                                                            ' passes through the equal-month branch. A window
                                                            ' whose start comes after its end matches nothing,
                                                            ' so a span over the new year needs both windows,
                                                            ' for example 11/1 to 12/31 and 1/1 to 2/28.
                                                            If ((CInt(Val(xmlr.GetAttribute("Month"))) > startmonth Or (CInt(Val(xmlr.GetAttribute("Month"))) = startmonth AndAlso CInt(Val(xmlr.GetAttribute("Day"))) >= startday)) AndAlso (CInt(Val(xmlr.GetAttribute("Month"))) < endmonth Or (CInt(Val(xmlr.GetAttribute("Month"))) = endmonth AndAlso CInt(Val(xmlr.GetAttribute("Day"))) <= endday))) Or ((CInt(Val(xmlr.GetAttribute("Month"))) > startmonth1 Or (CInt(Val(xmlr.GetAttribute("Month"))) = startmonth1 AndAlso CInt(Val(xmlr.GetAttribute("Day"))) >= startday1)) AndAlso (CInt(Val(xmlr.GetAttribute("Month"))) < endmonth1 Or (CInt(Val(xmlr.GetAttribute("Month"))) = endmonth1 AndAlso CInt(Val(xmlr.GetAttribute("Day"))) <= endday1))) Then

                                                                ' Each weekday branch counts the record only if that
                                                                ' day's flag equals 1 and the schedule cell for its
                                                                ' Hour and weekday is True. The seven branches
                                                                ' differ only in the flag and the schedule column.
                                                                Select Case xw Mod 7
                                                                    Case 0
                                                                        ' Expects Hour in 1 to 24, since Hour - 1 indexes
                                                                        ' xschedule rows 0 to 23.
                                                                        If mon = 1 AndAlso xschedule(CInt(Val(xmlr.GetAttribute("Hour"))) - 1, 0) Then
                                                                            ' Val reads the DBT text with a dot as decimal
                                                                            ' separator, and myRound rounds half away from zero,
                                                                            ' so 23.5 counts as 24 and -2.5 as -3.
                                                                            xtemp = myRound(Val(xmlr.GetAttribute("DBT")))

                                                                            ' Drops temperatures outside mintemp to maxtemp
                                                                            ' instead of adding them to the end bins.
                                                                            If xtemp >= mintemp AndAlso xtemp <= maxtemp Then
                                                                                xtemparray(xtemp - mintemp) = xtemparray(xtemp - mintemp) + 1
                                                                                ' Gives the monthly table the same increment, so
                                                                                ' summing one bin over the 12 month rows gives the
                                                                                ' same bin of xtemparray.
                                                                                xtemparraymn(CInt(Val(xmlr.GetAttribute("Month"))) - 1, xtemp - mintemp) = xtemparraymn(CInt(Val(xmlr.GetAttribute("Month"))) - 1, xtemp - mintemp) + 1
                                                                            End If
                                                                        End If


                                                                    Case 1
                                                                        If tue = 1 AndAlso xschedule(CInt(Val(xmlr.GetAttribute("Hour"))) - 1, 1) Then

                                                                            xtemp = myRound(Val(xmlr.GetAttribute("DBT")))

                                                                            If xtemp >= mintemp AndAlso xtemp <= maxtemp Then
                                                                                xtemparray(xtemp - mintemp) = xtemparray(xtemp - mintemp) + 1
                                                                                xtemparraymn(CInt(Val(xmlr.GetAttribute("Month"))) - 1, xtemp - mintemp) = xtemparraymn(CInt(Val(xmlr.GetAttribute("Month"))) - 1, xtemp - mintemp) + 1
                                                                            End If
                                                                        End If
                                                                    Case 2
                                                                        If wen = 1 AndAlso xschedule(CInt(Val(xmlr.GetAttribute("Hour"))) - 1, 2) Then
                                                                            xtemp = myRound(Val(xmlr.GetAttribute("DBT")))

                                                                            If xtemp >= mintemp AndAlso xtemp <= maxtemp Then
                                                                                xtemparray(xtemp - mintemp) = xtemparray(xtemp - mintemp) + 1
                                                                                xtemparraymn(CInt(Val(xmlr.GetAttribute("Month"))) - 1, xtemp - mintemp) = xtemparraymn(CInt(Val(xmlr.GetAttribute("Month"))) - 1, xtemp - mintemp) + 1
                                                                            End If
                                                                        End If

                                                                    Case 3
                                                                        If thu = 1 AndAlso xschedule(CInt(Val(xmlr.GetAttribute("Hour"))) - 1, 3) Then

                                                                            xtemp = myRound(Val(xmlr.GetAttribute("DBT")))

                                                                            If xtemp >= mintemp AndAlso xtemp <= maxtemp Then
                                                                                xtemparray(xtemp - mintemp) = xtemparray(xtemp - mintemp) + 1
                                                                                xtemparraymn(CInt(Val(xmlr.GetAttribute("Month"))) - 1, xtemp - mintemp) = xtemparraymn(CInt(Val(xmlr.GetAttribute("Month"))) - 1, xtemp - mintemp) + 1
                                                                            End If
                                                                        End If
                                                                    Case 4
                                                                        If fri = 1 AndAlso xschedule(CInt(Val(xmlr.GetAttribute("Hour"))) - 1, 4) Then
                                                                            xtemp = myRound(Val(xmlr.GetAttribute("DBT")))

                                                                            If xtemp >= mintemp AndAlso xtemp <= maxtemp Then
                                                                                xtemparray(xtemp - mintemp) = xtemparray(xtemp - mintemp) + 1
                                                                                xtemparraymn(CInt(Val(xmlr.GetAttribute("Month"))) - 1, xtemp - mintemp) = xtemparraymn(CInt(Val(xmlr.GetAttribute("Month"))) - 1, xtemp - mintemp) + 1
                                                                            End If
                                                                        End If
                                                                    Case 5
                                                                        If sat = 1 AndAlso xschedule(CInt(Val(xmlr.GetAttribute("Hour"))) - 1, 5) Then
                                                                            xtemp = myRound(Val(xmlr.GetAttribute("DBT")))

                                                                            If xtemp >= mintemp AndAlso xtemp <= maxtemp Then
                                                                                xtemparray(xtemp - mintemp) = xtemparray(xtemp - mintemp) + 1
                                                                                xtemparraymn(CInt(Val(xmlr.GetAttribute("Month"))) - 1, xtemp - mintemp) = xtemparraymn(CInt(Val(xmlr.GetAttribute("Month"))) - 1, xtemp - mintemp) + 1
                                                                            End If
                                                                        End If
                                                                    Case 6
                                                                        If sun = 1 AndAlso xschedule(CInt(Val(xmlr.GetAttribute("Hour"))) - 1, 6) Then

                                                                            xtemp = myRound(Val(xmlr.GetAttribute("DBT")))

                                                                            If xtemp >= mintemp AndAlso xtemp <= maxtemp Then
                                                                                xtemparray(xtemp - mintemp) = xtemparray(xtemp - mintemp) + 1
                                                                                xtemparraymn(CInt(Val(xmlr.GetAttribute("Month"))) - 1, xtemp - mintemp) = xtemparraymn(CInt(Val(xmlr.GetAttribute("Month"))) - 1, xtemp - mintemp) + 1
                                                                            End If
                                                                        End If

                                                                End Select

                                                            End If

                                                        End If

                                                    ' The next Area element means the city's records are
                                                    ' over. The reader is closed before leaving so the
                                                    ' file is released.
                                                    Case "Area"
                                                        xmlr.Close()
                                                        If coolflag = True Then
                                                            ' The ReDim is replaced at once by the clone, so the
                                                            ' stored array takes the size of xtemparray, maxtemp
                                                            ' - mintemp + 1 entries, and later users see only
                                                            ' the range of the last run.
                                                            ReDim temparray_c(maxtemp - mintemp)
                                                            temparray_c = xtemparray.Clone
                                                            ReDim temparray_cmonth(11, maxtemp - mintemp)
                                                            temparray_cmonth = xtemparraymn.Clone
                                                        Else
                                                            ReDim temparray_h(maxtemp - mintemp)
                                                            temparray_h = xtemparray.Clone
                                                            ReDim temparray_hmonth(11, maxtemp - mintemp)
                                                            temparray_hmonth = xtemparraymn.Clone
                                                        End If

                                                        Exit Sub

                                                    ' Reaching another Country also ends the city's
                                                    ' records, with the same hand-over of results.
                                                    Case "Country"
                                                        xmlr.Close()
                                                        If coolflag = True Then
                                                            ReDim temparray_c(maxtemp - mintemp)
                                                            temparray_c = xtemparray.Clone
                                                            ReDim temparray_cmonth(11, maxtemp - mintemp)
                                                            temparray_cmonth = xtemparraymn.Clone
                                                        Else
                                                            ReDim temparray_h(maxtemp - mintemp)
                                                            temparray_h = xtemparray.Clone
                                                            ReDim temparray_hmonth(11, maxtemp - mintemp)
                                                            temparray_hmonth = xtemparraymn.Clone
                                                        End If

                                                        Exit Sub

                                                End Select

                                            End If
                                        Loop

                                    End If

                                End If

                            End If
                        Loop
                    Else : xmlr.Skip()
                    End If


                End If

            End If
        Loop
        ' Reached when the city's records run to the end of the file, or when the country or city
        ' is not found; in that case the stored arrays hold only zeros.
        xmlr.Close()

        If coolflag = True Then
            ReDim temparray_c(maxtemp - mintemp)
            temparray_c = xtemparray.Clone
            ReDim temparray_cmonth(11, maxtemp - mintemp)
            temparray_cmonth = xtemparraymn.Clone
        Else
            ReDim temparray_h(maxtemp - mintemp)
            temparray_h = xtemparray.Clone
            ReDim temparray_hmonth(11, maxtemp - mintemp)
            temparray_hmonth = xtemparraymn.Clone
        End If

    End Sub
    ' alltem_analysis orders all temperature for count.
    Public Sub alltem_analysis(ByVal country As String, ByVal city As String, ByVal mintemp As Integer, ByVal maxtemp As Integer)

        ' Clears the shared array first, so even a failed open leaves it zeroed with maxtemp -
        ' mintemp + 1 entries. Counting then goes straight into it.
        ReDim temparray_ch(maxtemp - mintemp)

        Dim xmlr As XmlReader
        xmlr = Nothing
        Dim xtemp As Integer

        Try
            xmlr = XmlReader.Create(capitalofcountrytemp_xmlfile & Left(country.Trim, 1) & ".xml")
        Catch ex As Exception
            MsgBox("Xml Base Data File Read Error! Pls Check  \config folder! ")
            Exit Sub
        End Try

        Do While xmlr.Read()
            If xmlr.NodeType = XmlNodeType.Element Then
                If xmlr.LocalName = "Country" Then
                    If xmlr.GetAttribute("Name") = country Then
                        Do While xmlr.Read()
                            If xmlr.NodeType = XmlNodeType.Element Then
                                If xmlr.LocalName = "Area" Then
                                    If xmlr.GetAttribute("Name") = city Then
                                        Do While xmlr.Read()
                                            If xmlr.NodeType = XmlNodeType.Element Then
                                                Select Case xmlr.LocalName
                                                    Case "Record"

                                                        ' Applies no date, weekday or schedule filter here.
                                                        ' A record is counted only when all four attributes
                                                        ' are present and non-empty, which also skips a
                                                        ' Record that only wraps others.
                                                        If xmlr.GetAttribute("Month") <> Nothing AndAlso xmlr.GetAttribute("Day") <> Nothing AndAlso xmlr.GetAttribute("Hour") <> Nothing AndAlso xmlr.GetAttribute("DBT") <> Nothing Then

                                                            ' Uses the same rounding and range rule as
                                                            ' tem_analysis: 23.5 goes to 24, and values outside
                                                            ' mintemp to maxtemp are dropped.
                                                            xtemp = myRound(Val(xmlr.GetAttribute("DBT")))

                                                            If xtemp >= mintemp AndAlso xtemp <= maxtemp Then
                                                                temparray_ch(xtemp - mintemp) = temparray_ch(xtemp - mintemp) + 1
                                                            End If


                                                        End If

                                                    ' The next Area or Country ends the city;
                                                    ' temparray_ch already holds the counts, so nothing
                                                    ' is copied.
                                                    Case "Area"
                                                        xmlr.Close()
                                                        Exit Sub

                                                    Case "Country"
                                                        xmlr.Close()
                                                        Exit Sub
                                                End Select

                                            End If

                                        Loop

                                    End If

                                End If

                            End If
                        Loop
                    Else : xmlr.Skip()
                    End If
                End If

            End If
        Loop

        xmlr.Close()

    End Sub
    ''' <summary>
    ''' Fills arrayList_country with the Name of each Country element in file order. It reads
    ''' filename_xml_for_RW when form5openflag is True and nameofcountry_xmlfile otherwise.
    ''' </summary>
    Public Sub country_pickup()

        Dim fname As String

        If form5openflag = True Then
            fname = filename_xml_for_RW
        Else
            fname = nameofcountry_xmlfile
        End If

        Dim xmlr As XmlReader
        xmlr = Nothing
        ' An empty pattern matches only an empty string, so an empty file name leaves the list
        ' untouched.
        If fname Like "" Then
        Else
            Try
                xmlr = XmlReader.Create(fname)
            Catch ex As Exception
                MsgBox("Xml Base Data File Read Error! Pls Check  \config folder! ")
                Exit Sub
            End Try

            ' Clears the list only after the file opens, so a failed open keeps the previous
            ' names.
            arrayList_country.Clear()
            Do While xmlr.Read()
                If xmlr.NodeType = XmlNodeType.Element Then
                    Select Case xmlr.LocalName
                        Case "Country"
                            ' With Nothing as the pattern, Like matches an absent or empty Name.
                            ' Such a Country is neither listed nor skipped, so the reader goes on
                            ' into its children.
                            If xmlr.GetAttribute("Name") Like Nothing Then

                            Else
                                arrayList_country.Add(xmlr.GetAttribute("Name"))
                                ' Skip jumps past the whole Country, so its areas and records are
                                ' not read. A duplicate name is listed as often as it appears.
                                xmlr.Skip()
                            End If
                    End Select
                End If
            Loop
            xmlr.Close()
        End If
    End Sub
    ''' <summary>
    ''' Fills arrayList_city with the Area names of one country. It reads filename_xml_for_RW when
    ''' form5openflag is True and the country's per-letter file otherwise.
    ''' </summary>
    Public Sub city_pickup(ByVal country As String)
        Dim fname As String
        If form5openflag = True Then
            fname = filename_xml_for_RW
        Else
            fname = capitalofcountrytemp_xmlfile & Left(country.Trim, 1) & ".xml"
        End If

        Dim xmlr As XmlReader
        xmlr = Nothing
        If fname Like "" Then Exit Sub

        Try
            xmlr = XmlReader.Create(fname)
        Catch ex As Exception
            MsgBox("Xml File Read Error!")
            Exit Sub
        End Try
        ' As in country_pickup, the list is cleared only once the file has opened.
        arrayList_city.Clear()
        Do While xmlr.Read()
            If xmlr.NodeType = XmlNodeType.Element Then
                If xmlr.LocalName = "Country" Then
                    If xmlr.GetAttribute("Name") = country Then
                        Do While xmlr.Read()
                            If xmlr.NodeType = XmlNodeType.Element Then
                                Select Case xmlr.LocalName
                                    Case "Area"
                                        ' An Area with no Name is neither listed nor skipped, so
                                        ' the named Areas nested inside it are still reached. A
                                        ' named Area is skipped after listing, so its records are
                                        ' not read.
                                        If xmlr.GetAttribute("Name") Like Nothing Then

                                        Else
                                            arrayList_city.Add(xmlr.GetAttribute("Name"))
                                            xmlr.Skip()
                                        End If

                                    ' Stops collecting at the next Country element; the outer loop
                                    ' then carries on reading.
                                    Case "Country"
                                        Exit Do

                                End Select

                            End If

                        Loop

                    Else : xmlr.Skip()
                    End If
                End If

            End If
        Loop

        xmlr.Close()

    End Sub
    ''' <summary>
    ''' Builds an Excel workbook at exported_xls_file. pattern 0 writes a one-sheet template with
    ''' Month, Day and Hour for every hour of the current year; 1 writes one sheet per area of every
    ''' country in the file chosen by country; 2 writes only the areas of selectedcountry; 3 writes
    ''' only selectedcity within selectedcountry. Failures set executecount to -1.
    ''' </summary>
    Public Sub exportdata_byexl(ByVal pattern As Integer, ByVal country As String, ByVal area As String)

        Dim xcitysheet As String
        Dim xwritchartcount(0, 2) As Integer
        Dim xw0 As Integer
        Dim xmlr As XmlReader
        Dim xrecmonth As String
        Dim xrecday As String
        Dim filename As String
        Dim XWS As String
        Dim xdaycount() As Integer
        Dim xw As Integer
        Dim xw0ut As Integer
        Dim xtotalrowquantity As Integer
        Dim xcells As Excel.Range
        Dim xcell As Excel.Range
        Dim xinterior As Excel.Interior

        filename = exported_xls_file
        ' Starts Excel late-bound and turns DisplayAlerts off, so sheet deletion and saving over
        ' an existing file do not stop for a confirmation prompt.
        xlApp = CreateObject("Excel.Application")
        xlApp.DisplayAlerts = False

        xlBooks = xlApp.Workbooks

        ' With sameexlfileflag set, reopens the earlier export file so new sheets are added to it;
        ' otherwise starts a new workbook. The second argument to Open tells Excel not to update
        ' external links.
        If sameexlfileflag Then
            Try
                xlBook = xlBooks.Open(filename, 0)
                xlSheets = xlBook.Worksheets
            Catch ex As Exception
                sameexlfileflag = False
                executecount = -1
                MsgBox("Failed to Open ' " & filename & "',Please Retry!!")
                xlApp.Quit()
                MRComObject(xlApp, False)
                Exit Sub
            End Try
        Else
            xlBook = xlBooks.Add
            xlSheets = xlBook.Worksheets

        End If

        xtotalrowquantity = 0

        Select Case pattern
            Case 0

                XWS = "City"
                ' Renames the active sheet first and then deletes every other sheet, leaving a
                ' workbook whose only sheet is City.
                xlSheet = xlApp.ActiveSheet
                xlSheet.Name = XWS
                ' A sheet added to this workbook later follows this one.
                previouscitysheet = XWS

                For Each xsht As Object In xlSheets
                    Dim ws As String = xsht.Name
                    If ws <> XWS Then
                        Dim xsheet1 As Excel.Worksheet = xlSheets(ws)
                        xsheet1.Delete()
                        MRComObject(xsheet1, False)
                    End If
                    MRComObject(xsht, False)
                Next

                ReDim xdaycount(11)
                Dim y As Integer
                y = 1
                ' Day 0 of month xw is the last day of month xw - 1, so xw from 2 to 13 gives the
                ' lengths of January to December of the current year. The total is 8760 rows, or
                ' 8784 in a leap year.
                For xw = 2 To 13
                    xdaycount(xw - 2) = DateAndTime.Day(DateSerial(Year(Now), xw, 0))
                    xtotalrowquantity = xtotalrowquantity + xdaycount(xw - 2) * 24
                Next

                ' Makes one row per hour with columns Month, Day and Hour, so the whole block can
                ' be written in a single Range assignment.
                ReDim xwritchartcount(xtotalrowquantity - 1, 2)
                xcells = xlSheet.Cells
                xcell = xcells.Item(1, 1)
                ' Header row 1 names four columns; DBT gets no data in this template.
                xcell.Value = "Month"
                MRComObject(xcell, False)
                xcell = xcells.Item(1, 2)
                xcell.Value = "Day"
                MRComObject(xcell, False)
                xcell = xcells.Item(1, 3)
                xcell.Value = "Hour"
                MRComObject(xcell, False)
                xcell = xcells.Item(1, 4)
                xcell.Value = "DBT (C)"
                MRComObject(xcell, False)

                ' Gives the four header cells the same palette colour index. Each Range and
                ' Interior is handed to MRComObject right after use.
                xcell = xcells.Item(1, 1)
                xinterior = xcell.Interior
                xinterior.ColorIndex = 16
                MRComObject(xinterior, False)
                MRComObject(xcell, False)

                xcell = xcells.Item(1, 2)
                xinterior = xcell.Interior
                xinterior.ColorIndex = 16
                MRComObject(xinterior, False)
                MRComObject(xcell, False)

                xcell = xcells.Item(1, 3)
                xinterior = xcell.Interior
                xinterior.ColorIndex = 16
                MRComObject(xinterior, False)
                MRComObject(xcell, False)

                xcell = xcells.Item(1, 4)
                xinterior = xcell.Interior
                xinterior.ColorIndex = 16
                MRComObject(xinterior, False)
                MRComObject(xcell, False)

                ' Rows run by month, then day, then hour from 1 to 24: row 0 is 1/1 hour 1, and
                ' row 24 is 1/2 hour 1. DoEvents keeps the window responsive during the 8760 or
                ' more passes.
                y = 0
                For xw = 0 To 11

                    For xw0 = 1 To xdaycount(xw)
                        For xw0ut = 1 To 24
                            My.Application.DoEvents()
                            xwritchartcount(y, 0) = xw + 1
                            xwritchartcount(y, 1) = xw0
                            xwritchartcount(y, 2) = xw0ut
                            y = y + 1
                        Next
                    Next

                Next
                ' Data starts under the header in row 2, so the last row is the count plus one:
                ' 8760 rows fill A2:C8761.
                xtotalrowquantity = xtotalrowquantity + 1

                xcell = xlSheet.Range("A2:C" & xtotalrowquantity.ToString)
                xcell.Value = xwritchartcount
                MRComObject(xcell, False)
                MRComObject(xcells, False)

                Try
                    ' Closing with True saves the workbook under filename. If saving fails, every
                    ' process named excel is ended, since GetProcessesByName returns all of them.
                    xlBook.Close(True, filename)
                Catch
                    executecount = -1
                    MsgBox("Failed to Save ' " & filename & "',Please Retry!!")
                    Dim ps() As Process = System.Diagnostics.Process.GetProcessesByName("excel")

                    For Each p As Process In ps
                        p.Kill()
                    Next
                End Try

                ' Hands each Excel object to MRComObject from sheet up to application, then quits
                ' Excel.
                MRComObject(xlSheet, False)
                MRComObject(xlSheets, False)
                MRComObject(xlBook, False)
                MRComObject(xlBooks, False)
                xlApp.Quit()
                MRComObject(xlApp, False)


            Case 1
                Try
                    ' Patterns 1 to 3 read the same per-letter file as the analysis routines; on
                    ' failure Excel is quit before leaving.
                    xmlr = XmlReader.Create(capitalofcountrytemp_xmlfile & Left(country.Trim, 1) & ".xml")
                Catch ex As Exception
                    MsgBox("Xml Base Data File Read Error! Pls Check  \config folder! ")
                    executecount = -1
                    xlApp.Quit()
                    MRComObject(xlApp, False)
                    Exit Sub
                End Try

                xw0 = 0
                xrecmonth = ""
                xrecday = ""
                Do While xmlr.Read()
                    If xmlr.NodeType = XmlNodeType.Element Then
                        If xmlr.LocalName = "Country" Then
Repeat1:
                            ' Takes any Country with a Name, so pattern 1 exports every country in
                            ' the file, one sheet per named Area.
                            If xmlr.GetAttribute("Name") <> Nothing Then
                                Do While xmlr.Read()
                                    If xmlr.NodeType = XmlNodeType.Element Then
                                        If xmlr.LocalName = "Area" Then
' Execution jumps back to this label with the reader still on a new Area element, so its Name is
' checked without reading further. An Area with no Name falls through, and reading goes on.
Repeat11:
                                            If xmlr.GetAttribute("Name") <> Nothing Then
                                                ' The area name becomes the sheet name, and the
                                                ' counters and the eachdata buffer are reset for
                                                ' each area.
                                                xcitysheet = xmlr.GetAttribute("Name")
                                                xw0 = 0
                                                xtotalrowquantity = 0
                                                ReDim eachdata(10000)
                                                Do While xmlr.Read()
                                                    Application.DoEvents()
                                                    If xmlr.NodeType = XmlNodeType.Element Then
                                                        Select Case xmlr.LocalName
                                                            Case "Record"
                                                                ' Stores Month, Day and Hour into the current slot
                                                                ' when present, but moves to the next slot only when
                                                                ' DBT is present. A Record without DBT therefore has
                                                                ' its fields overwritten by the next one, and a
                                                                ' wrapping Record with no attributes writes nothing.
                                                                xrecmonth = xmlr.GetAttribute("Month")
                                                                If xrecmonth <> Nothing Then

                                                                    eachdata(xw0).m = Val(xrecmonth)
                                                                End If
                                                                xrecday = xmlr.GetAttribute("Day")
                                                                If xrecday <> Nothing Then
                                                                    eachdata(xw0).d = Val(xrecday)
                                                                End If
                                                                xrecday = xmlr.GetAttribute("Hour")
                                                                If xrecday <> Nothing Then
                                                                    eachdata(xw0).h = Val(xrecday)
                                                                End If
                                                                xrecday = xmlr.GetAttribute("DBT")
                                                                If xrecday <> Nothing Then
                                                                    eachdata(xw0).t = Val(xrecday)
                                                                    xw0 = xw0 + 1
                                                                End If

                                                            ' The next Area ends this area: its records are
                                                            ' written to a sheet, and the loop restarts at
                                                            ' Repeat11 on the element the reader is already on.
                                                            ' xcelsheetcreate sets excelovermemryflag when a
                                                            ' write fails, and the flag stops the export.
                                                            Case "Area"
                                                                xtotalrowquantity = xw0
                                                                xcelsheetcreate(eachdata, xtotalrowquantity, xcitysheet)
                                                                If excelovermemryflag = True Then GoTo Closefile1
                                                                GoTo Repeat11

                                                            ' A new Country ends both the area and the country;
                                                            ' Repeat1 checks the new Country's Name without
                                                            ' another Read.
                                                            Case "Country"
                                                                xtotalrowquantity = xw0
                                                                xcelsheetcreate(eachdata, xtotalrowquantity, xcitysheet)
                                                                If excelovermemryflag = True Then GoTo Closefile1
                                                                GoTo Repeat1

                                                        End Select

                                                    End If
                                                Loop

                                            End If

                                        End If

                                    End If

                                Loop
                            Else : xmlr.Skip()

                            End If
                        End If
                    End If

                Loop

                ' Reached when the file ends inside the last area. If that area was already
                ' written, xcelsheetcreate has reset eachdata to zeros, so this call finds Month 0
                ' in the first slot and adds no sheet.
                xtotalrowquantity = xw0
                xcelsheetcreate(eachdata, xtotalrowquantity, xcitysheet)

Closefile1:
                xmlr.Close()

                Try
                    xlBook.Close(True, filename)
                Catch
                    executecount = -1
                    MsgBox("Failed to Save ' " & filename & "',Please Retry!!")
                End Try

                MRComObject(xlSheet, False)
                MRComObject(xlSheets, False)
                MRComObject(xlBook, False)
                MRComObject(xlBooks, False)
                xlApp.Quit()
                MRComObject(xlApp, False)
                ' After a write failure, ends every process named excel and clears the flag for
                ' the next export.
                If excelovermemryflag Then
                    Dim ps() As Process = System.Diagnostics.Process.GetProcessesByName("excel")

                    For Each p As Process In ps
                        p.Kill()
                    Next

                    excelovermemryflag = False
                End If

            Case 2
                Try
                    xmlr = XmlReader.Create(capitalofcountrytemp_xmlfile & Left(country.Trim, 1) & ".xml")
                Catch ex As Exception
                    MsgBox("Xml Base Data File Read Error! Pls Check  \config folder! ")
                    executecount = -1
                    xlApp.Quit()
                    MRComObject(xlApp, False)
                    Exit Sub
                End Try

                xw0 = 0
                xrecmonth = ""
                xrecday = ""
                Do While xmlr.Read()
                    If xmlr.NodeType = XmlNodeType.Element Then
                        If xmlr.LocalName = "Country" Then
Repeat3:
                            ' Exports only the Country named selectedcountry; the country
                            ' parameter only chooses the file.
                            If xmlr.GetAttribute("Name") = selectedcountry Then
                                Do While xmlr.Read()
                                    If xmlr.NodeType = XmlNodeType.Element Then
                                        If xmlr.LocalName = "Area" Then
Repeat31:
                                            If xmlr.GetAttribute("Name") <> Nothing Then
                                                xcitysheet = xmlr.GetAttribute("Name")
                                                xw0 = 0
                                                xtotalrowquantity = 0
                                                ReDim eachdata(10000)
                                                Do While xmlr.Read()
                                                    If xmlr.NodeType = XmlNodeType.Element Then
                                                        Select Case xmlr.LocalName
                                                            Case "Record"
                                                                xrecmonth = xmlr.GetAttribute("Month")
                                                                If xrecmonth <> Nothing Then

                                                                    eachdata(xw0).m = Val(xrecmonth)
                                                                End If
                                                                xrecday = xmlr.GetAttribute("Day")
                                                                If xrecday <> Nothing Then
                                                                    eachdata(xw0).d = Val(xrecday)
                                                                End If
                                                                xrecday = xmlr.GetAttribute("Hour")
                                                                If xrecday <> Nothing Then
                                                                    eachdata(xw0).h = Val(xrecday)
                                                                End If
                                                                xrecday = xmlr.GetAttribute("DBT")
                                                                If xrecday <> Nothing Then
                                                                    eachdata(xw0).t = Val(xrecday)
                                                                    xw0 = xw0 + 1
                                                                End If

                                                            Case "Area"
                                                                xtotalrowquantity = xw0
                                                                xcelsheetcreate(eachdata, xtotalrowquantity, xcitysheet)
                                                                If excelovermemryflag = True Then GoTo Closefile2
                                                                GoTo Repeat31

                                                            Case "Country"
                                                                xtotalrowquantity = xw0
                                                                xcelsheetcreate(eachdata, xtotalrowquantity, xcitysheet)
                                                                If excelovermemryflag = True Then GoTo Closefile2
                                                                ' Repeat3 checks the new Country against
                                                                ' selectedcountry, and a different one is skipped.
                                                                GoTo Repeat3

                                                        End Select

                                                    End If
                                                Loop

                                            End If

                                        End If

                                    End If

                                Loop
                            Else : xmlr.Skip()
                            End If
                        End If

                    End If


                Loop


                xtotalrowquantity = xw0
                xcelsheetcreate(eachdata, xtotalrowquantity, xcitysheet)

Closefile2:
                xmlr.Close()
                Try
                    xlBook.Close(True, filename)
                Catch
                    executecount = -1
                    MsgBox("Failed to Save ' " & filename & "',Please Retry!!")
                    Dim ps() As Process = System.Diagnostics.Process.GetProcessesByName("excel")

                    For Each p As Process In ps
                        p.Kill()
                    Next
                End Try

                MRComObject(xlSheet, False)
                MRComObject(xlSheets, False)
                MRComObject(xlBook, False)
                MRComObject(xlBooks, False)
                xlApp.Quit()
                MRComObject(xlApp, False)

                If excelovermemryflag Then
                    Dim ps() As Process = System.Diagnostics.Process.GetProcessesByName("excel")

                    For Each p As Process In ps
                        p.Kill()
                    Next

                    excelovermemryflag = False
                End If

            Case 3

                Try
                    xmlr = XmlReader.Create(capitalofcountrytemp_xmlfile & Left(country.Trim, 1) & ".xml")
                Catch ex As Exception
                    MsgBox("Xml Base Data File Read Error! Pls Check  \config folder! ")
                    executecount = -1
                    xlApp.Quit()
                    MRComObject(xlApp, False)
                    Exit Sub
                End Try

                xw0 = 0
                xrecmonth = ""
                xrecday = ""
                Do While xmlr.Read()
                    If xmlr.NodeType = XmlNodeType.Element Then
                        If xmlr.LocalName = "Country" Then
                            If xmlr.GetAttribute("Name") = selectedcountry Then

                                Do While xmlr.Read()
                                    If xmlr.NodeType = XmlNodeType.Element Then
                                        If xmlr.LocalName = "Area" Then
                                            ' Reads only the Area named selectedcity; after it is
                                            ' written, control goes straight to Lastsheet3.
                                            If xmlr.GetAttribute("Name") = selectedcity Then
                                                xcitysheet = xmlr.GetAttribute("Name")
                                                xw0 = 0
                                                xtotalrowquantity = 0
                                                ReDim eachdata(10000)
                                                Do While xmlr.Read()
                                                    If xmlr.NodeType = XmlNodeType.Element Then
                                                        Select Case xmlr.LocalName
                                                            Case "Record"
                                                                xrecmonth = xmlr.GetAttribute("Month")
                                                                If xrecmonth <> Nothing Then

                                                                    eachdata(xw0).m = Val(xrecmonth)
                                                                End If
                                                                xrecday = xmlr.GetAttribute("Day")
                                                                If xrecday <> Nothing Then
                                                                    eachdata(xw0).d = Val(xrecday)
                                                                End If
                                                                xrecday = xmlr.GetAttribute("Hour")
                                                                If xrecday <> Nothing Then
                                                                    eachdata(xw0).h = Val(xrecday)
                                                                End If
                                                                xrecday = xmlr.GetAttribute("DBT")
                                                                If xrecday <> Nothing Then
                                                                    eachdata(xw0).t = Val(xrecday)
                                                                    xw0 = xw0 + 1
                                                                End If

                                                            ' Both Area and Country end the one selected area.
                                                            ' The write call at Lastsheet3 then finds eachdata
                                                            ' reset and adds nothing.
                                                            Case "Area"
                                                                xtotalrowquantity = xw0
                                                                xcelsheetcreate(eachdata, xtotalrowquantity, xcitysheet)
                                                                If excelovermemryflag = True Then GoTo Closefile3
                                                                GoTo Lastsheet3

                                                            Case "Country"
                                                                xtotalrowquantity = xw0
                                                                xcelsheetcreate(eachdata, xtotalrowquantity, xcitysheet)
                                                                If excelovermemryflag = True Then GoTo Closefile3
                                                                GoTo Lastsheet3

                                                        End Select

                                                    End If
                                                Loop
                                            End If
                                        End If

                                    End If
                                Loop
                            Else : xmlr.Skip()
                            End If
                        End If

                    End If
                Loop

' Also reached when the file ends inside the selected area; in that case this call writes it.
Lastsheet3:
                xtotalrowquantity = xw0
                xcelsheetcreate(eachdata, xtotalrowquantity, xcitysheet)

Closefile3:
                xmlr.Close()

                Try
                    xlBook.Close(True, filename)
                Catch ex As Exception
                    executecount = -1
                    MsgBox("Failed to Save ' " & filename & "',Please Retry!!")
                    Dim ps() As Process = System.Diagnostics.Process.GetProcessesByName("excel")

                    For Each p As Process In ps
                        p.Kill()
                    Next

                End Try

                MRComObject(xlSheet, False)
                MRComObject(xlSheets, False)
                MRComObject(xlBook, False)
                MRComObject(xlBooks, False)
                xlApp.Quit()
                MRComObject(xlApp, False)

                If excelovermemryflag Then
                    Dim ps() As Process = System.Diagnostics.Process.GetProcessesByName("excel")

                    For Each p As Process In ps
                        p.Kill()
                    Next

                    excelovermemryflag = False
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Writes one area's records onto a new sheet named after citysheet. _eachdata holds datalength
    ''' records from index 0, while the first slot of the shared eachdata buffer decides whether
    ''' anything is written. A failed write sets excelovermemryflag, which the caller checks to
    ''' stop.
    ''' </summary>
    Public Sub xcelsheetcreate(ByVal _eachdata() As Dataarray, ByVal datalength As Integer, ByVal citysheet As String)
        Dim eachcity(1000, 2) As Integer
        Dim temp(1000, 0) As Single
        Dim xcells As Excel.Range
        Dim xcell As Excel.Range
        Dim xinterior As Excel.Interior

        ' A Month of 0 in the first slot means an empty buffer, as after the reset at the end of
        ' this method, so no sheet is made.
        If eachdata(0).m = 0 Then
        Else

            Dim xcitysheet As String
            xcitysheet = citysheet
            ' The first sheet of an export reuses the active sheet and deletes all others; later
            ' sheets are added next to the previous one.
            If previouscitysheet = "" Then
                xlSheet = xlApp.ActiveSheet
                xlSheet.Name = xcitysheet
                previouscitysheet = citysheet

                For Each xsht As Object In xlSheets
                    Dim ws As String = xsht.Name
                    If ws <> xcitysheet Then
                        Dim xsheet1 As Excel.Worksheet = xlSheets(ws)
                        xsheet1.Delete()
                        MRComObject(xsheet1, False)
                    End If
                    MRComObject(xsht, False)
                Next

            Else
                ' Finds a free sheet name. A same-named sheet without digits gives citysheet &
                ' "1", and numbered ones raise the number past the highest seen. With sheets Tokyo
                ' and Tokyo1 in that order, Tokyo first gives Tokyo1, then Tokyo1 gives xs = 1 + 1
                ' = 2 and the name Tokyo2.
                Dim xs As Integer
                For Each xsht As Object In xlSheets
                    Dim ws As String = xsht.Name
                    If extractchracter(ws) = citysheet Then
                        If extractnumber(ws) = "" Then
                            xcitysheet = xcitysheet & "1"
                        Else
                            If CInt(extractnumber(ws)) > xs Then
                                xs = Val(extractnumber(ws))
                            End If
                            xs = xs + 1
                            xcitysheet = citysheet & xs.ToString
                        End If

                    End If

                    MRComObject(xsht, False)
                Next
                ' Worksheets.Add with only the After argument places the new sheet after the sheet
                ' named previouscitysheet and makes it active. That is why ActiveWorkbook and
                ' ActiveSheet are read next.
                xlBook.Worksheets.Add(, xlBook.Worksheets(previouscitysheet))
                xlBook = xlApp.ActiveWorkbook
                xlSheet = xlApp.ActiveSheet
                xlBook.ActiveSheet.name = xcitysheet
                ' Stores the base name, not the numbered one, so the next sheet is placed after
                ' the sheet that carries the base name.
                previouscitysheet = citysheet
            End If

            ' Cuts the shared buffer to the record count; the copy loop below reads _eachdata.
            ReDim Preserve eachdata(datalength - 1)
            xcells = xlSheet.Cells
            xcell = xcells.Item(1, 1)
            xcell.Value = "Month"
            MRComObject(xcell, False)
            xcell = xcells.Item(1, 2)
            xcell.Value = "Day"
            MRComObject(xcell, False)
            xcell = xcells.Item(1, 3)
            xcell.Value = "Hour"
            MRComObject(xcell, False)
            xcell = xcells.Item(1, 4)
            xcell.Value = "DBT (C)"
            MRComObject(xcell, False)

            xcell = xcells.Item(1, 1)
            xinterior = xcell.Interior
            xinterior.ColorIndex = 16
            MRComObject(xinterior, False)
            MRComObject(xcell, False)

            xcell = xcells.Item(1, 2)
            xinterior = xcell.Interior
            xinterior.ColorIndex = 16
            MRComObject(xinterior, False)
            MRComObject(xcell, False)

            xcell = xcells.Item(1, 3)
            xinterior = xcell.Interior
            xinterior.ColorIndex = 16
            MRComObject(xinterior, False)
            MRComObject(xcell, False)

            xcell = xcells.Item(1, 4)
            xinterior = xcell.Interior
            xinterior.ColorIndex = 16
            MRComObject(xinterior, False)
            MRComObject(xcell, False)

            ' Puts Month, Day and Hour into an Integer block and DBT into a Single column, so each
            ' reaches Excel in one Range assignment, with rows as records and columns as fields.
            ReDim eachcity(datalength - 1, 2)
            ReDim temp(datalength - 1, 0)
            For w As Integer = 0 To datalength - 1
                eachcity(w, 0) = _eachdata(w).m
                eachcity(w, 1) = _eachdata(w).d
                eachcity(w, 2) = _eachdata(w).h
                temp(w, 0) = _eachdata(w).t
            Next
            ' Adds one row for the header: 8760 records fill A2:C8761 and D2:D8761.
            datalength = datalength + 1
            Try
                xcell = xlSheet.Range("A2:C" & datalength.ToString)
                xcell.Value = eachcity
            Catch ex As Exception
                ' Reports any exception during the write as lack of memory. The flag skips the
                ' remaining writes here and stops the caller's loop.
                excelovermemryflag = True
                MsgBox("Now,Your PC  is Out of Memory! Please Export More Smaller Set of Data.")
            Finally
                MRComObject(xcell, False)
            End Try

            If excelovermemryflag = False Then

                Try
                    xcell = xlSheet.Range("D2:D" & datalength.ToString)
                Catch ex As Exception
                    excelovermemryflag = True
                    MsgBox("Now,Your PC  is Out of Memory! Please Export More Smaller Set of Data.")
                Finally
                    MRComObject(xcell, False)
                End Try

                If excelovermemryflag = False Then

                    Try
                        xcell = xlSheet.Range("D2:D" & datalength.ToString)
                        xcell.Value = temp
                    Catch ex As Exception
                        excelovermemryflag = True
                        MsgBox("Now,Your PC  is Out of Memory! Please Export More Smaller Set of Data.")
                    Finally
                        MRComObject(xcell, False)
                    End Try

                End If
            End If

            MRComObject(xcells, False)
            MRComObject(xlSheet, False)

            ' Re-creating the buffer with zeroed slots makes the next call with the same buffer
            ' write nothing, through the Month check at the top, until new records are read.
            ReDim eachdata(10000)

        End If
    End Sub

    ''' <summary>
    ''' Loads the Month, Day, Hour and DBT block of sheet cityname from filename into datareadarray.
    ''' Returns 0 on success, 2 when the file cannot be opened or the sheet is not found, and 3 when
    ''' row 1 does not end at column D.
    ''' </summary>
    Public Function xcelsheetred(ByVal filename As String, ByVal cityname As String) As Integer

        xlApp = CreateObject("Excel.Application")
        Dim xdy As Integer
        Dim xdx As Integer
        Dim xcells As Excel.Range
        Dim xcell As Excel.Range
        Try
            ' Opens the workbook read-only, without updating links.
            xlApp.Workbooks.Open(filename, 0, True)

        Catch
            Dim ps() As Process = System.Diagnostics.Process.GetProcessesByName("excel")

            For Each p As Process In ps
                p.Kill()
            Next
            Return 2
        End Try


        Try
            ' Dir returns the file name without its folder, which is the key used to look up an
            ' open workbook in the Workbooks collection.
            xlBook = xlApp.Workbooks(Dir(filename))
            xlSheet = xlBook.Worksheets(cityname)

        Catch
            Try
                xlBook.Close(True)
            Catch
            End Try
            MRComObject(xlSheet, False)
            MRComObject(xlBook, False)
            xlApp.Quit()
            MRComObject(xlApp, False)
            Dim ps() As Process = System.Diagnostics.Process.GetProcessesByName("excel")

            For Each p As Process In ps
                p.Kill()
            Next
            Return 2
        End Try

        xcells = xlSheet.Cells
        ' Select only works on the active sheet, so the sheet is activated before the End lookups
        ' select cells.
        DirectCast(xlSheet, Excel._Worksheet).Activate()

        xcell = xcells.Item(1, 1)
        ' End(xlDown) from A1 selects the last filled cell before the first gap in column A, so an
        ' empty Month cell cuts the block there. That cell's row is taken as the last data row.
        xcell.End(Excel.XlDirection.xlDown).Select()
        xdx = xlApp.ActiveCell.Row
        MRComObject(xcell, False)

        xcell = xcells.Item(1, 1)
        ' End(xlToRight) from A1 finds the last header column; anything other than column 4
        ' returns 3.
        xcell.End(Excel.XlDirection.xlToRight).Select()
        MRComObject(xcell, False)


        xdy = xlApp.ActiveCell.Column
        If xdy <> 4 Then
            Try
                xlBook.Close(True)
            Catch
                Dim ps() As Process = System.Diagnostics.Process.GetProcessesByName("excel")

                For Each p As Process In ps
                    p.Kill()
                Next
            End Try
            MRComObject(xlSheet, False)
            MRComObject(xlBook, False)
            xlApp.Quit()
            MRComObject(xlApp, False)
            Return 3
        End If
        Erase datareadarray
        ReDim datareadarray(xdx - 2, 3)

        ' Range.Value returns a two-dimensional array with 1-based indices, so rows are 1 to xdx -
        ' 1 and columns 1 to 4. It replaces the array made by the ReDim above.
        xcell = xlSheet.Range("A2:D" & xdx.ToString)
        datareadarray = xcell.Value
        MRComObject(xcell, False)
        MRComObject(xcells, False)

        Try
            xlBook.Close(True)
        Catch
            Dim ps() As Process = System.Diagnostics.Process.GetProcessesByName("excel")

            For Each p As Process In ps
                p.Kill()
            Next
        End Try
        MRComObject(xlSheet, False)
        MRComObject(xlBook, False)
        xlApp.Quit()
        MRComObject(xlApp, False)

        Return 0

    End Function

    ''' <summary>
    ''' Adds, replaces or removes one country or area in an XML file, using the rows in
    ''' datareadarray. Results: 1 new country with its area, 2 new area in a listed country, 3 area
    ''' records replaced, 4 country removed, 5 area removed, 41 unknown country for removal, 51
    ''' unknown area for removal, and 0 when the file cannot be loaded. Each change is saved to
    ''' rwxmlfile.
    ''' </summary>
    Public Function xmlimport(ByVal country As String, ByVal city As String, ByVal removefalg As Boolean, ByVal rwxmlfile As String) As Integer
        ' Function below write data into rw xml file
        ' datareadarray from excel temprory read slot

        Dim doc As New DOMDocument
        Dim xelement8 As IXMLDOMElement
        Dim xadata_total_lnx As Integer
        Dim xattribute9 As IXMLDOMAttribute
        Dim xcountryline As Boolean
        Dim xcountryexist As Boolean
        Dim xw As Integer
        Dim xAppendNode_1 As IXMLDOMNode
        Dim xcityrecord As Integer
        Dim xcitychild9 As IXMLDOMNode
        Dim Element9 As IXMLDOMElement
        Dim attr9 As IXMLDOMAttribute
        Dim xChildCountryNodes_1 As Object
        Dim xChildAreaNodes_1 As IXMLDOMNodeList
        Dim Element8 As IXMLDOMElement
        Dim xcitychild8 As IXMLDOMNode

        Dim xcitychild11 As IXMLDOMElement
        Dim xcitychild10 As IXMLDOMElement
        Dim eachcity(0) As Dataarray
        Dim textval_1 As IXMLDOMNode
        Dim labelname As Object
        Dim childcityfilter As Object
        Dim xnodecase As Integer
        Dim xcitychild1 As IXMLDOMNode
        Dim xNode As IXMLDOMNode

        ' datareadarray holds four columns per row, so 8760 rows give 35040 elements and 8760
        ' records. It is read even when removing, so it must be set before any call.
        xadata_total_lnx = datareadarray.Length / 4
        ReDim eachcity(xadata_total_lnx - 1)

        If removefalg = False Then
            For xw = 0 To xadata_total_lnx - 1
                Application.DoEvents()
                ' Starts indices at 1, as left by Range.Value, and rounds Month, Day and Hour to
                ' whole numbers.
                eachcity(xw).m = Math.Round(datareadarray(xw + 1, 1), 0)
                eachcity(xw).d = Math.Round(datareadarray(xw + 1, 2), 0)
                eachcity(xw).h = Math.Round(datareadarray(xw + 1, 3), 0)
                ' An empty DBT cell becomes -100; other temperatures are rounded to one decimal.
                If datareadarray(xw + 1, 4) Like Nothing Then
                    eachcity(xw).t = -100
                Else
                    eachcity(xw).t = Math.Round(datareadarray(xw + 1, 4), 1)
                End If
                Application.DoEvents()
            Next
        End If

        ' With async False, load returns only once the file is fully parsed, so its Boolean result
        ' can be tested right away.
        xcountryline = False
        xcountryexist = False
        doc.async = False

        ' Without form5openflag, loads the country's per-letter file, but the result is still
        ' saved to rwxmlfile.
        If form5openflag = False Then
            If doc.load(capitalofcountrytemp_xmlfile & Left(country.Trim, 1) & ".xml") Then
            Else
                MsgBox("Xml Base Data File Read Error! Pls Check  \config folder! ")
                Exit Function
            End If
        Else
            If doc.load(rwxmlfile) Then
            Else
                MsgBox("Xml File Read Error!")
                Exit Function
            End If
        End If

        xw = -1
        ' Takes whether the country exists from arrayList_country, not from the loaded document,
        ' so the cases below only fit when that list describes the loaded file.
        For Each labelname In arrayList_country
            Application.DoEvents()
            xw = xw + 1
            If labelname = country Then
                xcountryexist = True
            End If
        Next

        xcityrecord = -1
        If city Like "" Then
        Else

            ' Areas sit as named Area elements inside an unnamed Area under each Country, hence
            ' the Area/Area path. xcountryline records whether the city is present.
            For Each childcityfilter In doc.selectNodes("//Country[@Name=" & xpathliteral(country) & "]/Area/Area/@Name")
                Application.DoEvents()
                xcityrecord = xcityrecord + 1
                If childcityfilter.nodeValue = city Then
                    xcountryline = True
                    Exit For
                End If

            Next
        End If

        ' Removal returns 41 when the country is not listed, and 51 when the country is listed but
        ' a named city is absent.
        If removefalg = True AndAlso xcountryexist = False AndAlso country <> "" Then

            Return 41

        ElseIf removefalg = True AndAlso xcountryexist = True AndAlso xcountryline = False AndAlso country <> "" AndAlso city <> "" Then
            Return 51
        End If

        ' Reached for removal when city or country is empty. With an empty city, every Country
        ' element of that name is removed from the root element.
        If removefalg = True AndAlso xcountryexist = True AndAlso xcountryline = False Then
            For Each xChildCountryNodes_1 In doc.selectNodes("//Country[@Name=" & xpathliteral(country) & "]")
                doc.documentElement.removeChild(xChildCountryNodes_1)
                Application.DoEvents()
            Next
            doc.save(rwxmlfile)
            Return 4
        End If

        If removefalg = True AndAlso xcountryexist = True AndAlso xcountryline = True Then
            xChildAreaNodes_1 = doc.selectNodes("//Country[@Name=" & xpathliteral(country) & "]/Area/Area[@Name=" & xpathliteral(city) & "]")
            ' Going to the first child and back to its parent yields the named Area itself.
            ' Removing it from its parent leaves the enclosing unnamed Area in place.
            xNode = xChildAreaNodes_1.item(0).childNodes.item(0).parentNode
            xNode.parentNode.removeChild(xNode)
            Application.DoEvents()
            doc.save(rwxmlfile)
            Return 5
        End If

        xnodecase = 0


        ' When adding, case 0 creates the country, case 1 adds the area to a listed country, and
        ' case 2 replaces a found area's records.
        If removefalg = False AndAlso xcountryexist = False AndAlso xcountryline = False Then
            xnodecase = 0

        ElseIf removefalg = False AndAlso xcountryexist = True AndAlso xcountryline = False Then
            xnodecase = 1

        ElseIf removefalg = False AndAlso xcountryexist = True AndAlso xcountryline = True Then
            xnodecase = 2

        End If

        Select Case xnodecase

            Case 0

                ' Appends a whitespace text node of a carriage return and spaces before each new
                ' element, so the saved file is indented by nesting level.
                xcitychild8 = doc.selectSingleNode("//ArrayOfCountry")
                xelement8 = doc.createElement("Country")
                xattribute9 = doc.createAttribute("Name")
                xattribute9.value = country
                xelement8.setAttributeNode(xattribute9)
                textval_1 = doc.createTextNode(Chr(13) & "       ")
                xcitychild8.appendChild(textval_1)
                xcitychild8.appendChild(xelement8)

                ' New elements nest as Country, unnamed Area, named Area, wrapping Record, then
                ' one Record per row; the readers rely on this shape.
                Element8 = doc.createElement("Area")
                textval_1 = doc.createTextNode(Chr(13) & "            ")
                xelement8.appendChild(textval_1)
                xelement8.appendChild(Element8)


                Element9 = doc.createElement("Area")
                attr9 = doc.createAttribute("Name")
                attr9.value = city
                Element9.setAttributeNode(attr9)
                textval_1 = doc.createTextNode(Chr(13) & "                 ")
                Element8.appendChild(textval_1)
                Element8.appendChild(Element9)


                xcitychild10 = doc.createElement("Record")
                textval_1 = doc.createTextNode(Chr(13) & "                      ")
                Element9.appendChild(textval_1)
                Element9.appendChild(xcitychild10)

                For xcityrecord = 0 To xadata_total_lnx - 1

                    xcitychild11 = doc.createElement("Record")
                    attr9 = doc.createAttribute("Month")
                    ' Integer and Single values become attribute text by implicit conversion.
                    attr9.value = eachcity(xcityrecord).m
                    xcitychild11.setAttributeNode(attr9)
                    attr9 = doc.createAttribute("Day")
                    attr9.value = eachcity(xcityrecord).d
                    xcitychild11.setAttributeNode(attr9)
                    attr9 = doc.createAttribute("Hour")
                    attr9.value = eachcity(xcityrecord).h
                    xcitychild11.setAttributeNode(attr9)
                    attr9 = doc.createAttribute("DBT")

                    ' Single.ToString uses the current culture's decimal separator. The separator
                    ' from GetSDecimal is replaced with a dot, which is the form Val reads when
                    ' the file is read back, and -100 stays "-100".
                    attr9.value = Replace(eachcity(xcityrecord).t.ToString, GetSDecimal(), ".")
                    xcitychild11.setAttributeNode(attr9)
                    textval_1 = doc.createTextNode(Chr(13) & "                           ")
                    xcitychild10.appendChild(textval_1)
                    xcitychild10.appendChild(xcitychild11)

                    Application.DoEvents()
                Next

                doc.save(rwxmlfile)
                Return 1


            Case 1

                ' Puts the area into a new unnamed Area appended to the existing Country, not into
                ' an Area already there.
                xcitychild9 = doc.selectSingleNode("//Country[@Name=" & xpathliteral(country) & "]")

                Element8 = doc.createElement("Area")
                textval_1 = doc.createTextNode(Chr(13) & "            ")
                xcitychild9.appendChild(textval_1)
                xcitychild9.appendChild(Element8)


                Element9 = doc.createElement("Area")
                attr9 = doc.createAttribute("Name")
                attr9.value = city
                Element9.setAttributeNode(attr9)
                textval_1 = doc.createTextNode(Chr(13) & "                 ")
                Element8.appendChild(textval_1)
                Element8.appendChild(Element9)


                xcitychild10 = doc.createElement("Record")
                textval_1 = doc.createTextNode(Chr(13) & "                      ")
                Element9.appendChild(textval_1)
                Element9.appendChild(xcitychild10)

                For xcityrecord = 0 To xadata_total_lnx - 1

                    xcitychild11 = doc.createElement("Record")
                    attr9 = doc.createAttribute("Month")
                    attr9.value = eachcity(xcityrecord).m
                    xcitychild11.setAttributeNode(attr9)
                    attr9 = doc.createAttribute("Day")
                    attr9.value = eachcity(xcityrecord).d
                    xcitychild11.setAttributeNode(attr9)
                    attr9 = doc.createAttribute("Hour")
                    attr9.value = eachcity(xcityrecord).h
                    xcitychild11.setAttributeNode(attr9)
                    attr9 = doc.createAttribute("DBT")

                    attr9.value = Replace(eachcity(xcityrecord).t.ToString, GetSDecimal(), ".")
                    xcitychild11.setAttributeNode(attr9)
                    textval_1 = doc.createTextNode(Chr(13) & "                           ")
                    xcitychild10.appendChild(textval_1)
                    xcitychild10.appendChild(xcitychild11)
                Next

                doc.save(rwxmlfile)
                Return 2


            Case 2

                ' Rebuilds the wrapping Record with all rows, then swaps it for the named Area's
                ' first child, so the records under that child are dropped together.
                xcitychild1 = doc.selectSingleNode("//Country[@Name=" & xpathliteral(country) & "]/Area/Area[@Name=" & xpathliteral(city) & "]")

                xcitychild10 = doc.createElement("Record")

                For xcityrecord = 0 To xadata_total_lnx - 1

                    xcitychild11 = doc.createElement("Record")
                    attr9 = doc.createAttribute("Month")
                    attr9.value = eachcity(xcityrecord).m
                    xcitychild11.setAttributeNode(attr9)
                    attr9 = doc.createAttribute("Day")
                    attr9.value = eachcity(xcityrecord).d
                    xcitychild11.setAttributeNode(attr9)
                    attr9 = doc.createAttribute("Hour")
                    attr9.value = eachcity(xcityrecord).h
                    xcitychild11.setAttributeNode(attr9)
                    attr9 = doc.createAttribute("DBT")

                    attr9.value = Replace(eachcity(xcityrecord).t.ToString, GetSDecimal(), ".")
                    xcitychild11.setAttributeNode(attr9)
                    textval_1 = doc.createTextNode(Chr(13) & "                           ")
                    xcitychild10.appendChild(textval_1)
                    xcitychild10.appendChild(xcitychild11)
                Next
                xAppendNode_1 = xcitychild1.firstChild
                xcitychild1.replaceChild(xcitychild10, xAppendNode_1)

                doc.save(rwxmlfile)
                Return 3

        End Select

    End Function

    ''' <summary>
    ''' Rounds half away from zero: 2.5 gives Int(3.0) = 3, -2.5 gives -Int(3.0) = -3, and -2.4
    ''' gives -Int(2.9) = -2, whereas Math.Round by default gives 2 for 2.5.
    ''' </summary>
    Public Function myRound(ByVal A As Double) As Integer

        If A = 0 Then
            myRound = 0
        ElseIf A > 0 Then
            myRound = Int(A + 0.5)
        Else
            myRound = -Int(-A + 0.5)
        End If

    End Function
    ''' <summary>
    ''' Returns the text before the first digit from 1 to 9, or the whole string when there is none;
    ''' a 0 does not end the name. "Tokyo12" gives "Tokyo", "Tokyo" gives "Tokyo", and an empty or
    ''' Nothing input gives "" because any exception is swallowed.
    ''' </summary>
    Private Function extractchracter(ByVal character As String) As String

        Dim xc0 As String
        Dim xtemp3 As String
        extractchracter = ""
        Dim xl As Integer
        Dim xc As Integer

        Try
            xtemp3 = character.Trim
            xl = xtemp3.Length

            If xl > 0 Then
                For xc = 1 To xl
                    xc0 = Mid(xtemp3, xc, 1)

                    If xc0 = "1" Or xc0 = "2" Or xc0 = "3" Or xc0 = "4" Or xc0 = "5" Or xc0 = "6" Or xc0 = "7" Or xc0 = "8" Or xc0 = "9" Then
                        extractchracter = Left(character, xc - 1)
                        Exit For
                    End If
                    extractchracter = character
                Next
            End If
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Joins every digit from 0 to 9 found anywhere in the string: "Tokyo12" gives "12", "A1b2"
    ''' gives "12", and a name without digits gives "".
    ''' </summary>
    Public Function extractnumber(ByVal character As String) As String

        Dim xc0 As String
        Dim xtemp3 As String
        extractnumber = ""
        Dim xl As Integer
        Dim xc As Integer
        Try
            xtemp3 = character.Trim
            xl = xtemp3.Length
            If xl > 0 Then

                For xc = 1 To xl
                    xc0 = Mid(xtemp3, xc, 1)

                    If xc0 = "0" Or xc0 = "1" Or xc0 = "2" Or xc0 = "3" Or xc0 = "4" Or xc0 = "5" Or xc0 = "6" Or xc0 = "7" Or xc0 = "8" Or xc0 = "9" Then
                        extractnumber = extractnumber & xc0
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Function


End Class
