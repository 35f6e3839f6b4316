''' <summary>
''' Holds fixed upper-case strings for alignment and edit or enabled states. They are set once in
''' the constructor and are read-only afterwards, and each field's value equals its own name.
''' </summary>
Friend Class Constants : Implements IDisposable

#Region " Public Variables "

    Friend ReadOnly LEFT As String
    Friend ReadOnly CENTER As String
    Friend ReadOnly RIGHT As String
    Friend ReadOnly EDIT As String
    Friend ReadOnly NOEDIT As String
    Friend ReadOnly DISABLED As String
    Friend ReadOnly ENABLED As String

#End Region

#Region " Initialization & Exit "

    Public Sub New()

        LEFT = "LEFT"
        CENTER = "CENTER"
        RIGHT = "RIGHT"
        EDIT = "EDIT"
        NOEDIT = "NOEDIT"
        DISABLED = "DISABLED"
        ENABLED = "ENABLED"
    End Sub

#End Region

#Region "IDisposable"
    Friend Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' There is nothing to release, so the public Dispose only suppresses finalization.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)

    End Sub
#End Region

End Class
