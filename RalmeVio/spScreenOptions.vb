' Loads a screen's background image and two logo images once, together with their drawing
' positions.
Imports System.Drawing
Imports System.IO

Public Class spScreenOptions

  Public BackImage As Image
  Public SelleRexLogoImage As Image
  Public PartnerLogoImage As Image

  Public IsBackImage As Boolean = False
  Public IsSelleRexLogoImage As Boolean = False
  Public SelleRexLogoX As Integer
  Public SelleRexLogoY As Integer
  Public PartnerLogoX As Integer
  Public PartnerLogoY As Integer

  ''' <summary>
  ''' An empty name leaves its image Nothing and its flag False. A non-empty logo name only switches
  ''' on the embedded resource, and its text is not used. The partner logo loads only when its file
  ''' exists.
  ''' </summary>
  Public Sub New(ByVal BackImageName As String, ByVal SelleRexImageName As String)

    If BackImageName <> "" Then
      BackImage = RM.GetImage(BackImageName)
      IsBackImage = True
    End If

    If SelleRexImageName <> "" Then
      SelleRexLogoImage = My.Resources.FenveVo_Final_72
      IsSelleRexLogoImage = True
    End If

    If System.IO.File.Exists(SI.PartnerLogo) Then PartnerLogoImage = System.Drawing.Image.FromFile(SI.PartnerLogo)

    SelleRexLogoX = 0
    SelleRexLogoY = 0

    PartnerLogoX = 8
    PartnerLogoY = 8
  End Sub

End Class
