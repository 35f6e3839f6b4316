' Holds report layout settings as properties, each a plain get and set over a private field. The
' constructor calls SetDefault, so a new instance starts with ID -1, Name "Default", KX and KY 1,
' LX and LY 0, and Type "DEFAULT" from its initializer.
Imports System.ComponentModel

Public Class spReportSettings

  Private _ID As Integer
  ''' <summary>
  ''' Browsable(True) keeps the property visible in a property grid, while Hidden stops the Windows
  ''' Forms designer from writing its value into generated code. Every property here carries the
  ''' same pair.
  ''' </summary>
  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property ID As Integer
    Get
      Return _ID
    End Get
    Set(ByVal value As Integer)
      _ID = value
    End Set
  End Property

  Private _Name As String
  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property Name As String
    Get
      Return _Name
    End Get
    Set(ByVal value As String)
      _Name = value
    End Set
  End Property

  Private _Type As String = "DEFAULT"
  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property Type As String
    Get
      Return _Type
    End Get
    Set(ByVal value As String)
      _Type = value
    End Set
  End Property

  Private _LX As Integer
  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property LX As Integer
    Get
      Return _LX
    End Get
    Set(ByVal value As Integer)
      _LX = value
    End Set
  End Property

  Private _LY As Integer
  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property LY As Integer
    Get
      Return _LY
    End Get
    Set(ByVal value As Integer)
      _LY = value
    End Set
  End Property

  Private _KX As Double
  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property KX As Double
    Get
      Return _KX
    End Get
    Set(ByVal value As Double)
      _KX = value
    End Set
  End Property

  Private _KY As Double
  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property KY As Double
    Get
      Return _KY
    End Get
    Set(ByVal value As Double)
      _KY = value
    End Set
  End Property

  ''' <summary>
  ''' PageCurrent and PagesCount have no range check, and nothing here keeps PageCurrent within
  ''' PagesCount.
  ''' </summary>
  Private _PageCurrent As Integer
  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property PageCurrent As Integer
    Get
      Return _PageCurrent
    End Get
    Set(ByVal value As Integer)
      _PageCurrent = value
    End Set
  End Property

  Private _PagesCount As Integer
  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property PagesCount As Integer
    Get
      Return _PagesCount
    End Get
    Set(ByVal value As Integer)
      _PagesCount = value
    End Set
  End Property

  Private _PrintSecondPage As Boolean

  Public Sub New()
    MyBase.New()
    SetDefault()
  End Sub

  ''' <summary>
  ''' Resets only ID, Name, KX, KY, LX and LY. Type, PageCurrent and PagesCount keep their current
  ''' values.
  ''' </summary>
  Public Sub SetDefault()
    ID = -1
    Name = "Default"
    KX = 1
    KY = 1
    LX = 0
    LY = 0
  End Sub

End Class
