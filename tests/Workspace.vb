
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A fresh copy of the shipped config, excel and project folders as the working directory, with
''' the paths that Form1_Load builds from it.
''' </summary>
Public Module Workspace

    Public Function Open() As String
        Dim source As String = Path.GetDirectoryName(GetType(Robot).Assembly.Location)
        Dim folder As String = Path.Combine(Path.GetTempPath(), "dorvito_" & Guid.NewGuid().ToString("N"))
        For Each part As String In {"config", "excel", "project"}
            My.Computer.FileSystem.CopyDirectory(Path.Combine(source, part), Path.Combine(folder, part))
        Next
        Directory.SetCurrentDirectory(folder)
        currentdir = folder
        nameofcountry_xmlfile = folder + "\config\nameofcountry.xml"
        capitalofcountrytemp_xmlfile = folder + "\config\country_"
        basemodel_xmlfile = folder + "\config\custommodel.xml"
        agreementFile = folder + "\config\agreement.ex"
        defaultexcelFilename_model = folder + "\excel\model_reportdefault.xls"
        defaultexcelFilename_param = folder + "\excel\param_reportdefault.xls"
        defaultexcelFilename_pjcomparison = folder + "\excel\pjcost_comparison.xls"
        projecthistoryfile = folder + "\project\projecthistory.xml"
        projectdataFilename = folder + "\project\projectdata.xml"
        form5openflag = False
        Return folder
    End Function

    ''' <summary>Form1 started as the program starts it, the agreement accepted earlier.</summary>
    Public Function StartForm1() As Form1
        File.WriteAllText(agreementFile, "")
        Dim f As New Form1
        f.Show()
        Return f
    End Function

End Module

''' <summary>
''' Plays the user while the program waits in a modal dialog or a DoEvents loop: a timer on the
''' test's thread hands each open form to the first step that takes it, and answers message
''' boxes, keeping their texts.
''' </summary>
Public Class Robot
    Implements IDisposable

    Private ReadOnly steps As New List(Of Func(Of Form, Boolean))
    Private WithEvents clock As New Timer With {.Interval = 50}
    ' A second timer, as a step's own message box opens inside the first one's tick.
    Private WithEvents boxes As New Timer With {.Interval = 50}
    Public ReadOnly Messages As New List(Of String)
    Public Answer As DialogResult = DialogResult.Yes

    Public Sub New()
        clock.Start()
        boxes.Start()
    End Sub

    ''' <summary>Runs action on the first open form of type T, once.</summary>
    Public Sub [On](Of T As Form)(ByVal action As Action(Of T))
        steps.Add(Function(f As Form)
                      If TypeOf f Is T AndAlso f.Visible Then
                          action(CType(f, T))
                          Return True
                      End If
                      Return False
                  End Function)
    End Sub

    ''' <summary>Answers Mono's file dialog as a user does: types the file name, clicks Save or Open.</summary>
    Public Sub ChooseFile(ByVal dialog As FileDialog, ByVal file As String)
        steps.Add(Function(f As Form)
                      If f.GetType().Name <> "DialogForm" OrElse Not f.Visible Then Return False
                      Dim field = Function(name As String) GetType(FileDialog).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog)
                      CType(field("fileNameComboBox"), ComboBox).Text = file
                      CType(field("openSaveButton"), Button).PerformClick()
                      Return True
                  End Function)
    End Sub

    Private Sub boxes_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles boxes.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Dim text As String = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                Messages.Add(text)
                f.DialogResult = If(text.Contains("?"), Answer, DialogResult.OK)
            End If
        Next
    End Sub

    Private Sub clock_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles clock.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            For Each s As Func(Of Form, Boolean) In steps.ToList()
                If s(f) Then
                    steps.Remove(s)
                    Return
                End If
            Next
        Next
    End Sub

    ''' <summary>Lets the program run until done is true, at most ten seconds.</summary>
    Public Sub WaitUntil(ByVal done As Func(Of Boolean))
        Dim limit As Date = Now.AddSeconds(10)
        While Not done() AndAlso Now < limit
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Assert.True(done(), "The program did not get there in time.")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        clock.Dispose()
        boxes.Dispose()
    End Sub
End Class
