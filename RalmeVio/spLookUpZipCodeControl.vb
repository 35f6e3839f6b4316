''' <summary>
''' A zip code lookup built on bsZipLookUpControl. Initialize sets the grid columns and maps ZIPCODE
''' as the text and ID as the value, and the overrides supply the list and convert between text and
''' value. Each interactive choice is marked in the ZIPCODES LRU column, so typing a zip shared by
''' several rows resolves to the one picked last. IsMandatory and IsGreenEmptyAlways tint the text
''' box while no zip is chosen and restore a saved color otherwise.
''' </summary>
Public Class spLookUpZipCodeControl
  Inherits bsZipLookUpControl

  ''' <summary>
  ''' Captured only when a highlight turns on while both flags are off, so turning on the second
  ''' flag does not replace it with the highlight color.
  ''' </summary>
  Private BackColorNoMandatory As Color

  Public Sub New()
    MyBase.New
  End Sub

  Public Property IsMandatory() As Boolean
    Get
      Return _IsMandatory
    End Get
    Set(ByVal value As Boolean)
      If value = True AndAlso _IsMandatory = False AndAlso _IsGreenEmptyAlways = False Then
        BackColorNoMandatory = TxText.BackColor
      End If
      _IsMandatory = value
      RefreshBackColor()
    End Set
  End Property
  Private _IsMandatory As Boolean = False

  Public Property IsGreenEmptyAlways() As Boolean
    Get
      Return _IsGreenEmptyAlways
    End Get
    Set(ByVal value As Boolean)
      ' Here the text box's own BackColor is saved, as in IsMandatory.
      If value = True AndAlso _IsMandatory = False And _IsGreenEmptyAlways = False Then
        BackColorNoMandatory = TxText.BackColor
      End If
      _IsGreenEmptyAlways = value
      RefreshBackColor()
    End Set
  End Property
  Private _IsGreenEmptyAlways As Boolean = False

  Public Sub RefreshBackColor()
    If IsMandatory Then
      ' A Value below 1, such as 0 or -1, means no zip is chosen and gets ColorMandatoriField.
      If Value < 1 Then
        TxText.BackColor = ColorMandatoriField
      Else
        TxText.BackColor = BackColorNoMandatory
      End If
    ElseIf IsGreenEmptyAlways Then
      If Value < 1 Then
        TxText.BackColor = ColorMandatoriField
      Else
        TxText.BackColor = BackColorNoMandatory
      End If
    Else
      TxText.BackColor = BackColorNoMandatory
    End If
  End Sub

  Protected Overrides Function Initialize() As Boolean
    cLookupCaption = "Select Zip Code"
    If IsDesign Or DM Is Nothing Then Return True
    browseinfo = New bsDataGrid.bsBrowseInfo
    browseinfo.AddTextColumn("ZIPCODE", "Zip Code", 70)
    browseinfo.AddTextColumn("CITY", "City", 120, 2000)
    browseinfo.AddTextColumn("STATE", "State", 50)
    colText = "ZIPCODE"
    colValue = "ID"
    IsInitialized = True
    Return True
  End Function

  Protected Overrides Function GetDataForLookup() As DataView
    Dim dv As DataView = DM.ZipCodes.GetDataView
    If dv IsNot Nothing Then
      dv.AllowNew = False
      dv.Sort = "[ZIPCODE]"
    End If
    Return dv
  End Function

  Protected Overrides Function GetTextByValue(ByVal value As Integer) As String
    Dim dv As DataView = DM.GetData("select ZIPCODE from ZIPCODES where ID=" & value.ToString)
    If dv Is Nothing Then Return ""
    If dv.Table.Rows.Count = 0 Then Return ""
    Return CStr(dv.Table.Rows(0)("ZIPCODE")).Trim
  End Function

  ''' <summary>
  ''' Prefers the row flagged LRU for this zip. If no row is flagged, it falls back to the first row
  ''' with that zip, and it returns -1 when there is none.
  ''' </summary>
  Protected Overrides Function GetValueByText(ByVal text As String) As Integer
    Dim dv As DataView = DM.GetData("select ID from ZIPCODES where ZIPCODE='" & SqlText(text) + "' and LRU")
    If dv Is Nothing Then Return -1
    If dv.Table.Rows.Count = 0 Then
      'If create new zipcode, then must insert this zipcode to LRU
      dv = DM.GetData("select ID from ZIPCODES where ZIPCODE='" & SqlText(text) + "'")
      If dv Is Nothing Then Return -1
      If dv.Table.Rows.Count = 0 Then Return -1
      Return dv.Table.Rows(0)("ID")
    Else : Return dv.Table.Rows(0)("ID")
    End If
  End Function


  Private Sub spLookUpZipCodeControl_ValueChanged(ByRef data As bsLookUpControl.bsLookUpResultData) Handles Me.ValueChanged
    If IsMandatory Or IsGreenEmptyAlways Then
      RefreshBackColor()
    End If

    ' Example: a zip shared by rows 10 and 11. Choosing 11 sets LRU to 0 on both and then to 1 on
    ' 11, so GetValueByText later returns 11 for that text.
    If data.Value <= 0 Then Return
    DM.Execute("update ZIPCODES set LRU = 0 where ZIPCODE='" + SqlText(data.Text) + "'")
    DM.Execute("update ZIPCODES set LRU = 1 where ID=" + data.Value.ToString)
  End Sub

  ''' <summary>
  ''' Doubles backslashes and single quotes for the quoted SQL literals above. For example, O'Hare
  ''' becomes O''Hare.
  ''' </summary>
  Private Shared Function SqlText(ByVal value As String) As String
    Return Replace(Replace(value, "\", "\\"), "'", "''")
  End Function


End Class
