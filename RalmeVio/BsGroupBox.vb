''' <summary>
''' Adds nothing to GroupBox; DesignerCategory("code") makes the designer open it as code.
''' </summary>
<System.ComponentModel.DesignerCategory("code")> _
Public Class BsGroupBox
 Inherits System.Windows.Forms.GroupBox
End Class
