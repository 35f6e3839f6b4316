Imports MySql.Data.MySqlClient

#Region " cPATIENTMYICARE "
#End Region
#Region " cPatientMyICareCollection "
#End Region
