''' <summary>
''' An empty class; its constructor only calls the base constructor.
''' </summary>
Public Class vsTodoList

    Public Sub New()
        MyBase.New()

    End Sub

End Class
