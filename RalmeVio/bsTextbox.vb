Option Strict Off
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel

<DesignerCategory("code")> _
Public Class bsTextbox

    Inherits System.Windows.Forms.TextBox

    Public Event ValueChanged()

    ''' <summary>
    ''' The kind of text the box is for. AnyChar, the only kind the forms set, takes every
    ''' character.
    ''' </summary>
    Public Enum FieldDataType
        AnyChar
    End Enum
    Public Property DataType As FieldDataType = FieldDataType.AnyChar

    Private __sOldValue As String

    Public IsCapitalizeFirstLetter As Boolean = False  ' each first letter should be big
    Public IsCapitalizeAllWords As Boolean = False  ' each first letter of each word should be big

    Private _IsMandatory As Boolean = False  ' vazno polje. Ako je nesto pisano u polju, onda je ono zeleno. inace je crveno.
    ' Mozemo da setujemo na vazno ukoliko hocemo da pojacamo validaciju kod cuvanja
    Private _IsGreenEmptyAlways As Boolean = False  ' Zelena boja se pali kada je u polju nesto vraden. I kada je u polju nesto napisani i kada nije mandaorno.
    Private BackColorNoMandatory As Color  ' ovo je ona iz designera

#Region " Is Vazno "

    Public Property IsMandatory() As Boolean
        Get
            Return _IsMandatory
        End Get
        Set(ByVal value As Boolean)
            If value AndAlso Not _IsMandatory AndAlso Not _IsGreenEmptyAlways Then
                ' Saved before the first switch-on, while BackColor still holds the normal colour;
                ' until either flag is turned on, this field keeps its default Color value.
                BackColorNoMandatory = Me.BackColor ' Ako mandatori nije bio, a sad hoce da bude, onda da posacuvam zbog IsMandatory
            End If
            _IsMandatory = value
            RefreshBackColor()
        End Set
    End Property

    Public Property IsGreenEmptyAlways() As Boolean
        Get
            Return _IsGreenEmptyAlways
        End Get
        Set(ByVal value As Boolean)
            ' Saved only when neither flag was already on, so the mandatory colour is never stored
            ' as the normal one.
            If value AndAlso Not _IsMandatory And Not _IsGreenEmptyAlways Then
                BackColorNoMandatory = Me.BackColor
            End If
            _IsGreenEmptyAlways = value
            RefreshBackColor()
        End Set
    End Property

    Public Sub RefreshBackColor()
        If IsMandatory Then
            ' Whitespace-only text counts as empty.
            If Me.Text.Trim = "" Then
                Me.BackColor = Main.ColorMandatoriField
            Else
                Me.BackColor = BackColorNoMandatory
            End If
        ElseIf IsGreenEmptyAlways Then
            If Me.Text.Trim = "" Then
                Me.BackColor = Main.ColorMandatoriField
            Else
                Me.BackColor = BackColorNoMandatory
            End If
        Else
            Me.BackColor = BackColorNoMandatory
        End If
    End Sub

#End Region

#Region " Key Press "  ' Umesto tab da ide do kraja entera

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter moves focus forward like Tab; marking it handled keeps the key out of the text
        ' box.
        If e.KeyChar = vbCr Then
            Parent.SelectNextControl(Me, True, True, True, True)
            e.Handled = True
        Else
            MyBase.OnKeyPress(e)
        End If
    End Sub

#End Region

#Region " Validated "

    Protected Overrides Sub OnValidated(ByVal e As System.EventArgs)
        MyBase.OnValidated(e)

        ' Runs each time focus leaves the field, so nothing is raised or marked modified unless
        ' the text differs from the last recorded value.
        If __sOldValue <> Text Then

            If IsCapitalizeFirstLetter Then Text = CapitalizeFirstLetter(Text)
            If IsCapitalizeAllWords Then Text = CapitalizeAllWords(Text)

            If IsMandatory = True Or IsGreenEmptyAlways Then RefreshBackColor()

            RaiseEvent ValueChanged()

            ' IsDataChanged je nova promenjiva
            Dim frmOK As System.Windows.Forms.Form = Me.FindForm
            If TypeOf frmOK Is bsFormEdit Then
                CType(frmOK, bsFormEdit).IsDataChanged = True
            ElseIf TypeOf frmOK Is bsFormOkCancel Then
                CType(frmOK, bsFormOkCancel).IsDataChanged = True
            End If

            __sOldValue = Text
        End If

    End Sub

#End Region

#Region " Text "

    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get

        Set(ByVal Value As String)

            ' First-letter runs before all-words and does not trim, so " ana" keeps its leading
            ' space and stays lowercase when only that flag is set.
            If IsCapitalizeFirstLetter Then Value = CapitalizeFirstLetter(Value)
            If IsCapitalizeAllWords Then Value = CapitalizeAllWords(Value)

            MyBase.Text = Value
            ' Recording the new value here means text set from code never counts as a change, so
            ' ValueChanged fires only after a user edit.
            __sOldValue = Value

            If IsMandatory = True Or IsGreenEmptyAlways Then RefreshBackColor()
        End Set
    End Property

#End Region

#Region " Capitalize first letter "

    Private Function CapitalizeAllWords(ByVal sValue As String) As String
        ' The whole value is trimmed, and letters are only raised, never lowered: "  ana o'neil"
        ' becomes "Ana O'Neil".
        Dim sTemp As String = sValue.Trim

        If sTemp.Length > 0 Then
            Dim nIndex As Integer
            Dim isCapitalNext As Boolean = True

            For nIndex = 0 To sTemp.Length - 1

                Select Case sTemp.Substring(nIndex, 1)
                    Case " ", ".", "(", ")", ":", ",", ";", "'", """"
                        isCapitalNext = True

                    Case Else
                        If isCapitalNext Then sTemp = CapitalizeOneLetter(sTemp, nIndex)
                        isCapitalNext = False
                End Select
            Next
        End If

        Return sTemp
    End Function

    Private Function CapitalizeFirstLetter(ByVal sValue As String) As String
        Return CapitalizeOneLetter(sValue, 0)
    End Function

    Private Function CapitalizeOneLetter(ByVal sValue As String, ByVal nIndex As Integer) As String
        Dim sResult As String = sValue

        ' An empty string or an index past the end is returned unchanged.
        If nIndex < sResult.Length Then

            If nIndex = 0 Then
                sResult = sResult.Substring(0, 1).ToUpper + sResult.Substring(1, sResult.Length - 1)
            End If

            If nIndex = sResult.Length - 1 Then
                sResult = sResult.Substring(0, sResult.Length - 1) + sResult.Substring(nIndex, 1).ToUpper
            End If

            If nIndex > 0 And nIndex < sResult.Length - 1 Then
                sResult = sResult.Substring(0, nIndex) + sResult.Substring(nIndex, 1).ToUpper + sResult.Substring(nIndex + 1, sResult.Length - nIndex - 1)
            End If
        End If

        Return sResult
    End Function

#End Region

End Class
