' Declares an empty ContextMenu subclass that adds nothing to ContextMenu.
Namespace bsMask
    Public Class bsMaskedContextMenu
        Inherits ContextMenu

    End Class
End Namespace
