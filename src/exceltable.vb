' Fills Excel report workbooks through COM automation from values held in shared fields elsewhere
' in the program. Each procedure first copies a template workbook to the chosen path and, only if
' that copy succeeds, starts Excel and opens the copy. It then writes values into fixed cells,
' pastes chart bitmaps from memory streams onto the "Graph" sheet through the clipboard, and saves
' over the copy with alerts off. Finally it closes the workbook, quits Excel and passes each COM
' reference it acquired to MRComObject, inner objects before their parents.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' Holds the two export procedures; neither reads or keeps instance state, and everything they use
''' comes from fields declared outside this class.
''' </summary>
Public Class exceltable


    ''' <summary>
    ''' Writes the full calculation report. The row argument is the number of Monte Carlo rows and
    ''' sizes three blocks: B31:N(30+row), C/F:Q from 65 to 64+7*row, and G47:P(46+row).
    ''' </summary>
    Sub excel_table_graph(ByVal savesfile As String, ByVal row As Integer)

        ' The template chosen depends on calculationmode and overwrites the target file. A copy
        ' error is shown, and nothing is filled.
        Try
            If calculationmode = "parameter base" Then
                'default excelFilename_Param 'template
                System.IO.File.Copy(defaultexcelFilename_param, savesfile, True)
            Else
                'default excelFilename_Model 'template
                System.IO.File.Copy(defaultexcelFilename_model, savesfile, True)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        ' The shared field is updated before Excel starts, so both Open and SaveAs below target
        ' the new copy and not the template.
        saveexcelFilename = savesfile


        Dim oXls As Excel.Application = Nothing
        Dim oBooks As Excel.Workbooks = Nothing
        Dim oBook As Excel.Workbook = Nothing
        Dim oSheets As Excel.Sheets = Nothing
        Dim oSheet As Excel.Worksheet = Nothing
        Dim oSheet1 As Excel.Worksheet = Nothing
        Dim oRng As Excel.Range = Nothing
        Dim oRng1 As Excel.Range = Nothing


        'Start Excel (Create COM object) 
        oXls = CreateObject("Excel.Application")

        'basic setting
        oBooks = oXls.Workbooks
        oBook = oBooks.Open(saveexcelFilename)
        oSheets = oBook.Worksheets
        ' The sheet names "Calculation" and "Graph" must exist in both templates, and the cell
        ' addresses used below assume their layout.
        oSheet = oSheets("Calculation")
        oRng = oSheet.Cells

        'project information
        Dim array_pj(9, 0) As String
        array_pj(0, 0) = pjname
        array_pj(1, 0) = createdate
        array_pj(2, 0) = editdate
        array_pj(3, 0) = customername
        array_pj(4, 0) = installdate
        array_pj(5, 0) = commissioningdate
        array_pj(6, 0) = calculationmode
        array_pj(7, 0) = caldescription
        array_pj(8, 0) = personincharge
        array_pj(9, 0) = remark
        oRng1 = oSheet.Range("D7:D16")
        ' A String(n,0) array assigned to an n-row, one-column range fills it top to bottom in one
        ' call. Here the ten entries land in D7 through D16.
        oRng1.Value = array_pj
        MRComObject(oRng1, False)

        'calculation condition
        Dim array_pj1(1, 0) As String
        array_pj1(0, 0) = selectedcountry
        array_pj1(1, 0) = selectedcity
        oRng1 = oSheet.Range("M7:M8")
        oRng1.Value = array_pj1
        MRComObject(oRng1, False)

        Dim array_pj2(1, 0) As String
        array_pj2(0, 0) = electricfee.ToString
        array_pj2(1, 0) = co2kg.ToString
        oRng1 = oSheet.Range("d19:d20")
        oRng1.Value = array_pj2
        MRComObject(oRng1, False)

        'scehdule input
        For i = 0 To 23
            For k = 0 To 6
                If scheduletable_cool(i, k) = True Then
                    ' Item takes (row, column). Day k selects the row and hour i the column, so
                    ' k=0 and i=0 colour row 8, column 20, and the cooling grid spans rows 8–14
                    ' and columns 20–43. Only true slots are coloured; the others keep the
                    ' template formatting.
                    oRng1 = oRng.Item(k + 8, i + 20)
                    Dim oIntr As Excel.Interior
                    oIntr = oRng1.Interior
                    oIntr.ColorIndex = 5
                    MRComObject(oIntr, False)
                    MRComObject(oRng1, False)
                End If
            Next
        Next

        For i = 0 To 23
            For k = 0 To 6
                If scheduletable_heat(i, k) = True Then
                    ' Heating uses the same 24 by 7 layout shifted to rows 17–23, with a different
                    ' colour index from the cooling grid.
                    oRng1 = oRng.Item(k + 17, i + 20)
                    Dim oIntr As Excel.Interior
                    oIntr = oRng1.Interior
                    oIntr.ColorIndex = 3
                    MRComObject(oIntr, False)
                    MRComObject(oRng1, False)
                End If
            Next
        Next

        'schedule text
        If (startmonth_c = 0) Or (startday_c = 0) Or (endmonth_c = 0) Or (endday_c = 0) Then

        Else
            ' The first cooling period goes in row 9, with the start in column 11 and the end in
            ' column 13. For example, 6 and 1 give "6/1".
            oRng1 = oRng.Item(9, 11)
            oRng1.Value = startmonth_c.ToString + "/" + startday_c.ToString
            MRComObject(oRng1, False)

            oRng1 = oRng.Item(9, 13)
            oRng1.Value = endmonth_c.ToString + "/" + endday_c.ToString
            MRComObject(oRng1, False)
        End If

        If (startmonth_c1 = 0) Or (startday_c1 = 0) Or (endmonth_c1 = 0) Or (endday_c1 = 0) Then

        Else
            oRng1 = oRng.Item(9, 14)
            oRng1.Value = startmonth_c1.ToString + "/" + startday_c1.ToString
            MRComObject(oRng1, False)

            oRng1 = oRng.Item(9, 16)
            oRng1.Value = endmonth_c1.ToString + "/" + endday_c1.ToString
            MRComObject(oRng1, False)
        End If

        If (startmonth_h = 0) Or (startday_h = 0) Or (endmonth_h = 0) Or (endday_h = 0) Then

        Else
            oRng1 = oRng.Item(10, 11)
            oRng1.Value = startmonth_h.ToString + "/" + startday_h.ToString
            MRComObject(oRng1, False)

            oRng1 = oRng.Item(10, 13)
            oRng1.Value = endmonth_h.ToString + "/" + endday_h.ToString
            MRComObject(oRng1, False)
        End If
        If (startmonth_h1 = 0) Or (startday_h1 = 0) Or (endmonth_h1 = 0) Or (endday_h1 = 0) Then

        Else
            oRng1 = oRng.Item(10, 14)
            oRng1.Value = startmonth_h1.ToString + "/" + startday_h1.ToString
            MRComObject(oRng1, False)

            oRng1 = oRng.Item(10, 16)
            oRng1.Value = endmonth_h1.ToString + "/" + endday_h1.ToString
            MRComObject(oRng1, False)
        End If

        oRng1 = oRng.Item(11, 13)
        oRng1.Value = buildingtype
        MRComObject(oRng1, False)

        oRng1 = oRng.Item(12, 12)
        ' A "default" load is written as text. Otherwise the load is divided by 1000 and given
        ' three decimals, so 12345 becomes "12.345".
        If setload = "default" Then
            oRng1.Value = "default"
        Else
            oRng1.Value = String.Format("{0:###0.000}", heatload / 1000)
        End If
        MRComObject(oRng1, False)

        ' The second load line is skipped for the EvercoolRoom type, so that cell keeps the
        ' template contents.
        If Not (buildingtype = "EvercoolRoom") Then
            oRng1 = oRng.Item(13, 12)

            If setload = "default" Then
                oRng1.Value = "default *" + Blr.ToString
            Else
                ' The Blr factor is applied before scaling. With a heatload of 12345 and a Blr of
                ' 1.2, the cell gets "14.814".
                oRng1.Value = String.Format("{0:###0.000}", heatload * Blr / 1000)
            End If
            MRComObject(oRng1, False)
        End If

        'Entalpahy Method 
        Dim starttemp_tarray(5, 0) As String 'start end Temp
        If (Not (buildingtype = "EvercoolRoom")) Then
            starttemp_tarray(0, 0) = startheat
            starttemp_tarray(1, 0) = startcool
        Else
            starttemp_tarray(0, 0) = "-"
            starttemp_tarray(1, 0) = "-"
        End If

        If (buildingtype = "EvercoolRoom") Then
            starttemp_tarray(2, 0) = tloadflat
            starttemp_tarray(3, 0) = tcapabilityflat
            ' CInt rounds to the nearest integer and sends halves to the even neighbour, so 2.5
            ' gives "2" and 3.5 gives "4".
            starttemp_tarray(4, 0) = CInt(Rtio).ToString
        Else
            starttemp_tarray(2, 0) = "-"
            starttemp_tarray(3, 0) = "-"
            starttemp_tarray(4, 0) = "-"
        End If

        If tempunitceliusflag = True Then
            starttemp_tarray(5, 0) = "C"
        Else
            starttemp_tarray(5, 0) = "F"
        End If

        ' The six entries fill M14:M19. EvercoolRoom gets dashes for the two start temperatures;
        ' every other type gets dashes for the three flat-load entries. The last cell always holds
        ' the unit letter.
        oRng1 = oSheet.Range("M14:M19")
        oRng1.Value = starttemp_tarray
        MRComObject(oRng1, False)
        'Monte Carlo table
        If (Not (extable3 Is Nothing)) Then
            ' With row=3 the range is B31:N33, which is 13 columns wide. Excel writes only the
            ' part of extable3 that fits the range.
            oRng1 = oSheet.Range("B31:N" + (30 + row).ToString)
            oRng1.Value = extable3
            MRComObject(oRng1, False)
        End If

        'result
        If Not (extable5 Is Nothing) Then

            Dim targetrow As Integer
            ' Each Monte Carlo row has seven result rows. With row=3, 21 rows are written, to
            ' C65:C85 and F65:Q85.
            targetrow = row * 7
            Dim excelarray1(targetrow - 1, 0) As Object
            Dim excelarray2(targetrow - 1, 11) As Object
            For i = 0 To targetrow - 1
                ' Column 0 of extable5 goes to column C. Columns 2 to 13 go to F through Q, and
                ' column 1 is not written.
                excelarray1(i, 0) = extable5(i, 0)
            Next
            For k = 0 To 11
                For i = 0 To targetrow - 1
                    excelarray2(i, k) = extable5(i, k + 2)
                Next
            Next

            Dim startrow As Integer
            startrow = 64 + (7 * row)
            oRng1 = oSheet.Range("C65:C" + startrow.ToString)
            oRng1.Value = excelarray1
            MRComObject(oRng1, False)
            oRng1 = oSheet.Range(" F65:Q" + startrow.ToString)
            oRng1.Value = excelarray2
            MRComObject(oRng1, False)

        End If

        'monte carlo input condition
        If calculationmode = "parameter base" Then
            If Not (extable3 Is Nothing) Then
                Dim excelarray3(row - 1, 9) As Object
                For k = 0 To 9
                    For i = 0 To row - 1
                        ' Columns 14 to 23 of extable3 fill the ten columns G through P. With
                        ' row=3 they go to G47:P49.
                        excelarray3(i, k) = extable3(i, k + 14)
                    Next
                Next

                Dim startrow As Integer
                startrow = 46 + row
                oRng1 = oSheet.Range(" G47:P" + startrow.ToString)
                oRng1.Value = excelarray3
                MRComObject(oRng1, False)
            End If
        End If

        ' The whole-sheet Cells range is handed over here because no later step writes to
        ' "Calculation".
        MRComObject(oRng, False)


        oSheet1 = oSheets("Graph")
        If stream1.Length > 0 Then
            Dim buf As Bitmap
            ' Each image is decoded from its stream, put on the clipboard and pasted with its
            ' top-left corner at the anchor cell. The clipboard is cleared first, and whatever the
            ' user had on it is replaced.
            buf = New Bitmap(stream1)
            Clipboard.Clear()
            Clipboard.SetDataObject(buf)
            oRng1 = oSheet1.Range("B4")
            oSheet1.Paste(oRng1)
            MRComObject(oRng1, False)
        End If

        If stream2.Length > 0 Then
            Dim buf As Bitmap
            buf = New Bitmap(stream2)
            Clipboard.Clear()
            Clipboard.SetDataObject(buf)
            oRng1 = oSheet1.Range("N4")
            oSheet1.Paste(oRng1)
            MRComObject(oRng1, False)
        End If

        If stream3.Length > 0 Then
            Dim buf As Bitmap
            buf = New Bitmap(stream3)
            Clipboard.Clear()
            Clipboard.SetDataObject(buf)
            oRng1 = oSheet1.Range("B21")
            oSheet1.Paste(oRng1)
            MRComObject(oRng1, False)
        End If

        If stream4.Length > 0 Then
            ' This chart is pasted only when extable5 has more than one row.
            If Not (extable5.GetLength(0) = 1) Then

                Dim buf As Bitmap
                buf = New Bitmap(stream4)
                Clipboard.Clear()
                Clipboard.SetDataObject(buf)
                oRng1 = oSheet1.Range("B38")
                oSheet1.Paste(oRng1)
                MRComObject(oRng1, False)
            End If
        End If

        If stream5.Length > 0 Then
            ' This chart is pasted only when temparray_ch has more than one element.
            If Not (temparray_ch.Length = 1) Then
                Dim buf As Bitmap
                buf = New Bitmap(stream5)
                Clipboard.Clear()
                Clipboard.SetDataObject(buf)
                oRng1 = oSheet1.Range("B65")
                oSheet1.Paste(oRng1)
                MRComObject(oRng1, False)
            End If
        End If


        'Quit Excel and destroy COM object 

        oXls.DisplayAlerts = False
        ' Alerts are off so SaveAs replaces an existing file without a prompt. On failure the
        ' message is shown and Excel is still closed below.
        Try
            ' The target path is the file that is already open, so SaveAs writes over it in place.
            oBook.SaveAs(saveexcelFilename)
        Catch
            MsgBox("Failed to Save ' " + saveexcelFilename + "',Please Retry!!")
        End Try

        ' References are handed over sheets first, then the collection, then the closed workbook
        ' and its collection, and the application last after Quit.
        MRComObject(oSheet, False)
        MRComObject(oSheet1, False)
        MRComObject(oSheets, False)
        oBook.Close()
        MRComObject(oBook, False)
        MRComObject(oBooks, False)
        oXls.Quit()
        MRComObject(oXls, False)

    End Sub

    ''' <summary>
    ''' Builds the project comparison report. It copies its own template and pastes at most two
    ''' charts onto "Graph", writing no cell values.
    ''' </summary>
    Sub excel_pj_graph(ByVal savesfile As String)

        'create excel file 
        Try
            'default excelFilename_pjcomparison 'selected files
            System.IO.File.Copy(defaultexcelFilename_pjcomparison, savesfile, True)

        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        saveexcelFilename = savesfile


        Dim oXls As Excel.Application = Nothing
        Dim oBooks As Excel.Workbooks = Nothing
        Dim oBook As Excel.Workbook = Nothing
        Dim oSheets As Excel.Sheets = Nothing
        Dim oSheet1 As Excel.Worksheet = Nothing
        Dim oRng1 As Excel.Range = Nothing


        'Start Excel (Create COM object) 
        oXls = CreateObject("Excel.Application")

        'basic setting
        oBooks = oXls.Workbooks
        ' This opens the copy made above. On a failed copy the procedure has already exited, so
        ' Excel is never started.
        oBook = oBooks.Open(saveexcelFilename)
        oSheets = oBook.Worksheets
        oSheet1 = oSheets("Graph")

        ' The first comparison chart anchors at A4, and an empty stream leaves that area as in the
        ' template.
        If streamc3.Length > 0 Then
            Dim buf As Bitmap
            buf = New Bitmap(streamc3)
            Clipboard.Clear()
            Clipboard.SetDataObject(buf)
            oRng1 = oSheet1.Range("A4")
            oSheet1.Paste(oRng1)
            MRComObject(oRng1, False)
        End If

        If streamc4.Length > 0 Then
            ' The second comparison chart is skipped when extable5 has exactly one row, the same
            ' test the single-project report uses for its chart at B38.
            If Not (extable5.GetLength(0) = 1) Then
                Dim buf As Bitmap
                buf = New Bitmap(streamc4)
                Clipboard.Clear()
                Clipboard.SetDataObject(buf)
                oRng1 = oSheet1.Range("A16")
                oSheet1.Paste(oRng1)
                MRComObject(oRng1, False)
            End If
        End If

        'Quit Excel and destroy COM object 
        oXls.DisplayAlerts = False
        ' On a failed save only a message is shown, and the cleanup below still closes the
        ' workbook and quits Excel.
        Try
            oBook.SaveAs(saveexcelFilename)
        Catch
            MsgBox("Failed to Save ' " + saveexcelFilename + "',Please Retry!!")
        End Try
        MRComObject(oSheet1, False)
        MRComObject(oSheets, False)
        oBook.Close()
        MRComObject(oBook, False)
        MRComObject(oBooks, False)
        oXls.Quit()
        MRComObject(oXls, False)


    End Sub

End Class
