''' <summary>
''' Declares an owner-drawn MenuItem that also carries an Id, an optional Icon with an IsIcon flag,
''' and an ItemWidth. The full constructor sets index, text, shortcut and width, and sets IsIcon
''' only when an image is passed.
''' </summary>
<System.ComponentModel.DesignerCategory("code")> _
Public Class bsMenuItem
    Inherits MenuItem
    Public Id As String = ""
    Public Icon As Image
    Public IsIcon As Boolean = False
    Public ItemWidth As Integer
    Sub New()
        Me.OwnerDraw = True
    End Sub

    Public Sub New(ByVal sIdNewItem As String, ByVal Index As Integer, ByVal Text As String, ByVal ShortCut As System.Windows.Forms.Shortcut, ByVal oIcon As Image, ByVal nWidth As Integer)
        Me.Id = sIdNewItem
        Me.Index = Index
        Me.Text = Text
        Me.Shortcut = ShortCut
        Me.ItemWidth = nWidth
        Me.OwnerDraw = True
        If oIcon Is Nothing Then
            Me.IsIcon = False
            Me.Icon = Nothing
        Else
            Me.IsIcon = True
            Me.Icon = oIcon
        End If

    End Sub

End Class
