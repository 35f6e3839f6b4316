' Writes one patient's demographics and referring physician to SI.PartFile, and separately starts
' the program in SI.PartProg. The constructor fetches two patient rows by id and, when the second
' exists, the physician row its IDPHYSREF points to. Save writes one double-quoted value per line:
' 11 patient lines, then 12 referring lines.
Imports System
Imports System.Math
Imports System.IO
Imports System.Data.SqlClient
Imports System.Web.HttpUtility

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports ClosedXML.Excel
Imports System.Security.Permissions

Public Class PartNotes

    Dim rw1 As DataRow
    Dim rw2 As DataRow
    ''' <summary>
    ''' Stays Nothing when rw2 is Nothing.
    ''' </summary>
    Dim rwReferring As DataRow

    Sub New(ByVal IdPatient As Integer)
        rw1 = DM.Patient.GetRowById1(IdPatient)
        rw2 = DM.Patient.GetRowById2(IdPatient)
        If rw2 IsNot Nothing Then rwReferring = DM.Phys.GetRowById(rw2("IDPHYSREF"))
    End Sub

    Public Function Save() As Boolean
        ' Both patient rows are required; nothing is written otherwise.
        If rw1 Is Nothing Or rw2 Is Nothing Then Return False

        ' Any previous file is removed before writing.
        If IsFileExist(SI.PartFile) Then DeleteFile(SI.PartFile)

        Dim sw As StreamWriter = Nothing
        Try
            sw = New StreamWriter(SI.PartFile)
            sw.Write("""" & CType(rw1("PAN"), String).Trim & """" & nl)
            sw.Write("""" & CType(rw1("FIRSTNAME"), String).Trim & """" & nl)
            sw.Write("""" & CType(rw1("LASTNAME"), String).Trim & """" & nl)
            sw.Write("""" & CType(rw2("SEX"), String).Trim & """" & nl)
            ' The date text has all spaces removed.
            sw.Write("""" & GetDateAsXX_XX_XXXX(CType(rw2("DOB"), Date), False).Replace(" ", "").Trim & """" & nl)
            sw.Write("""" & CType(rw2("ADDRESS1"), String).Trim & """" & nl)
            sw.Write("""" & CType(rw2("CITY"), String).Trim & """" & nl)
            sw.Write("""" & DM.States.GetCodeById(rw2("IDSTATE")).Trim & """" & nl)
            sw.Write("""" & CType(rw2("ZIPCODE"), String).Trim & """" & nl)
            ' Example: "(123) 456-7890" becomes "123-456-7890".
            Dim sPhone = CType(rw2("HOMEPHONE"), String).Trim
            sPhone = sPhone.Replace("(", "")
            sPhone = sPhone.Replace(") ", "-")
            sw.Write("""" & sPhone & """" & nl)
            ' At most the first 9 characters of the trimmed SSN are written.
            sw.Write("""" & Left(CType(rw2("SSN"), String).Trim, 9) & """" & nl)

            ' Both branches write 12 lines, so the lines after the patient block keep the same
            ' positions whether or not a referring physician exists.
            If rwReferring IsNot Nothing Then
                sw.Write("""" & CType(rwReferring("TITLE"), String).Trim & """" & nl)
                sw.Write("""" & CType(rwReferring("FIRSTNAME"), String).Trim & """" & nl)
                sw.Write("""" & CType(rwReferring("LASTNAME"), String).Trim & """" & nl)
                sw.Write("""" & CType(rwReferring("MIDDLENAME"), String).Trim & """" & nl)
                sw.Write("""" & CType(rwReferring("PROVUPIN"), String).Trim & """" & nl)
                sw.Write("""" & CType(rwReferring("PROVNPI"), String).Trim & """" & nl)
                sw.Write("""" & CType(rwReferring("ADDRESS1"), String).Trim & """" & nl)
                sw.Write("""" & CType(rwReferring("CITY"), String).Trim & """" & nl)
                sw.Write("""" & DM.States.GetCodeById(rwReferring("IDSTATE")).Trim & """" & nl)
                sw.Write("""" & CType(rwReferring("ZIP"), String).Trim & """" & nl)
                sw.Write("""" & GetFormattedPhone(CType(rwReferring("PHONE"), String).Trim & """" & nl))
                sw.Write("""" & GetFormattedPhone(CType(rwReferring("FAX"), String).Trim & """" & nl))
            Else
                ' Each line is an empty quoted value.
                sw.Write("""""" & nl)
                sw.Write("""""" & nl)
                sw.Write("""""" & nl)
                sw.Write("""""" & nl)
                sw.Write("""""" & nl)
                sw.Write("""""" & nl)
                sw.Write("""""" & nl)
                sw.Write("""""" & nl)
                sw.Write("""""" & nl)
                sw.Write("""""" & nl)
                sw.Write("""""" & nl)
                sw.Write("""""" & nl)
            End If

            sw.Close()
        Catch ex As Exception
            ' On any error the writer is closed and the partly written file deleted, so no
            ' incomplete file is left behind.
            If sw IsNot Nothing Then sw.Close()
            sw = Nothing
            If IsFileExist(SI.PartFile) Then DeleteFile(SI.PartFile)
            MsgBox("Cannot save file: " & SI.PartFile & vbCr & ex.ToString, MsgBoxStyle.Critical, C_MED)
            Return False
        End Try
        sw = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Drops opening parentheses and turns ") " into a dash, as done for the home phone above.
    ''' </summary>
    Private Function GetFormattedPhone(ByVal s As String) As String
        s = s.Replace("(", "")
        s = s.Replace(") ", "-")
        Return s
    End Function

    Public Function RunPartnerApp() As Boolean
        Try
            ' Arguments are passed only when the trimmed SI.PartArg is not blank.
            If SI.PartArg.Trim = "" Then
                Process.Start(SI.PartProg)
            Else
                Process.Start(SI.PartProg, SI.PartArg.Trim)
            End If

        Catch ex As Exception
            ShowError("Cannot run application: " & SI.PartProg & vbCr & ex.Message)
            Return False
        End Try
        Return True
    End Function
End Class
