''' <summary>Jobs 3 to 7: create, edit and delete a project, exit with the layout kept, initial setting.</summary>
Public Class ProjectHistoryTests

    ''' <summary>
    ''' These values come back in Row in this column order: name, two creation dates, customer, the
    ''' two dates set here, calculation type, TextBox8, TextBox9, TextBox10.
    ''' </summary>
    Private Shared Sub Fill(ByVal d As Form7, ByVal name As String, ByVal customer As String)
        d.TextBox1.Text = name
        d.TextBox4.Text = customer
        d.TextBox5.Text = "2027/01/10"
        d.TextBox6.Text = "2027/01/20"
        d.ComboBox1.SelectedItem = "parameter base"
        d.TextBox8.Text = "two rooms"
        d.TextBox9.Text = "Suzuki"
        d.TextBox10.Text = "note"
    End Sub

    ''' <summary>
    ''' Every project made this way has the customer "ACME", which the edit test reads back.
    ''' </summary>
    Private Shared Sub Create(ByVal f As Form1, ByVal robot As Robot, ByVal name As String)
        robot.On(Of Form7)(Sub(d)
                               Fill(d, name, "ACME")
                               d.OK_Button.PerformClick()
                           End Sub)
        f.ToolStripButton17.PerformClick()
    End Sub

    Private Shared Function Row(ByVal f As Form1, ByVal r As Integer) As String()
        ' Columns 1 to 10 are read and column 0, the row number, is skipped; a Nothing cell gives
        ' Nothing through CStr.
        Return Enumerable.Range(1, 10).Select(Function(i) CStr(f.DataGridView1.Item(i, r).Value)).ToArray()
    End Function

    <Fact>
    Public Sub Create_RefusesAnEmptyName_WritesTheRowAndTheFile_ThenRefusesTheSameName()
        Workspace.Open()
        Using robot As New Robot
            Dim f As Form1 = StartForm1()
            robot.On(Of Form7)(Sub(d)
                                   ' The first OK on the empty dialog is refused with a message,
                                   ' and the dialog is then filled and confirmed a second time.
                                   d.OK_Button.PerformClick()
                                   Fill(d, "Alpha", "ACME")
                                   d.OK_Button.PerformClick()
                               End Sub)
            f.ToolStripButton17.PerformClick()
            Assert.Equal({"Please Input the Project Name!!"}, robot.Messages)
            Assert.Equal(1, f.DataGridView1.RowCount)
            ' Both creation columns hold the current date in yyyy/MM/dd form; the remaining eight
            ' values are the ones Fill typed.
            Dim expected() As String = {"Alpha", Format(Now, "yyyy/MM/dd"), Format(Now, "yyyy/MM/dd"), "ACME", "2027/01/10", "2027/01/20", "parameter base", "two rooms", "Suzuki", "note"}
            Assert.Equal(expected, Row(f, 0))
            ' pjxmlfilereadonenode returns 0 when the name is found and loads its fields into
            ' arrayList_pjlist_onenode in the grid's order; it returns -1 when the name is missing
            ' (see the delete test).
            Assert.Equal(0, New projectinformation().pjxmlfilereadonenode("Alpha"))
            Assert.Equal(expected, arrayList_pjlist_onenode(0))

            ' A name that the history holds is refused before anything reaches the grid or the file.
            robot.On(Of Form7)(Sub(d)
                                   Fill(d, "Alpha", "Other")
                                   d.OK_Button.PerformClick()
                                   ' The refused OK leaves the dialog open, so Cancel is needed to
                                   ' close it.
                                   d.Cancel_Button.PerformClick()
                               End Sub)
            f.ToolStripButton17.PerformClick()
            Assert.Equal("The Project Name 'Alpha' Is Already in the History List!!", robot.Messages.Last())
            Assert.Equal(1, f.DataGridView1.RowCount)
            Assert.Equal(0, New projectinformation().pjxmlfilereadonenode("Alpha"))
            ' The customer is still "ACME", so the refused "Other" was never written.
            Assert.Equal("ACME", arrayList_pjlist_onenode(0)(3))
            f.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub Edit_ChangesTheSelectedRowAndTheFile_KeepingTheName()
        Workspace.Open()
        Using robot As New Robot
            Dim f As Form1 = StartForm1()
            Create(f, robot, "Alpha's")
            Create(f, robot, "Beta")

            ' Row 0 holds "Alpha's", the project being edited; the apostrophe checks that such a
            ' name survives the history file.
            selectedrow = 0
            robot.On(Of Form7)(Sub(d)
                                   ' The name cannot be changed while editing, so the entry keeps
                                   ' its key.
                                   Assert.True(d.TextBox1.ReadOnly)
                                   Assert.Equal("ACME", d.TextBox4.Text)
                                   d.TextBox4.Text = "Beta Ltd"
                                   ' Beta's row clicked while Form7 is open.
                                   selectedrow = 1
                                   d.OK_Button.PerformClick()
                               End Sub)
            f.ToolStripButton18.PerformClick()
            ' Grid column 4 is the customer. The change lands on row 0 even though selectedrow
            ' moved to 1 before OK, so the edit stays with the row it opened on.
            Assert.Equal("Beta Ltd", f.DataGridView1.Item(4, 0).Value)
            Assert.Equal("ACME", f.DataGridView1.Item(4, 1).Value)
            Call New projectinformation().pjxmlfilereadonenode("Alpha's")
            Assert.Equal("Beta Ltd", arrayList_pjlist_onenode(0)(3))
            ' Fields not touched in the dialog, such as the note at index 9, keep their created
            ' values.
            Assert.Equal("note", arrayList_pjlist_onenode(0)(9))
            f.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub Delete_AfterConfirmation_RemovesTheProjectFromBothFiles()
        Workspace.Open()
        ' The project data file gets entries for both names up front, so the delete can be checked
        ' in it as well as in the history.
        File.WriteAllText(projectdataFilename, "<ArrayOfProject><Project Name=""Alpha's""><Basic /></Project><Project Name=""Beta""><Basic /></Project></ArrayOfProject>")
        Using robot As New Robot
            Dim f As Form1 = StartForm1()
            Create(f, robot, "Alpha's")
            Create(f, robot, "Beta")

            f.DataGridView1.CurrentCell = f.DataGridView1.Item(1, 0)
            f.ToolStripButton20.PerformClick()
            Assert.Equal("Project Data Has Been Deleted !!" & vbCrLf, robot.Messages.Last())
            Assert.Equal(1, f.DataGridView1.RowCount)
            ' The remaining row is renumbered: Beta now shows 1 in column 0.
            Assert.Equal({"Beta", "1"}, {CStr(f.DataGridView1.Item(1, 0).Value), CStr(f.DataGridView1.Item(0, 0).Value)})
            Dim n As New projectinformation
            Assert.Equal(-1, n.pjxmlfilereadonenode("Alpha's"))
            ' pjxmlsetdataread returns -1 for a name missing from the project data file and 0 for
            ' one present.
            Assert.Equal(-1, n.pjxmlsetdataread(projectdataFilename, "Alpha's", True))
            Assert.Equal(0, n.pjxmlsetdataread(projectdataFilename, "Beta", True))
            f.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub HeaderEdits_RefuseADuplicateNameOnCreateAndAnUnknownNameOnEditOrDelete()
        Workspace.Open()
        Dim n As New projectinformation
        calculationmode = "model base"
        ' Return codes: 1 when mode 1 adds a new name, 11 when mode 1 meets a name already held,
        ' 21 and 31 when modes 2 and 3 name an unknown project.
        Assert.Equal(1, n.pjxmlfileedit("Alpha", 1))
        Assert.Equal(11, n.pjxmlfileedit("Alpha", 1))
        Assert.Equal(21, n.pjxmlfileedit("Gamma", 2))
        Assert.Equal(31, n.pjxmlfileedit("Gamma", 3))
        Assert.Equal(0, n.pjxmlfileread())
        ' Only the first call changed the history: it holds a single entry.
        Assert.Equal(1, arrayList_pjlist.Count)
    End Sub

    <Fact, Trait("Ends", "program")>
    Public Sub Exit_KeepsTheColumnWidthsAndTheSettingsRowForTheNextStart()
        Workspace.Open()
        Dim shown() As String = Nothing
        Using robot As New Robot
            Dim f As Form1 = StartForm1()
            f.Hide()
            ' These globals are changed only after Form1 has loaded, so exiting must write the
            ' changed values, not the loaded ones.
            electricfee = 27.5
            co2kg = 0.43
            currency = "EUR"
            tempunitceliusflag = False
            form2xsize = 800
            robot.On(Of Form1)(Sub(g)
                                   ' The widths are captured inside the handler, from the form as
                                   ' shown, just before ToolStripButton21 exits the program.
                                   shown = Enumerable.Range(0, 11).Select(Function(i) CStr(g.DataGridView1.Columns(i).Width)).ToArray()
                                   g.ToolStripButton21.PerformClick()
                               End Sub)
            ' Returns only when the program ends.
            Application.Run(f)
        End Using
        Assert.Equal(0, New projectinformation().pjbasicparameterread())
        ' The widths shown, with no column dragged.
        Assert.Equal(shown, pj_basicparameterlist.GetRange(0, 11).ToArray())
        ' Indexes 11 to 16 hold form2xsize, then "0" at index 12, then fee, CO2 factor and
        ' currency. The last is the temperature-unit flag, written as "false".
        Assert.Equal({"800", "0", "27.5", "0.43", "EUR", "false"}, pj_basicparameterlist.GetRange(11, 6).ToArray())
    End Sub

    <Fact>
    Public Sub InitialSetting_OK_KeepsTheValuesInTheSettingsRow_CancelChangesNothing()
        Workspace.Open()
        Using robot As New Robot
            Dim f As Form1 = StartForm1()
            Dim done As Boolean = False
            robot.On(Of Form8)(Sub(d)
                                   d.TextBox1.Text = "31.2"
                                   d.TextBox2.Text = "0.5"
                                   d.TextBox3.Text = "USD"
                                   d.RadioButton2.Checked = True
                                   d.OK_Button.PerformClick()
                                   ' The done flag lets WaitUntil hold the test until the handler
                                   ' has confirmed the dialog.
                                   done = True
                               End Sub)
            f.ToolStripButton26.PerformClick()
            robot.WaitUntil(Function() done)
            done = False
            robot.On(Of Form8)(Sub(d)
                                   d.TextBox3.Text = "GBP"
                                   d.Cancel_Button.PerformClick()
                                   done = True
                               End Sub)
            f.ToolStripButton26.PerformClick()
            robot.WaitUntil(Function() done)
            ' Cancel keeps "USD"; the "GBP" typed before it is dropped.
            Assert.Equal("USD", currency)

            ' electricfee is cleared so that the "31.2" checked below can only have come from the
            ' settings row written on OK.
            electricfee = 0
            Assert.Equal(0, New projectinformation().pjbasicparameterread())
            ' Indexes 13 to 16 hold the fee, CO2 factor, currency and unit flag typed in the
            ' dialog; RadioButton2 gives "false".
            Assert.Equal({"31.2", "0.5", "USD", "false"}, pj_basicparameterlist.GetRange(13, 4).ToArray())
            ' OK also writes the current column widths, so index 1 matches column 1's width.
            Assert.Equal(CStr(f.DataGridView1.Columns(1).Width), pj_basicparameterlist(1))
            f.Hide()
        End Using
    End Sub

End Class
