''' <summary>
''' Adds decoded user fields (login, password, three names and a set of permission flags) to the
''' USERS table, whose stored form is one Base64 USERINFO column encrypted with TripleDES. Each read
''' path first makes sure the extra columns exist, then decrypts USERINFO and unpacks fixed 30-byte
''' text fields and flag bits into them; UpdateUserInfoField packs and encrypts them back before a
''' save. Two byte layouts are read: the current one, with a flag byte per area, and an older one,
''' with one shared flag byte plus one extra bit. UpdateUserRightsField reads every row in the older
''' layout, rewrites it in the current one and saves it. Decoding overwrites the shared
''' Main.CurrentUser* names, so each read path saves and restores them around the decode.
''' </summary>
Public Class bsDbfDatasetUsers
    Inherits bsDbfDataset

    ''' <summary>
    ''' Binds the base dataset to the USERS table; every column added below is layered on top of
    ''' that table's own columns.
    ''' </summary>
    Public Sub New()
        MyBase.New("USERS")
    End Sub

    ''' <summary>
    ''' Builds a non-nullable column from a dBase-style type code: "C" becomes a String with an
    ''' empty default and a MaxLength of ColLen, and "L" becomes a Boolean defaulting to False.
    ''' ColLen is ignored for "L".
    ''' </summary>
    Private Function _NewColumn(ColName As String, ColType As String, ColLen As Integer) As DataColumn
        Dim nc As New DataColumn(ColName)

        nc.AllowDBNull = False
        nc.ColumnName = ColName
        Select Case ColType
            Case "C"
                nc.DataType = Type.GetType("System.String")
                nc.DefaultValue = ""
                nc.MaxLength = ColLen
            Case "L"
                nc.DataType = Type.GetType("System.Boolean")
                nc.DefaultValue = False
            ' For any other code, the message is shown and the column is still returned with
            ' DataColumn's default type and no default value set.
            Case Else
                Main.ms("Unk type: " & ColType & "<")
        End Select

        Return nc
    End Function

    ''' <summary>
    ''' Adds the column to the row's table only if no column of that name exists yet, so repeated
    ''' calls on the same table change nothing.
    ''' </summary>
    Private Sub _AddColumn(rw As DataRow, ColName As String, ColType As String, ColLen As Integer)

        ' Names are compared trimmed and upper-cased on both sides, so "loginid " matches an
        ' existing "LOGINID".
        ColName = Microsoft.VisualBasic.Trim(ColName.ToUpper)
        Dim i As Integer

        For i = 0 To rw.Table.Columns.Count - 1
            If Trim(rw.Table.Columns.Item(i).ColumnName.ToString.ToUpper) = ColName Then Exit Sub
        Next
        rw.Table.Columns.Add(_NewColumn(ColName, ColType, ColLen))

    End Sub
    ''' <summary>
    ''' Same check-then-add as the DataRow overload, applied to the view's underlying table.
    ''' </summary>
    Private Sub _AddColumn(dv As DataView, ColName As String, ColType As String, ColLen As Integer)

        ColName = Microsoft.VisualBasic.Trim(ColName.ToUpper)
        Dim i As Integer

        For i = 0 To dv.Table.Columns.Count - 1
            If Trim(dv.Table.Columns.Item(i).ColumnName.ToString.ToUpper) = ColName Then Exit Sub
        Next
        dv.Table.Columns.Add(_NewColumn(ColName, ColType, ColLen))

    End Sub
    ''' <summary>
    ''' Declares every decoded field at its fixed width. The five 30-character text fields must stay
    ''' in step with the 30-byte slots read by the decoders and written by UpdateUserInfoField.
    ''' </summary>
    Private Sub _AddFields(dv As DataView)

        _AddColumn(dv, "LOGINID", "C", 30)
        _AddColumn(dv, "LOGINPASS", "C", 30)
        _AddColumn(dv, "LASTNAME", "C", 30)
        _AddColumn(dv, "FIRSTNAME", "C", 30)
        _AddColumn(dv, "MIDDLENAME", "C", 30)

        _AddColumn(dv, "ENLOGIN", "L", 1)
        _AddColumn(dv, "ENSUPER", "L", 1)
        _AddColumn(dv, "ENSECURITY", "L", 1)
        _AddColumn(dv, "ENSTATEMENTS", "L", 1)
        _AddColumn(dv, "ENSETUP", "L", 1)

        _AddColumn(dv, "ENCLAIM", "L", 1)
        _AddColumn(dv, "ENCLAIMEDIT", "L", 1)
        _AddColumn(dv, "ENCLAIMDELETE", "L", 1)

        _AddColumn(dv, "ENSCH", "L", 1)
        _AddColumn(dv, "ENSCHEDIT", "L", 1)
        _AddColumn(dv, "ENSCHDELETE", "L", 1)

        _AddColumn(dv, "ENPATIENT", "L", 1)
        _AddColumn(dv, "ENPATIENTEDIT", "L", 1)
        _AddColumn(dv, "ENPATIENTDELETE", "L", 1)
        _AddColumn(dv, "ENPAYNADJ", "L", 1)
        _AddColumn(dv, "ENPAYNADJEDIT", "L", 1)
        _AddColumn(dv, "ENPAYNADJDELETE", "L", 1)

        _AddColumn(dv, "ENREPORT", "L", 1)
        _AddColumn(dv, "ENRPTCLAIM", "L", 1)
        _AddColumn(dv, "ENRPTLIST", "L", 1)
        _AddColumn(dv, "ENRPTFINANCIAL", "L", 1)
        _AddColumn(dv, "ENRPTPATIENT", "L", 1)
        _AddColumn(dv, "ENRPTSCH", "L", 1)
        _AddColumn(dv, "ENRCM", "L", 1)

    End Sub
    ''' <summary>
    ''' Mirror of the DataView overload, for callers that hold a single row. Both lists must name
    ''' the same columns, because the decoders and the encoder write to all of them.
    ''' </summary>
    Private Sub _AddFields(rw As DataRow)

        _AddColumn(rw, "LOGINID", "C", 30)
        _AddColumn(rw, "LOGINPASS", "C", 30)
        _AddColumn(rw, "LASTNAME", "C", 30)
        _AddColumn(rw, "FIRSTNAME", "C", 30)
        _AddColumn(rw, "MIDDLENAME", "C", 30)

        _AddColumn(rw, "ENLOGIN", "L", 1)
        _AddColumn(rw, "ENSUPER", "L", 1)
        _AddColumn(rw, "ENSECURITY", "L", 1)
        _AddColumn(rw, "ENSTATEMENTS", "L", 1)
        _AddColumn(rw, "ENSETUP", "L", 1)

        _AddColumn(rw, "ENCLAIM", "L", 1)
        _AddColumn(rw, "ENCLAIMEDIT", "L", 1)
        _AddColumn(rw, "ENCLAIMDELETE", "L", 1)

        _AddColumn(rw, "ENSCH", "L", 1)
        _AddColumn(rw, "ENSCHEDIT", "L", 1)
        _AddColumn(rw, "ENSCHDELETE", "L", 1)

        _AddColumn(rw, "ENPATIENT", "L", 1)
        _AddColumn(rw, "ENPATIENTEDIT", "L", 1)
        _AddColumn(rw, "ENPATIENTDELETE", "L", 1)
        _AddColumn(rw, "ENPAYNADJ", "L", 1)
        _AddColumn(rw, "ENPAYNADJEDIT", "L", 1)
        _AddColumn(rw, "ENPAYNADJDELETE", "L", 1)

        _AddColumn(rw, "ENREPORT", "L", 1)
        _AddColumn(rw, "ENRPTCLAIM", "L", 1)
        _AddColumn(rw, "ENRPTLIST", "L", 1)
        _AddColumn(rw, "ENRPTFINANCIAL", "L", 1)
        _AddColumn(rw, "ENRPTPATIENT", "L", 1)
        _AddColumn(rw, "ENRPTSCH", "L", 1)
        _AddColumn(rw, "ENRCM", "L", 1)

    End Sub

    ''' <summary>
    ''' Gets the row from the base class, adds the decoded columns and fills them from USERINFO only
    ''' when CurId is positive. For zero or a negative id the added fields keep the defaults from
    ''' _NewColumn: empty strings and False.
    ''' </summary>
    Public Function GetRowById(CurId As Integer) As DataRow
        GetRowById = GetRowAddById(CurId)
        _AddFields(GetRowById)
        If CurId > 0 Then
            ' DecodeUserInfoField overwrites the current user's names in Main, so they are
            ' captured first and put back afterwards.
            Dim savedFirst As String = Main.CurrentUserFirstName
            Dim savedLast As String = Main.CurrentUserLastName
            Dim savedMiddle As String = Main.CurrentUserMiddleName
            DecodeUserInfoField(GetRowById)
            Main.CurrentUserFirstName = savedFirst
            Main.CurrentUserLastName = savedLast
            Main.CurrentUserMiddleName = savedMiddle
        End If

    End Function

    ''' <summary>
    ''' Loads the table through the base class, adds the decoded columns, then decodes every row in
    ''' the current layout. A row whose USERINFO fails to decode gets blank fields rather than
    ''' stopping the loop.
    ''' </summary>
    Public Overloads Function GetDataView() As DataView
        GetDataView = MyBase.GetDataView(True)
        _AddFields(GetDataView)

        ' Decoding each row overwrites Main's current-user names. Saving them once before the loop
        ' and restoring them after keeps the logged-in user's names intact.
        Dim savedFirst As String = Main.CurrentUserFirstName
        Dim savedLast As String = Main.CurrentUserLastName
        Dim savedMiddle As String = Main.CurrentUserMiddleName
        Dim i As Integer
        For i = 0 To GetDataView.Table.Rows.Count - 1
            DecodeUserInfoField(GetDataView.Table.Rows(i))
        Next
        Main.CurrentUserFirstName = savedFirst
        Main.CurrentUserLastName = savedLast
        Main.CurrentUserMiddleName = savedMiddle
    End Function

    ''' <summary>
    ''' Same as GetDataView, but rows are read in the older layout. Only UpdateUserRightsField uses
    ''' it, to convert stored rows.
    ''' </summary>
    Public Function GetOldDataView() As DataView
        GetOldDataView = MyBase.GetDataView(True)
        _AddFields(GetOldDataView)

        Dim savedFirst As String = Main.CurrentUserFirstName
        Dim savedLast As String = Main.CurrentUserLastName
        Dim savedMiddle As String = Main.CurrentUserMiddleName
        Dim i As Integer
        For i = 0 To GetOldDataView.Table.Rows.Count - 1
            DecodeUserOldInfoField(GetOldDataView.Table.Rows(i))
        Next
        Main.CurrentUserFirstName = savedFirst
        Main.CurrentUserLastName = savedLast
        Main.CurrentUserMiddleName = savedMiddle
    End Function

    ''' <summary>
    ''' Decodes the older layout. The text fields are not trimmed here, so values keep the padding
    ''' spaces up to 30 characters. All rights come from byte 151, except ENRCM, which comes from
    ''' byte 157.
    ''' </summary>
    Private Sub DecodeUserOldInfoField(ByRef row As DataRow) 'bring in row for only 1 user (.ID is the only user id)

        Dim tdes As System.Security.Cryptography.ICryptoTransform = getUserXXCryptor(False)
        Dim aname As New System.Text.ASCIIEncoding

        Try

            ' A null, empty or non-Base64 USERINFO throws here, and the Catch then blanks every
            ' field.
            Dim testb() As Byte = System.Convert.FromBase64String(row("USERINFO"))
            Dim testd() As Byte = processUserCrypto(testb, tdes)

            ' The decrypted block needs at least 152 bytes for the reads below. Five 30-byte slots
            ' fill offsets 0 to 149: login, password, last, first, middle.
            Dim res1 As String = aname.GetString(testd, 0, 30)
            Dim res2 As String = aname.GetString(testd, 30, 30)
            Dim res3 As String = aname.GetString(testd, 60, 30)
            Dim res4 As String = aname.GetString(testd, 90, 30)
            Dim res5 As String = aname.GetString(testd, 120, 30)

            ' Side effect that the callers rely on undoing. The shared Main values receive this
            ' row's names.
            Main.CurrentUserFirstName = res4
            Main.CurrentUserLastName = res3
            Main.CurrentUserMiddleName = res5

            ' In this layout, bit 2 grants edit and bit 3 grants delete across setup, claims,
            ' schedule, patient and payments. For example, a byte of &H0C sets every area's
            ' access, edit and delete flag to True.
            Dim bit00 As Boolean = (testd(151) And &H1) > 0
            Dim bit01 As Boolean = (testd(151) And &H2) > 0
            Dim bit02 As Boolean = (testd(151) And &H4) > 0
            Dim bit03 As Boolean = (testd(151) And &H8) > 0
            Dim bit04 As Boolean = (testd(151) And &H10) > 0
            Dim bit05 As Boolean = (testd(151) And &H20) > 0
            Dim bit06 As Boolean = (testd(151) And &H40) > 0

            Dim bit10 As Boolean = (testd(157) And &H1) > 0

            row("LOGINID") = res1
            row("LOGINPASS") = res2
            row("LASTNAME") = res3
            row("FIRSTNAME") = res4
            row("MIDDLENAME") = res5

            row("ENLOGIN") = bit00
            row("ENSUPER") = bit04
            row("ENSECURITY") = bit05
            row("ENSTATEMENTS") = bit06

            row("ENSETUP") = (bit02 Or bit03)

            row("ENCLAIM") = (bit02 Or bit03)
            row("ENCLAIMEDIT") = bit02
            row("ENCLAIMDELETE") = bit03

            row("ENSCH") = (bit02 Or bit03)
            row("ENSCHEDIT") = bit02
            row("ENSCHDELETE") = bit03

            row("ENPATIENT") = (bit02 Or bit03)
            row("ENPATIENTEDIT") = bit02
            row("ENPATIENTDELETE") = bit03

            row("ENPAYNADJ") = (bit02 Or bit03)
            row("ENPAYNADJEDIT") = bit02
            row("ENPAYNADJDELETE") = bit03

            ' Bit 1 alone enables reports and all report sub-rights together. This layout has no
            ' separate report flags.
            row("ENREPORT") = bit01

            row("ENRPTCLAIM") = bit01
            row("ENRPTLIST") = bit01
            row("ENRPTFINANCIAL") = bit01
            row("ENRPTPATIENT") = bit01
            row("ENRPTSCH") = bit01
            row("ENRCM") = bit10

        Catch ex As Exception
            ' Any failure (bad Base64, decryption error or a block that is too short) leaves the
            ' row with empty text fields and every right off.
            row("LOGINID") = ""
            row("LOGINPASS") = ""
            row("LASTNAME") = ""
            row("FIRSTNAME") = ""
            row("MIDDLENAME") = ""

            row("ENLOGIN") = False
            row("ENSUPER") = False
            row("ENSECURITY") = False
            row("ENSTATEMENTS") = False

            row("ENSETUP") = False

            row("ENCLAIM") = False
            row("ENCLAIMEDIT") = False
            row("ENCLAIMDELETE") = False

            row("ENSCH") = False
            row("ENSCHEDIT") = False
            row("ENSCHDELETE") = False

            row("ENPATIENT") = False
            row("ENPATIENTEDIT") = False
            row("ENPATIENTDELETE") = False
            row("ENPAYNADJ") = False
            row("ENPAYNADJEDIT") = False
            row("ENPAYNADJDELETE") = False

            row("ENREPORT") = False
            row("ENRPTCLAIM") = False
            row("ENRPTLIST") = False
            row("ENRPTFINANCIAL") = False
            row("ENRPTPATIENT") = False
            row("ENRPTSCH") = False
            row("ENRCM") = False

        End Try

    End Sub
    ''' <summary>
    ''' Decodes the current layout, in which each area has its own flag byte: 151 general, 152
    ''' claims, 153 schedule, 154 patient, 155 payments and adjustments, 156 reports. It is the
    ''' exact inverse of UpdateUserInfoField.
    ''' </summary>
    Private Sub DecodeUserInfoField(ByRef row As DataRow) 'bring in row for only 1 user (.ID is the only user id)

        Dim tdes As System.Security.Cryptography.ICryptoTransform = getUserXXCryptor(False)
        Dim aname As New System.Text.ASCIIEncoding

        Try

            Dim testb() As Byte = System.Convert.FromBase64String(row("USERINFO"))
            Dim testd() As Byte = processUserCrypto(testb, tdes)

            ' Trim removes the PadRight spaces added by the encoder, so values round-trip to their
            ' original form, apart from any leading or trailing spaces.
            Dim res1 As String = aname.GetString(testd, 0, 30).Trim
            Dim res2 As String = aname.GetString(testd, 30, 30).Trim
            Dim res3 As String = aname.GetString(testd, 60, 30).Trim
            Dim res4 As String = aname.GetString(testd, 90, 30).Trim
            Dim res5 As String = aname.GetString(testd, 120, 30).Trim

            Main.CurrentUserFirstName = res4
            Main.CurrentUserLastName = res3
            Main.CurrentUserMiddleName = res5

            ' Byte 151 bits: &H1 login, &H2 super, &H4 security, &H8 setup, &H10 statements. These
            ' match the values added in UpdateUserInfoField.
            Dim bit00 As Boolean = (testd(151) And &H1) > 0
            Dim bit01 As Boolean = (testd(151) And &H2) > 0
            Dim bit02 As Boolean = (testd(151) And &H4) > 0
            Dim bit03 As Boolean = (testd(151) And &H8) > 0
            Dim bit04 As Boolean = (testd(151) And &H10) > 0

            ' Bytes 152 to 155 each use &H1 for access, &H2 for edit and &H4 for delete within
            ' their area.
            Dim bit10 As Boolean = (testd(152) And &H1) > 0
            Dim bit11 As Boolean = (testd(152) And &H2) > 0
            Dim bit12 As Boolean = (testd(152) And &H4) > 0

            Dim bit20 As Boolean = (testd(153) And &H1) > 0
            Dim bit21 As Boolean = (testd(153) And &H2) > 0
            Dim bit22 As Boolean = (testd(153) And &H4) > 0

            Dim bit30 As Boolean = (testd(154) And &H1) > 0
            Dim bit31 As Boolean = (testd(154) And &H2) > 0
            Dim bit32 As Boolean = (testd(154) And &H4) > 0

            Dim bit40 As Boolean = (testd(155) And &H1) > 0
            Dim bit41 As Boolean = (testd(155) And &H2) > 0
            Dim bit42 As Boolean = (testd(155) And &H4) > 0

            ' Byte 156 holds the report flag in &H1 and the six report rights in &H2 through &H40.
            Dim bit50 As Boolean = (testd(156) And &H1) > 0
            Dim bit51 As Boolean = (testd(156) And &H2) > 0
            Dim bit52 As Boolean = (testd(156) And &H4) > 0
            Dim bit53 As Boolean = (testd(156) And &H8) > 0
            Dim bit54 As Boolean = (testd(156) And &H10) > 0
            Dim bit55 As Boolean = (testd(156) And &H20) > 0
            Dim bit56 As Boolean = (testd(156) And &H40) > 0

            row("LOGINID") = res1
            row("LOGINPASS") = res2
            row("LASTNAME") = res3
            row("FIRSTNAME") = res4
            row("MIDDLENAME") = res5

            row("ENLOGIN") = bit00
            row("ENSUPER") = bit01
            row("ENSECURITY") = bit02
            row("ENSTATEMENTS") = bit04

            row("ENSETUP") = bit03

            row("ENCLAIM") = bit10
            row("ENCLAIMEDIT") = bit11
            row("ENCLAIMDELETE") = bit12

            row("ENSCH") = bit20
            row("ENSCHEDIT") = bit21
            row("ENSCHDELETE") = bit22

            row("ENPATIENT") = bit30
            row("ENPATIENTEDIT") = bit31
            row("ENPATIENTDELETE") = bit32
            row("ENPAYNADJ") = bit40
            row("ENPAYNADJEDIT") = bit41
            row("ENPAYNADJDELETE") = bit42

            row("ENREPORT") = bit50
            row("ENRPTCLAIM") = bit51
            row("ENRPTLIST") = bit52
            row("ENRPTFINANCIAL") = bit53
            row("ENRPTPATIENT") = bit54
            row("ENRPTSCH") = bit55
            row("ENRCM") = bit56

        Catch ex As Exception
            ' Any failure to decode gives the row empty text fields and every right set to False.
            row("LOGINID") = ""
            row("LOGINPASS") = ""
            row("LASTNAME") = ""
            row("FIRSTNAME") = ""
            row("MIDDLENAME") = ""

            row("ENLOGIN") = False
            row("ENSUPER") = False
            row("ENSECURITY") = False
            row("ENSTATEMENTS") = False

            row("ENSETUP") = False

            row("ENCLAIM") = False
            row("ENCLAIMEDIT") = False
            row("ENCLAIMDELETE") = False

            row("ENSCH") = False
            row("ENSCHEDIT") = False
            row("ENSCHDELETE") = False

            row("ENPATIENT") = False
            row("ENPATIENTEDIT") = False
            row("ENPATIENTDELETE") = False
            row("ENPAYNADJ") = False
            row("ENPAYNADJEDIT") = False
            row("ENPAYNADJDELETE") = False

            row("ENREPORT") = False
            row("ENRPTCLAIM") = False
            row("ENRPTLIST") = False
            row("ENRPTFINANCIAL") = False
            row("ENRPTPATIENT") = False
            row("ENRPTSCH") = False
            row("ENRCM") = False

        End Try

    End Sub

    ''' <summary>
    ''' Pushes the whole buffer through the transform by writing into a CryptoStream backed by
    ''' memory. FlushFinalBlock is needed so the padded last block is produced on encrypt, or
    ''' checked and stripped on decrypt; without it the output would be short. Errors from a wrong
    ''' key or bad padding surface here.
    ''' </summary>
    Private Function processUserCrypto(ByRef data() As Byte, ByRef processor As System.Security.Cryptography.ICryptoTransform) As Byte()

        Dim ms As New IO.MemoryStream
        Dim cryptoStream As New System.Security.Cryptography.CryptoStream(ms, processor, System.Security.Cryptography.CryptoStreamMode.Write)
        cryptoStream.Write(data, 0, data.Length)
        cryptoStream.FlushFinalBlock()
        Return ms.ToArray

    End Function
    ''' <summary>
    ''' Returns a fresh TripleDES transform on each call, so every encode or decode starts from the
    ''' same key and IV. The default CBC mode and PKCS7 padding apply.
    ''' </summary>
    Private Function getUserXXCryptor(x As Boolean) As System.Security.Cryptography.ICryptoTransform
        'True=Encryptor, False=Decryptor

        Dim TDESKey() As Byte = {&H1, &H2, &H3, &H4, &H5, &H6, &H7, &H8, &H9, &HA, &HB, &HC, &HD, &HE, &HF, &H10, &H11, &H12, &H13, &H14, &H15, &H16, &H17, &H18}
        Dim IV() As Byte = {&H83, &H2B, &HDF, &HE8, &HA, &H33, &H24, &H56}

        Dim tdes As New System.Security.Cryptography.TripleDESCryptoServiceProvider
        Dim transform As System.Security.Cryptography.ICryptoTransform

        ' 192 bits matches the 24-byte key. The IV is 8 bytes, which is one TripleDES block.
        tdes.KeySize = 192
        If x Then
            transform = tdes.CreateEncryptor(TDESKey, IV)
        Else
            transform = tdes.CreateDecryptor(TDESKey, IV)
        End If

        Return transform

    End Function

    ''' <summary>
    ''' Packs the row's text fields and rights into the current layout, encrypts the result and
    ''' stores it as Base64 in USERINFO. The row must already have all the columns that _AddFields
    ''' creates.
    ''' </summary>
    Public Sub UpdateUserInfoField(ByRef row As DataRow) 'send in rows for only 1 user (.ID is the only user id)
        Dim tdes As System.Security.Cryptography.ICryptoTransform = getUserXXCryptor(True)
        Dim aname As New System.Text.ASCIIEncoding

        Dim res() As Byte
        ' PadRight brings each value up to 30 ASCII bytes but never shortens it. The fixed offsets
        ' therefore rely on each value being at most 30 characters, which the MaxLength set in
        ' _NewColumn enforces for columns created there.
        Dim res1() As Byte = aname.GetBytes(CStr(row("LOGINID")).PadRight(30))
        Dim res2() As Byte = aname.GetBytes(CStr(row("LOGINPASS")).PadRight(30))
        Dim res3() As Byte = aname.GetBytes(CStr(row("LASTNAME")).PadRight(30))
        Dim res4() As Byte = aname.GetBytes(CStr(row("FIRSTNAME")).PadRight(30))
        Dim res5() As Byte = aname.GetBytes(CStr(row("MIDDLENAME")).PadRight(30))

        ' ReDim takes an upper bound, so this makes 150 + 9 + 1 = 160 bytes. Byte 150 stays zero,
        ' bytes 151 to 156 hold flags and bytes 157 to 159 are filled below.
        ReDim res(res1.Length + res2.Length + res3.Length + res4.Length + res5.Length + 9)
        Array.Copy(res1, 0, res, 0, res1.Length)
        Array.Copy(res2, 0, res, res1.Length, res2.Length)
        Array.Copy(res3, 0, res, res1.Length + res2.Length, res3.Length)
        Array.Copy(res4, 0, res, res1.Length + res2.Length + res3.Length, res4.Length)
        Array.Copy(res5, 0, res, res1.Length + res2.Length + res3.Length + res4.Length, res5.Length)

        res(res.Length - 1) = 0

        ' Each bit is added at most once into a byte that starts at zero, so += works as a bitwise
        ' OR and never overflows; the largest total is &H7F. For example, ENSUPER plus ENSECURITY
        ' gives byte 151 = &H6.
        If row("ENLOGIN") Then
            'enable
            res(151) += &H1
        End If

        If row("ENSUPER") Then
            res(151) += &H2
        End If

        If row("ENSECURITY") Then
            res(151) += &H4
        End If
        If row("ENSETUP") Then
            res(151) += &H8
        End If
        If row("ENSTATEMENTS") Then
            res(151) += &H10
        End If

        If row("ENCLAIM") Then
            res(152) += &H1
        End If
        If row("ENCLAIMEDIT") Then
            res(152) += &H2
        End If
        If row("ENCLAIMDELETE") Then
            res(152) += &H4
        End If

        If row("ENSCH") Then
            res(153) += &H1
        End If
        If row("ENSCHEDIT") Then
            res(153) += &H2
        End If
        If row("ENSCHDELETE") Then
            res(153) += &H4
        End If

        If row("ENPATIENT") Then
            res(154) += &H1
        End If
        If row("ENPATIENTEDIT") Then
            res(154) += &H2
        End If
        If row("ENPATIENTDELETE") Then
            res(154) += &H4
        End If

        If row("ENPAYNADJ") Then
            res(155) += &H1
        End If
        If row("ENPAYNADJEDIT") Then
            res(155) += &H2
        End If
        If row("ENPAYNADJDELETE") Then
            res(155) += &H4
        End If

        If row("ENREPORT") Then
            res(156) += &H1
        End If

        If row("ENRPTCLAIM") Then
            res(156) += &H2
        End If
        If row("ENRPTLIST") Then
            res(156) += &H4
        End If
        If row("ENRPTFINANCIAL") Then
            res(156) += &H8
        End If
        If row("ENRPTPATIENT") Then
            res(156) += &H10
        End If
        If row("ENRPTSCH") Then
            res(156) += &H20
        End If
        If row("ENRCM") Then
            res(156) += &H40
        End If

        ' Fills the trailing bytes with spaces. The 160-byte block is a multiple of the 8-byte
        ' block size, so PKCS7 adds a full extra block: 168 encrypted bytes, which become 224
        ' Base64 characters.
        res(157) = &H20
        res(158) = &H20
        res(159) = &H20

        Dim res0 As String = ""
        ' If encryption fails, USERINFO is set to an empty string instead of raising, and the next
        ' decode then takes its Catch path.
        Try
            Dim res6() As Byte = processUserCrypto(res, tdes)
            res0 = System.Convert.ToBase64String(res6, 0, res6.Length)
        Catch
            res0 = ""
        End Try

        ' Only USERINFO changes here. Persisting it is up to the caller, as UpdateUserRightsField
        ' does.
        row("USERINFO") = res0

    End Sub

    ''' <summary>
    ''' Describes the grid columns for the user list. The field names must exist in the view, which
    ''' GetDataView's _AddFields guarantees.
    ''' </summary>
    Public Function GetUserBrowseInfo() As bsDataGrid.bsBrowseInfo
        GetUserBrowseInfo = New bsDataGrid.bsBrowseInfo

        ' ID is kept in the grid layout but hidden, so rows can still be identified.
        GetUserBrowseInfo.AddTextColumn("ID", "Id", 0).Visible = False
        GetUserBrowseInfo.AddTextColumn("LASTNAME", "Last Name", 80, 200)
        GetUserBrowseInfo.AddTextColumn("FIRSTNAME", "First Name", 80, 200)
        GetUserBrowseInfo.AddTextColumn("LOGINID", "Login", 80, 200)

        ' Only the top-level rights appear; the edit, delete and report sub-rights are not shown
        ' in the browse grid.
        GetUserBrowseInfo.AddBoolColumn("ENSUPER", "Super", 50, 60)
        GetUserBrowseInfo.AddBoolColumn("ENCLAIM", "Claims", 50, 60)
        GetUserBrowseInfo.AddBoolColumn("ENSCH", "Schedule", 70, 150)
        GetUserBrowseInfo.AddBoolColumn("ENPATIENT", "Patient", 50, 80)
        GetUserBrowseInfo.AddBoolColumn("ENPAYNADJ", "Pay & Adj", 80, 150)
        GetUserBrowseInfo.AddBoolColumn("ENSETUP", "Setup", 50, 60)
        GetUserBrowseInfo.AddBoolColumn("ENREPORT", "Reports", 50, 80)

    End Function

    ''' <summary>
    ''' Converts stored rows from the older layout to the current one. Each row is decoded with the
    ''' older mapping, re-encoded in the current layout and saved under its own ID. Running it on
    ''' rows already in the current layout would decode them with the wrong mapping.
    ''' </summary>
    Public Sub UpdateUserRightsField()
        Dim dv As DataView
        Dim row As DataRow
        dv = GetOldDataView()

        Dim i As Integer
        For i = 0 To dv.Table.Rows.Count - 1
            row = dv.Table.Rows(i)
            UpdateUserInfoField(row)
            ' The save happens row by row, so a failure partway through leaves the earlier rows
            ' already converted.
            Main.DM.Users.SaveRowById(row, row("ID"))
        Next

    End Sub

End Class
