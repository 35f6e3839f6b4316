''' <summary>
''' Holds one guide's display texts and the four fields that, with a user, key its saved state.
''' </summary>
Public Class GuideContent
    Public GuideType As String
    Public ScreenName As String
    Public GuideKey As String
    Public AppVersion As String
    Public BannerText As String
    Public PanelTitle As String
    Public Bullets As String()
    Public ShowBanner As Boolean = True
End Class
