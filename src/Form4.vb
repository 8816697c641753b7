Public Class Form4
    Friend Event switchTo(ByVal sender As Form, ByVal formName As MyApplication.MyForms)
    'Registers the name when its key is right and goes back to the main form
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextBox1.Text = "" Then
            MsgBox("Please enter the name to register")
        ElseIf Register(TextBox1.Text, TextBox2.Text) Then
            MsgBox("Thank you for registering RestoreApplication")
            RaiseEvent switchTo(Me, MyApplication.MyForms.form1)
        Else
            MsgBox("The key is not valid for this name")
        End If
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    'Leaving goes back to the main form, or ends the program when the trial is over
    Private Sub Form4_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If CheckReg() <> "die" Then
            e.Cancel = True
            RaiseEvent switchTo(Me, MyApplication.MyForms.form1)
        End If
    End Sub
End Class
