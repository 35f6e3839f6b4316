Namespace bsMask
''' <summary>
''' Makes Visual Studio open this file as code rather than in the designer.
''' </summary>
<System.ComponentModel.DesignerCategory("code")> _
Public Class bsMaskedTextBox : Inherits System.Windows.Forms.TextBox

    '' constructors

    ''' <summary>
    ''' Public Constructor
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' enable the default context menu
        Me.ContextMenu = New bsMaskedContextMenu
    End Sub


    '' public interface

    '' control type flags

    Public IsUseAreaCode As Boolean = False
    ''' <summary>
    ''' Value restored when a phone box with IsUseAreaCode is left empty. It must not be Nothing
    ''' when IsUseAreaCode is set, since GotFocus calls ValueEmpty.Trim.
    ''' </summary>
    Public ValueEmpty As String
    Public IsTxDate As Boolean = False


    '' events
    ''' <summary>
    ''' Occurs when the _value property changes
    ''' </summary>
    Public Event ValueChanged()

    '' properties

    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get

        Set(ByVal Value As String)
            MyBase.Text = Value
            ' Every assignment, including those from Value and the time box, also resets OldText.
            OldText = Value
        End Set
    End Property
    Protected cFormat As String
    Public Property InputMask() As String
        Get
            Return cFormat
        End Get

        Set(ByVal Value As String)
            cFormat = Value
            ' Replaces the mask object, so settings made on the previous mask, such as
            ' OverWriteMode, are lost.
            oMask = New bsMask(Value)
        End Set
    End Property

    Private _Value As String = ""
    Private _oMask As bsMask
    Private _ExcludeMaskFromValue As Boolean
    Private OldText As String

    Public Property oMask() As bsMask
        Get
            ' if no mask has been set, return an empty mask
            If _oMask Is Nothing Then
                ' With no mask set, an empty-format mask is created on first use.
                If cFormat Is Nothing Then cFormat = ""
                _oMask = New bsMask(cFormat)
            End If

            ' return the mask
            Return _oMask

        End Get

        Set(ByVal Value As bsMask)
            _oMask = Value
        End Set
    End Property

    ''' <summary>
    ''' Data-bind-able _value property.  This property is saved in the 
    ''' database.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Value() As String
        Get
            Return _Value
        End Get
        Set(ByVal Value As String)
            _Value = Value
            ' set the text to the _value without mask characters.
            ' the added mask characters are hidden from the data.
            Me.Text = oMask.GetText(_Value, _ExcludeMaskFromValue)
            OldText = Me.Text
        End Set
    End Property

    Public Property ExcludeMaskFromValue() As Boolean
        Get
            Return _ExcludeMaskFromValue
        End Get
        Set(ByVal Value As Boolean)
            _ExcludeMaskFromValue = Value
            ' Redisplays the stored value with the new setting; _Value itself does not change.
            Me.Text = oMask.GetText(_Value, _ExcludeMaskFromValue)
        End Set
    End Property

    '' key handlers
    ''' <summary>
    ''' Set the text
    ''' 
    ''' This is the method that sets the text to what is passed in the
    ''' "sText" arguments.  This is the method to use to override the default
    ''' TextBox.Text property setter to update the OldText.  OldText must
    ''' be updated to hold on to a copy of the current text as true vs. text
    ''' displayed.
    ''' </summary>
    Protected Sub SetText(ByVal sText As String)
        ' set the text as you normally would
        MyBase.Text = sText
        ' save a copy of the text currently! BE CAREFUL! DO NOT
        ' UPDATE VIEW AUTOMATICALLY.
        OldText = sText
    End Sub

    Private Sub MaskedTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' bind the Enter key to switching the focus
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            ' remove bell
            e.Handled = True
            ' focus the sibling control
            Me.Parent.SelectNextControl(Me, True, True, True, True)
            Return
        End If

        ' if the control is writable
        If Not Me.ReadOnly Then
            ' create the new TextData object
            Dim oTextData As New bsMaskedTextData()
            oTextData.Text = Me.Text
            oTextData.SelectionStart = Me.SelectionStart
            oTextData.SelectionLength = Me.SelectionLength
            oTextData.CaretOffset = Me.SelectionStart

            ' create the new KeyData object
            Dim oKeyData As New bsMaskedKeyData(e.KeyChar, _
             Control.ModifierKeys)

            ' process the key event stroke
            Dim code As bsMaskedResult = oMask.ProcessKey(oTextData, _
             oKeyData, IsTxDate)

            ' if the return code is 0, update and return
            If code = bsMaskedResult.Handled Then

                ' set the text
                Me.SetText(oTextData.Text)

                ' update position
                Me.SelectionStart = oTextData.SelectionStart
                Me.SelectionLength = oTextData.SelectionLength

                ' handle control now
                e.Handled = True

                Return
            End If
        End If
    End Sub

    Private Sub MaskedTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' if the control is read-only do nothing
        If Me.ReadOnly Then Return

        ' create the new TextData object
        Dim oTextData As New bsMaskedTextData()
        oTextData.Text = Me.Text
        oTextData.SelectionStart = Me.SelectionStart
        oTextData.SelectionLength = Me.SelectionLength
        oTextData.CaretOffset = Me.SelectionStart

        ' create the new KeyData object
        Dim oKeyData As New bsMaskedKeyData(e, bsMaskedEvent.KeyDown)

        ' process the key event stroke
        Dim code As bsMaskedResult = oMask.ProcessKey(oTextData, _
         oKeyData, IsTxDate)

        ' if the return code is 0, update and return
        If code = bsMaskedResult.Handled Then
            ' set the text
            Me.SetText(oTextData.Text)

            ' update position
            Me.SelectionStart = oTextData.SelectionStart

            ' handle control now
            e.Handled = True
        End If
    End Sub

    Private Sub MaskedTextBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' if the control is read-only do nothing
        If Me.ReadOnly Then Return

        ' create the new TextData object
        Dim oTextData As New bsMaskedTextData()
        oTextData.Text = Me.Text
        oTextData.SelectionStart = Me.SelectionStart
        oTextData.SelectionLength = Me.SelectionLength
        oTextData.CaretOffset = Me.SelectionStart

        ' create the new KeyData object
        Dim oKeyData As New bsMaskedKeyData(e, bsMaskedEvent.KeyUp)

        ' process the key event stroke
        Dim code As bsMaskedResult = oMask.ProcessKey(oTextData, _
         oKeyData, IsTxDate)

        ' if the return code is 0, update and return
        If code = bsMaskedResult.Handled Then
            ' set the text
            Me.SetText(oTextData.Text)

            ' update position
            Me.SelectionStart = oTextData.SelectionStart

            ' handle control now
            e.Handled = True
        End If
    End Sub

    '' context menu integration

    Public Sub paste()    
    End Sub
    Public Sub cut()
    End Sub
    Public Sub copy()
    End Sub

    '' value updating
    ''' <summary>
    ''' validate the control and update the value appropriately. this just
    ''' copies the omask to the value.  masks may change the actual _value
    ''' before the control loses focus though, so this method also forces
    ''' the mask to validatem if someone wants to use this control to edit
    ''' the raw data, but they should validate their data in another way.
    ''' </summary>

    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        ' get the new _value
        Dim sNewValue As String = oMask.getValue(Me.Text, Me.ExcludeMaskFromValue)

        ' if the _value has changed
        If Me.Value <> sNewValue Then
            ' reformat the current text
            SetText(oMask.reformat(Me.Text))

            ' update the _value
            Me.Value = oMask.getValue(Me.Text, Me.ExcludeMaskFromValue)

            ' raise "OnValueChanged" event
            RaiseEvent_ValueChanged()

            ' Save the text in its current state because we are changing state 
            ' reformat styles.  This means that text has been updated.
            ' 
            ' BE CAREFUL! DO NOT UPDATE VIEW AUTOMATICALLY. OLDTEXT MUST
            ' BE UPDATED FOR SETTER/GETTER TO WORK.
            OldText = Me.Text

        End If

        MyBase.OnValidating(e)
    End Sub

    ''' <summary>
    ''' Besides the event, this marks the owning bsFormEdit or bsFormOkCancel as changed. Other
    ''' forms only get the event.
    ''' </summary>
    Protected Sub RaiseEvent_ValueChanged()
        RaiseEvent ValueChanged()
        Dim frmParent As System.Windows.Forms.Form = FindForm()
        If TypeOf frmParent Is bsFormEdit Then
            CType(frmParent, bsFormEdit).IsDataChanged = True
        ElseIf TypeOf frmParent Is bsFormOkCancel Then
            CType(frmParent, bsFormOkCancel).IsDataChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Raises Validating without the mask's value update, for boxes that keep their own value.
    ''' </summary>
    Protected Sub RaiseEvent_Validating(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnValidating(e)
    End Sub

	Private Sub bsMaskedTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
		If IsUseAreaCode And Not Me.ReadOnly Then
			Dim str As String = Me.Value.Trim

			' VB "Or" evaluates every operand, so ValueEmpty.Trim runs even when str is empty.
			If str = "" Or str = Me.ValueEmpty Or str = Me.ValueEmpty.Trim Then
				If Main.SI.AreaCode.Trim() <> "" Then
					Me.Value = "(" + Main.SI.AreaCode + ")"
					' 5 places the caret just after "(" plus a three-character area code plus ")",
					' for example "(555)".
					Me.Select(5, 0)
				End If
			End If
		End If
	End Sub

	Private Sub bsMaskedTextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
		If IsUseAreaCode Then
			Dim str As String = Me.Text.Trim

			If str = "" Then
				Me.Value = Me.ValueEmpty
			Else
				If Main.SI.AreaCode.Trim() <> "" Then
					' A box holding only the prefilled area code or the blank mask punctuation
					' counts as empty. These literals must match the mask's blank layout exactly,
					' spaces included.
					If str = "(" + Main.SI.AreaCode + ")" Or str = "(" + Main.SI.AreaCode + ")    -" Or str = "(" + Main.SI.AreaCode + ")    -     ext" Then
						Me.Value = Me.ValueEmpty
					End If
				Else
					If str = "(   )" Or str = "(   )    -" Or str = "(   )    -     ext" Then
						Me.Value = Me.ValueEmpty
					End If
				End If
			End If
		End If
	End Sub

End Class
End Namespace
