''' <summary>
''' Project header: Form1 shows it modeless to create a project, or with editpjflag set to edit the
''' one loaded into arrayList_pjlist_onenode, and polls pjlistupdateflag and pjlistcancelflag.
''' </summary>
Public Class Form7

    Private Sub Form7_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pjlistupdateflag = False
        pjlistcancelflag = False
        If editpjflag AndAlso arrayList_pjlist_onenode.Count > 0 Then
            Dim str() As String = arrayList_pjlist_onenode(0)
            TextBox1.Text = str(0)
            TextBox2.Text = str(1)
            TextBox3.Text = str(2)
            TextBox4.Text = str(3)
            TextBox5.Text = str(4)
            TextBox6.Text = str(5)
            ComboBox1.SelectedItem = str(6)
            TextBox8.Text = str(7)
            TextBox9.Text = str(8)
            TextBox10.Text = str(9)
            ' pjxmlfileedit finds the project by its name, so the name cannot change here.
            TextBox1.ReadOnly = True
        Else
            TextBox2.Text = Format(Now, "yyyy/MM/dd")
            TextBox3.Text = TextBox2.Text
            ComboBox1.SelectedIndex = 0
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The history list skips a Project without a name.
        If TextBox1.Text.Trim() = "" Then
            MsgBox("Please Input the Project Name!!")
            Exit Sub
        End If
        ' A new project takes a name that the history does not hold yet (0 once, -2 more often),
        ' as pjxmlfileedit(…, 1) asks; an edit keeps its own name.
        Dim found As Integer = If(editpjflag, -1, New projectinformation().pjxmlfilereadonenode(TextBox1.Text.Trim()))
        If found = 0 Or found = -2 Then
            MsgBox("The Project Name '" + TextBox1.Text.Trim() + "' Is Already in the History List!!")
            Exit Sub
        End If

        pjname = TextBox1.Text.Trim()
        createdate = TextBox2.Text
        editdate = TextBox3.Text
        customername = TextBox4.Text
        installdate = TextBox5.Text
        commissioningdate = TextBox6.Text
        calculationmode = ComboBox1.Text
        caldescription = TextBox8.Text
        personincharge = TextBox9.Text
        remark = TextBox10.Text

        Dim str() As String = {pjname, createdate, editdate, customername, installdate, commissioningdate, calculationmode, caldescription, personincharge, remark}
        arrayList_pjlist_onenode.Clear()
        arrayList_pjlist_onenode.Add(str)
        pjlistupdateflag = True
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub

    Private Sub Form7_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Any close without OK is a cancel, so Form1 stops waiting.
        If Not pjlistupdateflag Then
            pjlistcancelflag = True
        End If
    End Sub

End Class
