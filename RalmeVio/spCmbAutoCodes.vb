''' <summary>
''' Drop-down of auto codes whose rows come from one of two database tables, chosen by IsUB04 when
''' the list loads. Initialize fixes size, style and the ID/NAME column mapping, LoadData runs the
''' query, and OnAddItemSelected defers the add action to a function the owner supplies. The
''' read-only shadow properties keep the style, length and width set in Initialize out of the
''' designer's reach.
''' </summary>
Public Class spCmbAutoCodes
    Inherits bsCombo
    
    Public ICD10 As Boolean = False
    Public IsUB04 As Boolean = False
    ''' <summary>
    ''' Its returned value passes straight out of OnAddItemSelected; left as Nothing, the override
    ''' returns -1 instead.
    ''' </summary>
    Public AddItemCallback As Func(Of Integer)

    Protected Overrides Sub Initialize()
        Name = "CmAutoCodes"
        Width = 50
        MyBase.DropDownWidth = 150
        MyBase.MaxLength = 20
        FirstColumnWidth = 20
        MyBase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cIdColumn = "ID"
        cCodeColumn = "NAME"
        cNameColumn = ""
        cSort = "[NAME]"
        AllowAddItem = False
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True
    End Sub

    Protected Overrides Function LoadData() As System.Data.DataView
        Try
            ' IsUB04 is read only here, so changing it takes effect on the next load: True lists
            ' CLAIMSAUTOCODES rows, False lists active VISITTEMPLATE rows, both ordered by NAME.
            If IsUB04 Then
                Return DM.GetData("SELECT ID, NAME FROM CLAIMSAUTOCODES WHERE ISUB04 ORDER BY NAME")
            Else
                Return DM.GetData("SELECT ID, NAME FROM VISITTEMPLATE WHERE ISACTIVE = 1 ORDER BY NAME")
            End If
        Catch ex As Exception
            ' A failed query is logged with the method name as a prefix and yields Nothing instead
            ' of throwing to the caller.
            Main.tr("spCmbAutoCodes.LoadData: " & ex.Message)
            Return Nothing
        End Try
    End Function

    Protected Overrides Function OnAddItemSelected() As Integer
        If AddItemCallback Is Nothing Then
            Return -1
        End If

        Return AddItemCallback.Invoke()
    End Function

    ''' <summary>
    ''' Shadows leaves callers of this type only a getter, Browsable keeps it visible in the
    ''' property grid, and Hidden keeps it out of serialized designer code.
    ''' </summary>
    < _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.DesignerSerializationVisibility( _
            System.ComponentModel.DesignerSerializationVisibility.Hidden _
        ) _
    > _
    Public Shadows ReadOnly Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
        Get
            Return MyBase.DropDownStyle
        End Get
    End Property

    < _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.DesignerSerializationVisibility( _
            System.ComponentModel.DesignerSerializationVisibility.Hidden _
        ) _
    > _
    Public Shadows ReadOnly Property MaxLength() As Integer
        Get
            Return MyBase.MaxLength
        End Get
    End Property

    < _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.DesignerSerializationVisibility( _
            System.ComponentModel.DesignerSerializationVisibility.Hidden _
        ) _
    > _
    Public Shadows ReadOnly Property DropDownWidth() As Integer
        Get
            Return MyBase.DropDownWidth
        End Get
    End Property

End Class
