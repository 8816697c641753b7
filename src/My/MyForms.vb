Namespace My
    Partial Friend Class MyApplication
        'The forms that MyApplicationContext can switch to
        Friend Enum MyForms
            form1
            form4
        End Enum
    End Class
End Namespace
