Imports RalmeVio.Utilities
Imports Telerik.ReportViewer.WinForms.ReportViewer
Imports RalmeVio.Enumerations
Imports System.Math
Imports IONIC.Zip
Imports System.Drawing.Imaging
Imports MySql.Data.MySqlClient
Imports System.Web
Imports GeckoFX45

Partial Public Class FrPatientEdit
    Inherits bsFormRf

#Region " Windows Form Designer generated code "


#End Region

End Class
