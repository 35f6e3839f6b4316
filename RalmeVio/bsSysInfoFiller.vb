' Seeds the SYSINFO table with one row of default settings when it holds no rows, then closes the
' connection and runs Main.DS.CheckDataMedicareInsur. When rows already exist it does nothing, and
' it returns True on every path.
Imports System.Net.Mail

Public Class bsSysInfoFiller
    Implements IDisposable
    Public Shared Function SaveDefaultData() As Boolean
        Dim dr As MySql.Data.MySqlClient.MySqlDataReader
        dr = New MySql.Data.MySqlClient.MySqlCommand("select count(*) from SYSINFO", Main.DM.GetConnection).ExecuteReader
        Dim IsNeed As Boolean
        If dr.HasRows Then
            dr.Read()
            Dim t = dr.GetValue(0)
            ' COUNT(*) may come back as Int64 or as Decimal depending on the driver, and any other
            ' type leaves IsNeed False, so no row is added.
            If TypeOf t Is Int64 AndAlso CType(t, Integer) = 0 Then
                IsNeed = True
            Else
                If TypeOf t Is Decimal AndAlso CType(t, Decimal) = 0 Then
                    IsNeed = True
                End If
            End If
        Else
            IsNeed = True
        End If
        ' A MySqlConnection allows only one open reader, so this one is closed before the insert
        ' runs.
        dr.Close()
        If IsNeed Then
            Dim lr As DataRow = Main.DM.SysInfo.GetNewRow
            lr("IDSTATE") = 0
            lr("STMNTFTR") = "Thank you for your prompt payment"
            lr("TYPE") = 0
            ' January 1 of the year in which the row is created.
            lr("YTD") = New Date(Today.Year, 1, 1)
            lr("STMNTFTR30") = "Thank you for your prompt payment! For questions regarding your account or to make payment arrangements please call 555-0100."
            lr("STMNTFTR60") = "Your payment is PAST DUE!!  For questions regarding your account or to make payment arrangements please call 555-0100."
            lr("STMNTFTR90") = "FINAL NOTICE!  Your payment is way past due. Send your payment by 03/06/2008 to avoid further collection activity on this account. To make payment arrangements please call 555-0100."
            lr("IS30DAYS") = True
            lr("IS60DAYS") = True
            lr("IS90DAYS") = True
            lr("ISFUTURE") = False
            lr("BACKDAYS") = 365
            lr("ISDIFFCLM") = True
            lr("AUDTRLDAYS") = 30
            ' A result of zero or less is reported to the user, but the code still closes the
            ' connection and returns True.
            If Main.DM.SysInfo.SaveRow(lr) <= 0 Then
                Main.ShowError("Error in data! Default system information are corrupted.", "Update SYSINFO")
            End If
            Main.DM.CloseConnection()
            Main.DS.CheckDataMedicareInsur()
        End If

        Return True
    End Function

#Region "IDisposable Support"
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)
        If disposing Then

        End If
    End Sub
#End Region
End Class
