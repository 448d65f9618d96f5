Imports System.Reflection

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
    Public ReadOnly Messages As New List(Of String)
    Public Answer As DialogResult = DialogResult.Yes

    Public Sub New()
        clock.Start()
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

    Private Sub clock_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles clock.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Messages.Add(CStr(text.GetValue(f)))
                f.DialogResult = If(Answer = DialogResult.Yes AndAlso Not CStr(text.GetValue(f)).Contains("?"), DialogResult.OK, Answer)
                Return
            End If
            For Each s As Func(Of Form, Boolean) In steps.ToList()
                If s(f) Then
                    steps.Remove(s)
                    Return
                End If
            Next
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        clock.Stop()
        clock.Dispose()
    End Sub
End Class
