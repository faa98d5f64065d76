' Partial application class for the My namespace with an empty constructor.
Namespace My
    Partial Friend Class MyApplication

        Public Sub New()
        End Sub
    End Class
End Namespace
