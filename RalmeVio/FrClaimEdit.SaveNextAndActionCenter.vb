' Declares a WithEvents save-next button on FrClaimEdit, plus a public IsFromActionCenter flag.
Imports System.Data.Odbc
Imports RalmeVio.Business
Imports MySql.Data.MySqlClient
Imports System.Net.Mail
Imports RalmeVio.FileUtils
Imports RalmeVio.Utilities
Partial Public Class FrClaimEdit
    Inherits bsFormRf


    ''' <summary>
    ''' With WithEvents, Handles clauses bind to whichever button this field holds, even after
    ''' reassignment.
    ''' </summary>
    Private WithEvents BtSaveNextClaim As Button
    Public Property IsFromActionCenter As Boolean

End Class
