''' <summary>
''' Stores anesthesia conversion-factor rates in a MySQL table, links each insurer row in INSUR to
''' at most one active factor, and looks up the rate for an insurer. Every public method first calls
''' EnsureSchema, which creates or extends the tables and then seeds Medicare rates from a CSV file
''' while no active Medicare rows exist. Factors are soft-deleted through ACTIVE, and the read
''' queries show only active rows. Blank INSURER is shown as 'Medicare' and blank LOCATION falls
''' back to NAME, so rows that have only a NAME still display sensibly.
''' </summary>
Public Class AnesthesiaConversionFactors
    Private Const TABLE_NAME As String = "ANESTHESIACONVERSIONFACTORS"
    Private Const INSUR_FIELD As String = "IDANESTHESIACF"

    Public Shared Sub EnsureSchema()
        Main.DM.Execute("CREATE TABLE IF NOT EXISTS ANESTHESIACONVERSIONFACTORS (" &
                        "ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY, " &
                        "INSURER VARCHAR(60) NOT NULL DEFAULT '', " &
                        "LOCATION VARCHAR(120) NOT NULL DEFAULT '', " &
                        "NAME VARCHAR(100) NOT NULL, " &
                        "LOCALITYTYPE VARCHAR(60) NOT NULL DEFAULT '', " &
                        "RATEAMOUNT DECIMAL(10,2) NOT NULL DEFAULT 0, " &
                        "RATEYEAR VARCHAR(4) NOT NULL DEFAULT '', " &
                        "SOURCE VARCHAR(60) NOT NULL DEFAULT '', " &
                        "ACTIVE TINYINT(1) NOT NULL DEFAULT 1)")

        ' The CREATE only covers a table that does not exist yet, so a table made without these
        ' columns gets them added here.
        If Not ColumnExists(TABLE_NAME, "INSURER") Then
            Main.DM.Execute("ALTER TABLE ANESTHESIACONVERSIONFACTORS ADD COLUMN INSURER VARCHAR(60) NOT NULL DEFAULT ''")
        End If

        If Not ColumnExists(TABLE_NAME, "LOCATION") Then
            Main.DM.Execute("ALTER TABLE ANESTHESIACONVERSIONFACTORS ADD COLUMN LOCATION VARCHAR(120) NOT NULL DEFAULT ''")
        End If

        ' Adds the insurer-to-factor link. Its default 0 means "no factor assigned", and the other
        ' methods rely on that.
        If Not ColumnExists("INSUR", INSUR_FIELD) Then
            Main.DM.Execute("ALTER TABLE INSUR ADD COLUMN IDANESTHESIACF INT NOT NULL DEFAULT 0")
        End If

        ' Seeding runs on every call but exits at once when active Medicare rows exist.
        ' Soft-deleting all of them makes the next call reload the CSV, if it is found.
        SeedMedicareRatesFromCsv()
    End Sub

    Public Shared Function GetActiveFactors() As DataView
        EnsureSchema()
        Return Main.DM.GetData("SELECT ID, IF(INSURER = '', 'Medicare', INSURER) AS INSURER, IF(LOCATION = '', NAME, LOCATION) AS LOCATION, RATEAMOUNT AS RATE FROM ANESTHESIACONVERSIONFACTORS " &
                              "WHERE ACTIVE = 1 ORDER BY INSURER, LOCATION")
    End Function

    Public Shared Function GetFactorComboList() As DataView
        EnsureSchema()
        ' The first row (ID 0, empty DISPLAY) gives a blank "none" choice. ORDER BY sorts the
        ' whole union, and the empty string sorts first, so the blank choice stays on top. A real
        ' row shows as, for example, "Medicare | <location> | 22.50".
        Return Main.DM.GetData("SELECT 0 AS ID, '' AS DISPLAY " &
                              "UNION ALL " &
                              "SELECT ID, CONCAT(IF(INSURER = '', 'Medicare', INSURER), ' | ', IF(LOCATION = '', NAME, LOCATION), ' | ', FORMAT(RATEAMOUNT, 2)) AS DISPLAY " &
                              "FROM ANESTHESIACONVERSIONFACTORS " &
                              "WHERE ACTIVE = 1 ORDER BY DISPLAY")
    End Function

    Public Shared Function GetRowById(idFactor As Integer) As DataRow
        EnsureSchema()
        ' Zero or negative ids never match a row, so the query is skipped. An id that is inactive
        ' or unknown also yields no row.
        If idFactor <= 0 Then Return Nothing
        Return Main.DM.GetDataRow("SELECT ID, CONCAT(IF(INSURER = '', 'Medicare', INSURER), ' - ', IF(LOCATION = '', NAME, LOCATION)) AS NAME, RATEAMOUNT " &
                                  "FROM ANESTHESIACONVERSIONFACTORS WHERE ACTIVE = 1 AND ID = " & idFactor.ToString)
    End Function

    Public Shared Function SaveFactor(idFactor As Integer,
                                      factorName As String,
                                      localityType As String,
                                      rateAmount As Decimal,
                                      rateYear As String,
                                      sourceText As String) As Integer
        EnsureSchema()

        ' Invariant culture keeps '.' as the decimal point, so 22.5 becomes "22.5" rather than
        ' "22,5", which would break the numeric SQL literal.
        Dim rateText As String = rateAmount.ToString(Globalization.CultureInfo.InvariantCulture)
        Dim nameText As String = SqlText(factorName)
        Dim localityText As String = SqlText(localityType)
        Dim yearText As String = SqlText(rateYear)
        Dim sourceValue As String = SqlText(sourceText)

        ' A positive id updates in place and returns the same id, whether or not a row with that
        ' id exists. Saving also reactivates a soft-deleted row. The insurer is always set to
        ' Medicare, and both LOCATION and NAME get the same text.
        If idFactor > 0 Then
            Main.DM.Execute("UPDATE ANESTHESIACONVERSIONFACTORS SET " &
                            "INSURER = 'Medicare', LOCATION = '" & nameText &
                            "', NAME = '" & nameText &
                            "', LOCALITYTYPE = '" & localityText &
                            "', RATEAMOUNT = " & rateText &
                            ", RATEYEAR = '" & yearText &
                            "', SOURCE = '" & sourceValue &
                            "', ACTIVE = 1 WHERE ID = " & idFactor.ToString)
            Return idFactor
        End If

        Main.DM.Execute("INSERT INTO ANESTHESIACONVERSIONFACTORS (INSURER, LOCATION, NAME, LOCALITYTYPE, RATEAMOUNT, RATEYEAR, SOURCE, ACTIVE) VALUES (" &
                        "'Medicare','" & nameText & "','" & nameText & "','" & localityText & "'," & rateText & ",'" & yearText & "','" & sourceValue & "',1)")
        ' Returns the AUTO_INCREMENT id produced by the INSERT above.
        Return Main.DM.GetDataFieldInt("SELECT LAST_INSERT_ID()")
    End Function

    Public Shared Sub DeleteFactor(idFactor As Integer)
        EnsureSchema()
        If idFactor <= 0 Then Exit Sub

        ' Soft delete keeps the row, then clears every insurer that pointed at it back to 0, so no
        ' insurer stays linked to an inactive factor.
        Main.DM.Execute("UPDATE ANESTHESIACONVERSIONFACTORS SET ACTIVE = 0 WHERE ID = " & idFactor.ToString)
        Main.DM.Execute("UPDATE INSUR SET IDANESTHESIACF = 0 WHERE IDANESTHESIACF = " & idFactor.ToString)
    End Sub

    Public Shared Function GetInsuranceAssignment(idInsur As Integer) As Integer
        EnsureSchema()
        If idInsur <= 0 Then Return 0
        ' IFNULL turns a NULL column into 0, and an insurer id that is not found also gives the
        ' caller 0.
        Return Main.DM.GetDataFieldInt("SELECT IFNULL(IDANESTHESIACF, 0) FROM INSUR WHERE ID = " & idInsur.ToString)
    End Function

    Public Shared Sub SetInsuranceAssignment(idInsur As Integer, idFactor As Integer)
        EnsureSchema()
        If idInsur <= 0 Then Exit Sub
        ' idFactor is written unchecked. Passing 0 removes the assignment.
        Main.DM.Execute("UPDATE INSUR SET IDANESTHESIACF = " & idFactor.ToString & " WHERE ID = " & idInsur.ToString)
    End Sub

    Public Shared Function TryGetRateByInsurance(idInsur As Integer, ByRef rateAmount As Decimal) As Boolean
        EnsureSchema()
        ' Sets the Decimal out value to 0, so every False path leaves the rate at 0.
        rateAmount = Nothing
        If idInsur <= 0 Then Return False
        If Not ColumnExists("INSUR", INSUR_FIELD) Then Return False

        Dim rateRow As DataRow
        Try
            ' The LEFT JOIN combined with "F.ID IS NOT NULL" acts as an inner join. No row comes
            ' back when the insurer does not exist, has no assignment (0), or points at an
            ' inactive factor.
            rateRow = Main.DM.GetDataRow("SELECT F.RATEAMOUNT FROM INSUR I " &
                                         "LEFT JOIN ANESTHESIACONVERSIONFACTORS F ON F.ID = I.IDANESTHESIACF AND F.ACTIVE = 1 " &
                                         "WHERE I.ID = " & idInsur.ToString & " AND F.ID IS NOT NULL")
        Catch
            Return False
        End Try

        If rateRow Is Nothing Then Return False

        rateAmount = CDec(rateRow("RATEAMOUNT"))
        ' A stored rate of 0 gives False even though a factor is assigned.
        Return rateAmount > 0
    End Function

    Private Shared Function ColumnExists(tableName As String, columnName As String) As Boolean
        Try
            ' SHOW COLUMNS returns one row when the column exists. LIKE treats '_' and '%' as
            ' wildcards, and any query error counts as "not present".
            Return Main.DM.GetDataRow("SHOW COLUMNS FROM " & tableName & " LIKE '" & SqlText(columnName) & "'") IsNot Nothing
        Catch
            Return False
        End Try
    End Function

    Private Shared Sub SeedMedicareRatesFromCsv()
        Dim activeFactorCount As Integer = Main.DM.GetDataFieldInt("SELECT COUNT(*) FROM ANESTHESIACONVERSIONFACTORS WHERE ACTIVE = 1 AND INSURER = 'Medicare'")
        If activeFactorCount > 0 Then Exit Sub

        Dim csvPath As String = GetMedicareCsvPath()
        If csvPath = "" Then Exit Sub

        Using parser As New FileIO.TextFieldParser(csvPath)
            parser.TextFieldType = FileIO.FieldType.Delimited
            parser.SetDelimiters(",")
            parser.HasFieldsEnclosedInQuotes = True

            While Not parser.EndOfData
                Dim fields() As String = parser.ReadFields()
                ' Rows shorter than eight fields, such as titles and notes, are skipped before the
                ' code reads indexes 0 to 7.
                If fields Is Nothing OrElse fields.Length < 8 Then Continue While

                ' Strips a leading byte-order mark, which can be attached to the first field of
                ' the file. Only rows whose first field starts with a digit count as data, which
                ' drops the header lines.
                Dim gpci As String = fields(0).Trim.TrimStart(ChrW(&HFEFF))
                If gpci = "" OrElse Not Char.IsDigit(gpci.Chars(0)) Then Continue While

                Dim location As String = fields(2).Trim
                Dim standardRate As Decimal
                ' NumberStyles.Any accepts signs and thousands separators, so "1,234.50" parses as
                ' 1234.50. A cell that fails to parse skips only its own rate.
                If Decimal.TryParse(fields(6).Trim, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, standardRate) Then
                    ' Each data row can add two factors, "<location> Standard" from the seventh
                    ' column and "<location> QPP" from the eighth.
                    InsertSeedRate("Medicare", location & " Standard", standardRate)
                End If

                Dim qppRate As Decimal
                If Decimal.TryParse(fields(7).Trim, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, qppRate) Then
                    InsertSeedRate("Medicare", location & " QPP", qppRate)
                End If
            End While
        End Using
    End Sub

    Private Shared Function GetMedicareCsvPath() As String
        ' The application folder is checked first and a fixed folder second. An empty result makes
        ' the seeding step do nothing.
        Dim baseDir As String = System.Windows.Forms.Application.StartupPath
        Dim candidate As String = System.IO.Path.Combine(baseDir, "Anesthesia CY 2026 locality adjusted CF with update factor 20NOV25_508.csv")
        If System.IO.File.Exists(candidate) Then Return candidate

        candidate = "C:\BravaZo_Assets\ICD9-codes\Anesthesia CY 2026 locality adjusted CF with update factor 20NOV25_508.csv"
        If System.IO.File.Exists(candidate) Then Return candidate

        Return ""
    End Function

    Private Shared Sub InsertSeedRate(insurer As String, location As String, rateAmount As Decimal)
        Dim rateText As String = rateAmount.ToString(Globalization.CultureInfo.InvariantCulture)
        Dim insurerText As String = SqlText(insurer)
        Dim locationText As String = SqlText(location)
        ' Seeded rows get an empty LOCALITYTYPE and a fixed year and source, and they are inserted
        ' without any check for duplicates.
        Main.DM.Execute("INSERT INTO ANESTHESIACONVERSIONFACTORS (INSURER, LOCATION, NAME, LOCALITYTYPE, RATEAMOUNT, RATEYEAR, SOURCE, ACTIVE) VALUES (" &
                        "'" & insurerText & "','" & locationText & "','" & locationText & "',''," & rateText & ",'2026','CMS',1)")
    End Sub

    Private Shared Function SqlText(value As String) As String
        ' Trims the value, doubles backslashes and then single quotes so the text fits inside a
        ' quoted MySQL literal. The value must not be Nothing, because Trim is called on it.
        Return value.Trim.Replace("\", "\\").Replace("'", "''")
    End Function

End Class
