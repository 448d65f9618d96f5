''' <summary>The start: Form1_Load reads the history and its settings row; the agreement's marker file.</summary>
Public Class StartTests

    <Fact>
    Public Sub Start_ShowsTheHistoryWithTheSavedLayoutAndSettings()
        Dim folder As String = Workspace.Open()
        ' The entry with Setting="table" holds the layout and settings, with widths w2 to w10 left
        ' empty; only the named P1 entry becomes a grid row.
        File.WriteAllText(projecthistoryfile, "<ArrayOfProject><Project Setting=""table""><SettingDescription w0=""60"" w1=""170"" w2="""" w3="""" w4="""" w5="""" w6="""" w7="""" w8="""" w9="""" w10="""" form2xsize=""900"" form2ysize=""700"" electricuniprice=""0.45"" co2kgfactor=""0.5"" currency=""JPY"" tempunit=""false"" /></Project>" &
            "<Project Name=""P1""><ProjectDescription Calctype=""model base"" Remarks=""desc""><Date create=""c"" edit=""e"" install=""i"" commission=""m"" /><Person Customer=""cu"" Incharge=""pe"" /><Note>note</Note></ProjectDescription></Project></ArrayOfProject>")
        Using robot As New Robot
            Dim f As Form1 = StartForm1()
            Assert.Equal(1, f.DataGridView1.RowCount)
            ' Column 0 holds the row number as an Integer 1, and the other ten columns follow the
            ' attribute and element order shown.
            Assert.Equal(New Object() {1, "P1", "c", "e", "cu", "i", "m", "model base", "desc", "pe", "note"},
                         Enumerable.Range(0, 11).Select(Function(i) f.DataGridView1.Item(i, 0).Value).ToArray())
            Assert.Equal(170, f.DataGridView1.Columns(1).Width)
            ' The width read for column 1 is also kept in the global w1.
            Assert.Equal(170, w1)
            Assert.Equal(900, form2xsize)
            ' The expected value is the Single 0.45F, matching the type electricfee is compared
            ' as.
            Assert.Equal(0.45F, electricfee)
            Assert.Equal("JPY", currency)
            Assert.False(tempunitceliusflag)
            f.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub Agreement_AcceptedWithTheBoxTicked_LeavesTheMarkerFile()
        Workspace.Open()
        Using robot As New Robot
            robot.On(Of Dialog2)(Sub(d)
                                     d.CheckBox1.Checked = True
                                     ' With the box ticked, OK creates agreementFile and lets
                                     ' Form1 stay visible.
                                     d.OK_Button.PerformClick()
                                 End Sub)
            Dim f As New Form1
            f.Show()
            Assert.True(File.Exists(agreementFile))
            Assert.True(f.Visible)
            f.Hide()
        End Using
    End Sub

    <Fact, Trait("Ends", "program")>
    Public Sub Agreement_Declined_EndsWithoutTheMarkerFile()
        Workspace.Open()
        Using robot As New Robot
            ' Cancel in the agreement dialog ends the program, so Application.Run returns with
            ' Form1 disposed and no marker file.
            robot.On(Of Dialog2)(Sub(d) d.Cancel_Button.PerformClick())
            Dim f As New Form1
            ' Returns only when the program ends.
            Application.Run(f)
            Assert.False(File.Exists(agreementFile))
            Assert.True(f.IsDisposed)
        End Using
    End Sub

End Class
