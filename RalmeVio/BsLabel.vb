''' <summary>
''' Adds nothing to Label; DesignerCategory("code") makes the designer open it as code.
''' </summary>
<System.ComponentModel.DesignerCategory("code")> _
Public Class BsLabel
 Inherits System.Windows.Forms.Label
End Class
