''' <summary>
''' Public fields for a statement's paging position: index, sub-page, total sub-pages, start group,
''' and first, last and only flags.
''' </summary>
Public Class spPagesInfoStatements
  Public StatementIndex As Integer = 0
  Public SubPage As Integer = 0
  Public StartGroup As Integer = 1
  Public StartGroupIndex As Integer = 1
  Public IsOneSubPageOnly As Boolean = True
  Public IsFirstSubPage As Boolean = True
  Public IsLastSubPage As Boolean = False
  Public AllSubPages As Integer = 0
End Class
