' Main window that lists saved projects in a read-only grid and opens the program's other forms.
' On load it builds every path from the working directory, shows a splash, ends the program if a
' required folder or file is missing, and shows the agreement dialog unless the agreement file
' exists. It then builds eleven columns and fills them from arrayList_pjlist after
' projectinformation.pjxmlfileread, restoring widths and settings from pj_basicparameterlist.
' Adding and editing open Form7 and poll shared flags until Form7 saves or cancels, then write
' through pjxmlfileedit. selectedrow, set by CellClick, chooses the row for edit and open, and the
' exit button saves the widths kept in w0..w10.
Imports System.IO
Public Class Form1
    '----------------------------------------------------------------------------
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' These shared flags start from a known state on each launch. tempunitceliusflag starts as
        ' True and may be replaced by the stored setting at the end of this method.
        form5openflag = False
        agreementflag = False
        agreementdisplayflag = False
        tempunitceliusflag = True
        editpjflag = False

        ' The widths are copied from the grid once its columns exist, and again whenever
        ' ColumnWidthChanged fires, so the exit button saves the widths shown.
        w0 = 0
        w1 = 0
        w2 = 0
        w3 = 0
        w4 = 0
        w5 = 0
        w6 = 0
        w7 = 0
        w8 = 0
        w9 = 0
        w10 = 0
        ' -1 means no row is picked. The edit and open buttons refuse to act while selectedrow
        ' holds it.
        selectedrow = -1

        StartPosition = FormStartPosition.CenterScreen

        currentdir = ""
        ' Every path below hangs off the process working directory, not the executable's folder.
        ' Starting the program from another directory therefore points all of them elsewhere, and
        ' the checks below stop it.
        currentdir = Directory.GetCurrentDirectory()

        Dim configfolder As String = currentdir + "\config"

        nameofcountry_xmlfile = configfolder + "\nameofcountry.xml"
        ' This is only a name prefix, not a full file, so no existence check is made for it here.
        capitalofcountrytemp_xmlfile = configfolder + "\country_"
        basemodel_xmlfile = configfolder + "\custommodel.xml"
        ' Only the existence of this file is used, to skip the agreement dialog. It is created
        ' empty and its contents are never read here.
        agreementFile = configfolder + "\agreement.ex"

        Dim excelfolder As String = currentdir + "\excel"
        defaultexcelFilename_model = excelfolder + "\model_reportdefault.xls"
        defaultexcelFilename_param = excelfolder + "\param_reportdefault.xls"
        defaultexcelFilename_pjcomparison = excelfolder + "\pjcost_comparison.xls"

        Dim projectfolder As String = currentdir + "\project"
        projecthistoryfile = projectfolder + "\projecthistory.xml"
        projectdataFilename = projectfolder + "\projectdata.xml"

        Dim i As Integer
        Dim j As Integer
        'create and display splash screen

        Dim sp As SplashScreen1 = New SplashScreen1
        sp.Show()
        sp.Refresh()
        ' The splash is modeless, so Refresh forces it to paint before Sleep blocks the UI thread
        ' for 2000 ms.
        System.Threading.Thread.Sleep(2000)
        sp.Close()
        sp.Dispose()

        Try

            ' Each failed check shows a message and calls End, which stops the process at once
            ' without closing events. The Catch only covers exceptions thrown by the checks
            ' themselves, and loading then continues.
            If My.Computer.FileSystem.DirectoryExists(configfolder) = False Then
                MsgBox("No Config Folder.Stop this Program:!!" + vbCrLf)
                End
            End If
            If My.Computer.FileSystem.DirectoryExists(excelfolder) = False Then
                MsgBox("No Excel Folder.Stop this Program:!!" + vbCrLf)
                End
            End If

            If My.Computer.FileSystem.FileExists(nameofcountry_xmlfile) = False Then
                MsgBox("No 'nameofcountry.xml' File.Stop this Program:!!" + vbCrLf)
                End
            End If

            If My.Computer.FileSystem.FileExists(basemodel_xmlfile) = False Then
                MsgBox("No 'model.xml' File.Stop this Program:!!" + vbCrLf)
                End
            End If

            If My.Computer.FileSystem.FileExists(defaultexcelFilename_model) = False Then
                MsgBox("No 'model_reportdefault.xls' file.Stop this Program:!!" + vbCrLf)
                End
            End If
            If My.Computer.FileSystem.FileExists(defaultexcelFilename_param) = False Then
                MsgBox("No 'param_reportdefault.xls' file.Stop this Program:!!" + vbCrLf)
                End
            End If
            If My.Computer.FileSystem.FileExists(defaultexcelFilename_pjcomparison) = False Then
                MsgBox("No 'pjcost_comparison.xls' file.Stop this Program:!!" + vbCrLf)
                End
            End If

            If My.Computer.FileSystem.FileExists(projecthistoryfile) = False Then
                MsgBox("No 'projecthistory.xml' file.Stop this Program:!!" + vbCrLf)
                End
            End If

            If My.Computer.FileSystem.FileExists(projectdataFilename) = False Then
                MsgBox("No 'projecdata.xml' File.Stop this Program:!!" + vbCrLf)
                End
            End If

        Catch ex As Exception
            MsgBox("An Exception Occurred at File Opening:" + vbCrLf + ex.Message)
        End Try


        ' With the file present the dialog is skipped and loading goes straight on to the grid.
        If My.Computer.FileSystem.FileExists(agreementFile) = True Then
            Me.Activate()
        Else
            ' The dialog is modal, so agreementflag is read only after it closes. True continues
            ' loading and False closes the form and exits. agreementdisplayflag then decides
            ' whether the file is created, which skips the dialog next time, or left absent, which
            ' shows it again.
            Dim agreement As New Dialog2
            agreement.ShowDialog()
            agreement.Refresh()
            If agreementflag Then
                If (agreementdisplayflag) Then
                    If My.Computer.FileSystem.FileExists(agreementFile) = False Then
                        File.Create(agreementFile).Close()
                    End If
                Else
                    If My.Computer.FileSystem.FileExists(agreementFile) = True Then
                        File.Delete(agreementFile)
                    End If
                End If
                agreement.Close()
                agreement.Dispose()
                Me.Activate()
                ' Reset so any later test of agreementflag starts from False.
                agreementflag = False
            Else
                agreement.Close()
                agreement.Dispose()
                Me.Close()
                Me.Dispose()
                Application.Exit()
                ' Without this the grid setup below would run on a form that has already been
                ' closed and disposed.
                Exit Sub
            End If

        End If
        '------------------------------------------------------------------------
        '--------------- table setting---------------
        '------------------------------------------------------------------------

        DataGridView1.Columns.Clear()

        DataGridView1.Font = New Font("Black", 8, FontStyle.Regular)
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.MultiSelect = False
        ' All eleven columns share the name "Pj", so they are always addressed by index. Column 0
        ' is the running number and columns 1-10 take str2(0)..str2(9) of a project record. Column
        ' 1, the project name, is the key used for edit and delete.
        DataGridView1.Columns.Add("Pj", "No.")
        DataGridView1.Columns.Add("Pj", "Project Name")
        DataGridView1.Columns.Add("Pj", "Create Date")
        DataGridView1.Columns.Add("Pj", "Edit Date")
        DataGridView1.Columns.Add("Pj", "Customers Name")
        DataGridView1.Columns.Add("Pj", "Install Date")
        DataGridView1.Columns.Add("Pj", "Commissioning Date")
        DataGridView1.Columns.Add("Pj", "Calculation Pattern")
        DataGridView1.Columns.Add("Pj", "Calculation Description")
        DataGridView1.Columns.Add("Pj", "Person in Charge")
        DataGridView1.Columns.Add("Pj", "Remarks")

        ' With sorting off the grid keeps the file's order, so the No. column stays 1, 2, 3 down
        ' the rows.
        For i = 0 To 10
            DataGridView1.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        ' Called directly with Nothing because the handler never reads e. This seeds w0..w10 with
        ' the default widths even if no width ever changes.
        dataGridView1_ColumnWidthChanged(DataGridView1, Nothing)

        DataGridView1.ReadOnly = True

        DataGridView1.AllowUserToAddRows = False
        DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        DataGridView1.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        DataGridView1.DefaultCellStyle.SelectionBackColor = Color.LightCyan

        Dim pj_information1 As New projectinformation
        ' A return of 0 means the history file was read. Any other value leaves the grid empty and
        ' skips the width and settings restore.
        If pj_information1.pjxmlfileread() = 0 Then
            ' r numbers rows from 1. Each record must hold at least ten strings, indexes 0-9.
            Dim r As Integer = 1
            Dim row As DataGridViewRow
            Dim str2() As String
            'Fill up the list on data grid view
            For Each str2 In arrayList_pjlist
                row = New DataGridViewRow()
                row.CreateCells(DataGridView1)
                row.Cells(0).Value = r
                For j = 0 To 9
                    row.Cells(j + 1).Value = str2(j)
                Next
                DataGridView1.Rows.Add(row)
                r = r + 1
            Next
            If pj_information1.pjbasicparameterread() = 0 Then
                ' Exactly 17 entries are expected: 0-10 are column widths, 11-12 the Form2 size,
                ' 13 the electric fee, 14 the CO2 factor, 15 the currency and 16 the
                ' temperature-unit flag. Any other count ignores them all, and an empty entry
                ' keeps the current value. Values convert on assignment, so "120" gives a width of
                ' 120, and entry 16 must read as a Boolean such as "True".
                If pj_basicparameterlist.Count = 17 Then
                    If pj_basicparameterlist.Item(0) <> "" Then
                        ' Each width set here raises ColumnWidthChanged, so w0..w10 follow the
                        ' restored widths.
                        DataGridView1.Columns(0).Width = pj_basicparameterlist.Item(0)
                    End If
                    If pj_basicparameterlist.Item(1) <> "" Then
                        DataGridView1.Columns(1).Width = pj_basicparameterlist.Item(1)
                    End If
                    If pj_basicparameterlist.Item(2) <> "" Then
                        DataGridView1.Columns(2).Width = pj_basicparameterlist.Item(2)
                    End If
                    If pj_basicparameterlist.Item(3) <> "" Then
                        DataGridView1.Columns(3).Width = pj_basicparameterlist.Item(3)
                    End If
                    If pj_basicparameterlist.Item(4) <> "" Then
                        DataGridView1.Columns(4).Width = pj_basicparameterlist.Item(4)
                    End If
                    If pj_basicparameterlist.Item(5) <> "" Then
                        DataGridView1.Columns(5).Width = pj_basicparameterlist.Item(5)
                    End If
                    If pj_basicparameterlist.Item(6) <> "" Then
                        DataGridView1.Columns(6).Width = pj_basicparameterlist.Item(6)
                    End If
                    If pj_basicparameterlist.Item(7) <> "" Then
                        DataGridView1.Columns(7).Width = pj_basicparameterlist.Item(7)
                    End If
                    If pj_basicparameterlist.Item(8) <> "" Then
                        DataGridView1.Columns(8).Width = pj_basicparameterlist.Item(8)
                    End If
                    If pj_basicparameterlist.Item(9) <> "" Then
                        DataGridView1.Columns(9).Width = pj_basicparameterlist.Item(9)
                    End If
                    If pj_basicparameterlist.Item(10) <> "" Then
                        DataGridView1.Columns(10).Width = pj_basicparameterlist.Item(10)
                    End If
                    If pj_basicparameterlist.Item(11) <> "" Then
                        form2xsize = pj_basicparameterlist.Item(11)
                    End If
                    If pj_basicparameterlist.Item(12) <> "" Then
                        form2ysize = pj_basicparameterlist.Item(12)
                    End If
                    If pj_basicparameterlist.Item(13) <> "" Then
                        electricfee = pj_basicparameterlist.Item(13)
                    End If
                    If pj_basicparameterlist.Item(14) <> "" Then
                        co2kg = pj_basicparameterlist.Item(14)
                    End If
                    If pj_basicparameterlist.Item(15) <> "" Then
                        currency = pj_basicparameterlist.Item(15)
                    End If
                    If pj_basicparameterlist.Item(16) <> "" Then
                        tempunitceliusflag = pj_basicparameterlist.Item(16)
                    End If
                End If
            End If
        End If

    End Sub
    '------------------------------------------------------
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim f2 As New Form2

        f2.Show()
        f2.Refresh()

    End Sub
    Private Sub ToolStripButton17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton17.Click
        ' Form7 is shown modeless, so this handler keeps control and waits for it in the loop
        ' below.
        Dim pjinsertionheader As New Form7
        Dim pj_information As New projectinformation

        pjinsertionheader.Show()
        pjlistupdateflag = False

        ' Application.DoEvents keeps both forms responsive while the loop spins. It ends when
        ' Form7 sets pjlistupdateflag (saved) or pjlistcancelflag (cancelled). Other toolbar
        ' clicks can run inside this loop while Form7 is open.
        While True
            Application.DoEvents()
            If pjlistupdateflag = True Then
                Dim row As DataGridViewRow
                Dim str2() As String
                Dim i As Integer
                'Fill up the list on data grid view
                For Each str2 In arraylist_pjlist_onenode
                    row = New DataGridViewRow()
                    row.CreateCells(DataGridView1)
                    ' The new row takes the next number; with 4 rows it gets 5.
                    row.Cells(0).Value = DataGridView1.RowCount + 1
                    For i = 0 To 9
                        row.Cells(i + 1).Value = str2(i)
                    Next
                    DataGridView1.Rows.Add(row)
                    ' After the loop pjname holds the last added record's name, and that name is
                    ' the key for the file write below.
                    pjname = str2(0)
                Next
                Exit While
            ElseIf pjlistcancelflag = True Then
                pjlistcancelflag = False
                pjlistupdateflag = False
                Exit While
            End If
        End While
        If pjlistupdateflag = True Then
            ' Mode 1 adds a project. Success is signalled by the call returning the same mode
            ' number.
            If pj_information.pjxmlfileedit(pjname, 1) <> 1 Then
                MsgBox("Failed to Write the  New Pj Data. Please Check " + projecthistoryfile + "!!" + vbCrLf)
                Exit Sub
            End If
            Dim pj_information2 As New projectinformation
            ' Re-reading refreshes arrayList_pjlist from the file. The grid was already updated
            ' above and is not refilled.
            If pj_information2.pjxmlfileread() = 0 Then
            Else
                MsgBox("Failed to Write the  New Pj Data. Please Check " + projecthistoryfile + "!!" + vbCrLf)
                Exit Sub
            End If
            pjlistupdateflag = False
        End If
    End Sub

    '-------------------------------
    Private Sub ToolStripButton18_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton18.Click
        Dim pj_information As New projectinformation

        If selectedrow = -1 Then
            MsgBox("Please Select  One Project in the History List for Your Editing!!" + vbCrLf)
            Exit Sub
        End If

        Dim pjinformation2 As New projectinformation

        ' pjxmlfilereadonenode runs up to three times on the same name. -1 means it was not found,
        ' -2 that the name is duplicated, and 0 that it loaded. Any other result passes all three
        ' tests and the click does nothing.
        If pjinformation2.pjxmlfilereadonenode(DataGridView1.Item(1, selectedrow).Value) = -1 Then
            MsgBox("No Pj Name is  Detected! Please Check " + projecthistoryfile + "!!" + vbCrLf)
            Exit Sub
        End If

        If pjinformation2.pjxmlfilereadonenode(DataGridView1.Item(1, selectedrow).Value) = -2 Then
            MsgBox("Your Pj Name is Duplicated " + projecthistoryfile + "!!" + vbCrLf)
            Exit Sub
        End If

        If pjinformation2.pjxmlfilereadonenode(DataGridView1.Item(1, selectedrow).Value) = 0 Then
            ' Set before Form7 is shown, so Form7 opens in edit mode for the loaded node. The row
            ' is kept, as a click on another row while Form7 is open changes selectedrow.
            editpjflag = True
            Dim editedrow As Integer = selectedrow
            Dim pjinsertionheader As New Form7

            pjinsertionheader.Show()

            While True
                Application.DoEvents()

                If pjlistupdateflag = True Then
                    Dim str2() As String
                    Dim i As Integer
                    'Fill up the list on data grid view
                    For Each str2 In arraylist_pjlist_onenode
                        For i = 0 To 9
                            ' The row is updated in place at the saved index, and its No. cell is
                            ' left as it was.
                            DataGridView1.Item(i + 1, editedrow).Value = str2(i)
                        Next
                        pjname = str2(0)
                    Next
                    editpjflag = False
                    Exit While
                ElseIf pjlistcancelflag = True Then
                    pjlistcancelflag = False
                    editpjflag = False
                    Exit While
                End If
            End While

            If pjlistupdateflag = True Then
                ' Mode 2 rewrites the existing project. As with adding, success returns the mode
                ' number.
                If pj_information.pjxmlfileedit(pjname, 2) <> 2 Then
                    MsgBox("Failed to Write the  New Pj Data. Please Check " + projecthistoryfile + "!!" + vbCrLf)
                    Exit Sub
                End If
                pjlistupdateflag = False
            End If

            ' This re-read runs whether Form7 saved or cancelled.
            If pjinformation2.pjxmlfileread() = 0 Then
            Else
                MsgBox("Failed to Write the  New Pj Data. Please Check " + projecthistoryfile + "!!" + vbCrLf)
                Exit Sub
            End If

        End If
    End Sub

    '------------------------------------------------
    Private Sub ToolStripButton19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton19.Click


        If selectedrow = -1 Then
            MsgBox("Please Click  One Project Row in the History List!!" + vbCrLf)
            Exit Sub
        End If

        ' Columns 1-10 of the chosen row are copied into the shared header variables that
        ' Clearprojectheader empties. calculationmode comes from column 7, so Form2 opens with the
        ' row's calculation pattern.
        pjname = DataGridView1.Item(1, selectedrow).Value
        createdate = DataGridView1.Item(2, selectedrow).Value
        editdate = DataGridView1.Item(3, selectedrow).Value
        customername = DataGridView1.Item(4, selectedrow).Value
        installdate = DataGridView1.Item(5, selectedrow).Value
        commissioningdate = DataGridView1.Item(6, selectedrow).Value
        calculationmode = DataGridView1.Item(7, selectedrow).Value
        caldescription = DataGridView1.Item(8, selectedrow).Value
        personincharge = DataGridView1.Item(9, selectedrow).Value
        remark = DataGridView1.Item(10, selectedrow).Value
        Dim frm2 As New Form2

        frm2.Show()

    End Sub
    '-------------------------------------------------------
    Private Sub ToolStripButton20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton20.Click

        Dim n As New projectinformation

        Try
            Dim r As Integer
            Dim result_ans As Integer

            ' Delete uses CurrentCell, not selectedrow. When no cell is current, as after Shown or
            ' a previous delete, this line throws and the empty Catch ends the click with no
            ' message.
            r = DataGridView1.CurrentCell.RowIndex
            pjname = DataGridView1.Item(1, r).Value

            ' The row leaves the grid only on Yes. The file deletes further down run only after
            ' the grid has changed.
            If r < DataGridView1.RowCount And r >= 0 Then
                result_ans = MessageBox.Show("Are You Sure to Delete Project '" + pjname + " 'from  Pj History File?", "delete confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
                If result_ans = MsgBoxResult.Yes Then
                    DataGridView1.Rows.RemoveAt(r)
                Else
                    MsgBox("Command is Canceled!!")
                    Exit Sub
                End If
            End If
            Dim i As Integer
            ' Renumbering keeps the No. column continuous; deleting row 2 of 4 leaves 1, 2, 3.
            For i = 0 To DataGridView1.RowCount - 1
                DataGridView1.Item(0, i).Value = i + 1
            Next

            ' Both the grid's current cell and selectedrow are cleared, so another delete, edit or
            ' open needs a fresh click on a row.
            DataGridView1.CurrentCell = Nothing
            selectedrow = -1

            ' Mode 3 removes the project from the history file first. Only then does
            ' pjxmlsetdatawrite with mode 3 remove its data from projectdataFilename. A failure in
            ' that second step exits without any message.
            If n.pjxmlfileedit(pjname, 3) <> 3 Then
                MsgBox("Failed to Delete the  New Pj Data. Please Check " + projecthistoryfile + "!!" + vbCrLf)
                Exit Sub
            Else
                If n.pjxmlsetdatawrite(projectdataFilename, pjname, 3) <> 3 Then
                    Exit Sub
                Else
                    MsgBox("Project Data Has Been Deleted !!" + vbCrLf)
                End If
            End If
        Catch ex As Exception

        End Try


    End Sub

    '-------------------------------------------------------
    Private Sub ToolStripButton21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton21.Click


        ' The shared project list is emptied and reused to carry the eleven widths, w0 to w10 in
        ' column order. The application exits on both branches right after the write.
        arraylist_pjlist.Clear()

        arraylist_pjlist.Add(w0)
        arraylist_pjlist.Add(w1)
        arraylist_pjlist.Add(w2)
        arraylist_pjlist.Add(w3)
        arraylist_pjlist.Add(w4)
        arraylist_pjlist.Add(w5)
        arraylist_pjlist.Add(w6)
        arraylist_pjlist.Add(w7)
        arraylist_pjlist.Add(w8)
        arraylist_pjlist.Add(w9)
        arraylist_pjlist.Add(w10)

        Dim n As New projectinformation

        ' A result of -1 only adds an error message. The form closes and the application exits
        ' either way.
        If n.pjbasicparameterwrite(arraylist_pjlist) = -1 Then
            MsgBox("Projecthistoryfile Writing  Error! Please Check " + projecthistoryfile + "!!" + vbCrLf)
            Me.Close()
            Me.Dispose()
            Application.Exit()
        Else
            Me.Close()
            Me.Dispose()
            Application.Exit()

        End If

    End Sub
    '--------------------------------------------------------------------
    Private Sub ToolStripButton25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton25.Click

        ' Clears the project header so nothing of an earlier selection is carried into the new page.
        calculationmode = "model base"
        ' calculationmode is set before the clear and is not touched by Clearprojectheader, so
        ' Form2 opens in model-base mode with an empty header.
        Clearprojectheader()
        Dim f2 As New Form2

        f2.Show()

    End Sub
    '-----------------------------------------------------------------------------
    Private Sub ToolStripButton24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton24.Click

        ' Clears the project header so nothing of an earlier selection is carried into the new page.
        calculationmode = "parameter base"
        ' As with the model-base button, only calculationmode differs, here "parameter base".
        Clearprojectheader()

        Dim f2 As New Form2

        f2.Show()

    End Sub
    ''' <summary>The header values that exceltable writes into a report, empty for a page with no project.</summary>
    Private Sub Clearprojectheader()
        pjname = ""
        createdate = ""
        editdate = ""
        customername = ""
        installdate = ""
        commissioningdate = ""
        caldescription = ""
        personincharge = ""
        remark = ""
    End Sub
    '-----------------------------------------------------------------------------
    Private Sub ToolStripButton23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton23.Click
        Dim f5 As New Form5

        f5.Show()

    End Sub
    '------------------------------------------------------------------------------------
    Private Sub ToolStripButton22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton22.Click
        Dim f4 As New Form4

        f4.Show()
    End Sub
    '---------------------------------------------------------------------------
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick

        ' A click on a column header gives RowIndex -1, which resets the selection to none.
        selectedrow = e.RowIndex

    End Sub
    '-------------------------------------------------------------------------
    Private Sub DataGridView1_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView1.CellPainting

    End Sub
    '-----------------------------------------------------------------------
    Public Sub MyForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Without this the grid would show the first row highlighted at startup, while selectedrow
        ' stays -1 until a row is clicked.
        DataGridView1.CurrentCell = Nothing
    End Sub
    '-------------------------------------------------------------------
    Private Sub ToolStripButton26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton26.Click
        Dim initialsetting As New Form8

        initialsetting.Show()
    End Sub
    '--------------------------------------------------------------------------
    Private Sub dataGridView1_ColumnWidthChanged(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs) Handles DataGridView1.ColumnWidthChanged

        ' All eleven widths are read whichever column changed, and e is never used. That is why
        ' the direct call from Form1_Load can pass Nothing.
        w0 = DataGridView1.Columns(0).Width
        w1 = DataGridView1.Columns(1).Width
        w2 = DataGridView1.Columns(2).Width
        w3 = DataGridView1.Columns(3).Width
        w4 = DataGridView1.Columns(4).Width
        w5 = DataGridView1.Columns(5).Width
        w6 = DataGridView1.Columns(6).Width
        w7 = DataGridView1.Columns(7).Width
        w8 = DataGridView1.Columns(8).Width
        w9 = DataGridView1.Columns(9).Width
        w10 = DataGridView1.Columns(10).Width
    End Sub

    Private Sub Form1_disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Disposing this main form ends the whole application, including any child forms still
        ' open.
        Application.Exit()
    End Sub

    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub ToolStripButton27_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton27.Click
        Dim f3 As New Form3

        f3.Show()
    End Sub
End Class
