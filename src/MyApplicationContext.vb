''' <summary>
''' Keeps one form on screen at a time. A form raises switchTo with itself and a target, and the
''' handler disposes that form, then builds, wires and shows the target. A Closed event from any
''' form wired here ends the thread.
''' </summary>
Public Class MyApplicationContext : Inherits ApplicationContext
    Public Sub New()
        ' No form is open yet, so Nothing is passed and nothing is disposed.
        Me.switchTo(Nothing, My.MyApplication.MyForms.form1)
    End Sub
    Private Sub switchTo(ByVal sender As Form, ByVal formName As My.MyApplication.MyForms)
        ' Dispose sender explicitly and don't wait for GC
        If sender IsNot Nothing Then sender.Dispose()

        ' Spawn a new form based on the formName
        Select Case formName
            ' Only form1 and form4 are handled; any other value disposes the sender and shows no
            ' form.
            Case My.MyApplication.MyForms.form1
                Dim newForm As New Form1
                AddHandler newForm.switchTo, AddressOf switchTo
                AddHandler newForm.Closed, AddressOf OnFormClosed
                newForm.Show()
            Case My.MyApplication.MyForms.form4
                Dim newForm As New Form4
                AddHandler newForm.switchTo, AddressOf switchTo
                AddHandler newForm.Closed, AddressOf OnFormClosed
                newForm.Show()
        End Select
    End Sub
    Private Sub OnFormClosed(ByVal sender As Object, ByVal e As EventArgs)
        Me.ExitThread()
    End Sub
End Class
