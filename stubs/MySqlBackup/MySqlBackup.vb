' Small working replacement for MySqlBackup.NET (MySqlBackup with its ExportInfo and its progress
' and complete event args), whose build for MySql.Data is not served. Written from RalmeVio's
' caller (FrBackup), with the members it calls. Export writes a plain SQL dump of the connection's
' database: for each table DROP TABLE, its SHOW CREATE TABLE and INSERT statements with escaped
' values, on the caller's thread or, with AsynchronousMode, on a thread of its own, raising its
' progress and complete events. FrBackup restores such a file with MySqlScript; it calls no import
' here, so the import events are declared for its handlers and never raised.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Threading

Namespace MySql.Data.MySqlClient

    ''' <summary>
    ''' Only three export settings exist here. MySqlBackup.NET's ExportInformations carries many
    ''' more, such as the tables to export and switches for table structure, rows, views and
    ''' routines; this stub offers none of them.
    ''' </summary>
    Public Class ExportInformations
        Public Property FileName As String = ""
        Public Property AsynchronousMode As Boolean = False
        ' Longest INSERT statement written: rows are joined into one INSERT up to this length.
        Public Property MaxSqlLength As Integer = 1024 * 1024
    End Class

    Public Class ExportProgressArg
        Inherits EventArgs
        Public Sub New(ByVal percentageCompleted As Integer)
            Me.PercentageCompleted = percentageCompleted
        End Sub
        Public ReadOnly Property PercentageCompleted As Integer
    End Class

    Public Class ImportProgressArg
        Inherits EventArgs
        Public Sub New(ByVal percentageCompleted As Integer)
            Me.PercentageCompleted = percentageCompleted
        End Sub
        Public ReadOnly Property PercentageCompleted As Integer
    End Class

    Public Class ExportCompleteArg
        Inherits EventArgs
        Public Enum CompleteType
            Completed
            Canceled
            Exception
        End Enum
        Public Sub New(ByVal completedType As CompleteType, ByVal [error] As Exception)
            Me.CompletedType = completedType
            Me.Error = [error]
        End Sub
        Public ReadOnly Property CompletedType As CompleteType
        Public ReadOnly Property [Error] As Exception
    End Class

    Public Class ImportCompleteArg
        Inherits EventArgs
        Public Enum CompleteType
            Completed
            Canceled
            Exception
        End Enum
        Public Sub New(ByVal completedType As CompleteType, ByVal lastError As Exception)
            Me.CompletedType = completedType
            Me.LastError = lastError
        End Sub
        Public ReadOnly Property CompletedType As CompleteType
        Public ReadOnly Property LastError As Exception
    End Class

    Public Class MySqlBackup
        Implements IDisposable

        Public Event ExportProgressChanged(ByVal sender As Object, ByVal e As ExportProgressArg)
        Public Event ExportCompleted(ByVal sender As Object, ByVal e As ExportCompleteArg)
        Public Event ImportProgressChanged(ByVal sender As Object, ByVal e As ImportProgressArg)
        Public Event ImportCompleted(ByVal sender As Object, ByVal e As ImportCompleteArg)

        Public Property Connection As MySqlConnection
        Public ReadOnly Property ExportInfo As New ExportInformations

        Private _cancelExport As Boolean = False
        Private _cancelImport As Boolean = False

        Public Sub Export()
            _cancelExport = False
            If ExportInfo.AsynchronousMode Then
                Dim t As New Thread(AddressOf RunExport)
                t.IsBackground = True
                t.Start()
            Else
                RunExport()
            End If
        End Sub

        Public Sub CancelExport()
            _cancelExport = True
        End Sub

        ''' <summary>
        ''' The flag is set but nothing here ever reads it, since this stub runs no import. In
        ''' MySqlBackup.NET the call stops an import in progress.
        ''' </summary>
        Public Sub CancelImport()
            _cancelImport = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _cancelExport = True
            _cancelImport = True
        End Sub

        Private Sub OpenConnection()
            If Connection.State <> ConnectionState.Open Then Connection.Open()
        End Sub

        Private Sub RunExport()
            Dim result As ExportCompleteArg.CompleteType = ExportCompleteArg.CompleteType.Completed
            Dim err As Exception = Nothing
            Try
                OpenConnection()
                If Not WriteDump() Then result = ExportCompleteArg.CompleteType.Canceled
            Catch ex As Exception
                result = ExportCompleteArg.CompleteType.Exception
                err = ex
            End Try
            If result <> ExportCompleteArg.CompleteType.Completed AndAlso File.Exists(ExportInfo.FileName) Then
                Try
                    File.Delete(ExportInfo.FileName)
                Catch
                End Try
            End If
            RaiseEvent ExportCompleted(Me, New ExportCompleteArg(result, err))
        End Sub

        ' Writes the dump; False when it was canceled.
        Private Function WriteDump() As Boolean
            Dim tables As New List(Of String)
            ' Only base tables are dumped, so views, stored routines, triggers and events never
            ' reach the file. MySqlBackup.NET's default export writes them as well.
            Using cmd As New MySqlCommand("SHOW FULL TABLES WHERE Table_type = 'BASE TABLE'", Connection)
                Using rd As MySqlDataReader = cmd.ExecuteReader()
                    While rd.Read()
                        tables.Add(rd.GetString(0))
                    End While
                End Using
            End Using

            Dim counts As New List(Of Long)
            Dim totalRows As Long = 0
            For Each t As String In tables
                Using cmd As New MySqlCommand("SELECT COUNT(*) FROM " & QuoteName(t), Connection)
                    Dim n As Long = Convert.ToInt64(cmd.ExecuteScalar())
                    counts.Add(n)
                    totalRows += n
                End Using
            Next
            ' Every table counts as one step besides its rows, so empty tables move the progress too.
            Dim totalSteps As Long = totalRows + tables.Count
            Dim doneSteps As Long = 0
            Dim lastPercent As Integer = -1

            Using w As New StreamWriter(ExportInfo.FileName, False, New UTF8Encoding(False))
                w.NewLine = vbLf
                w.WriteLine("-- SQL dump of database `" & Connection.Database & "`, " & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture))
                w.WriteLine("SET NAMES utf8mb4;")
                w.WriteLine("SET FOREIGN_KEY_CHECKS=0;")
                w.WriteLine("SET SQL_MODE='NO_AUTO_VALUE_ON_ZERO';")

                For i As Integer = 0 To tables.Count - 1
                    Dim t As String = tables(i)
                    w.WriteLine()
                    w.WriteLine("DROP TABLE IF EXISTS " & QuoteName(t) & ";")
                    Using cmd As New MySqlCommand("SHOW CREATE TABLE " & QuoteName(t), Connection)
                        Using rd As MySqlDataReader = cmd.ExecuteReader()
                            rd.Read()
                            w.WriteLine(rd.GetString(1) & ";")
                        End Using
                    End Using

                    Using cmd As New MySqlCommand("SELECT * FROM " & QuoteName(t), Connection)
                        Using rd As MySqlDataReader = cmd.ExecuteReader()
                            Dim cols As New List(Of String)
                            For c As Integer = 0 To rd.FieldCount - 1
                                cols.Add(QuoteName(rd.GetName(c)))
                            Next
                            Dim head As String = "INSERT INTO " & QuoteName(t) & " (" & String.Join(",", cols) & ") VALUES "
                            Dim sb As New StringBuilder
                            Dim values(rd.FieldCount - 1) As Object
                            While rd.Read()
                                If _cancelExport Then Return False
                                rd.GetValues(values)
                                ' Dates are read as they are stored, so zero dates stay zero.
                                For c As Integer = 0 To rd.FieldCount - 1
                                    If rd.GetFieldType(c) Is GetType(DateTime) AndAlso Not rd.IsDBNull(c) Then values(c) = rd.GetMySqlDateTime(c)
                                Next
                                Dim row As String = "(" & String.Join(",", values.Select(Function(v) SqlValue(v))) & ")"
                                If sb.Length > 0 AndAlso sb.Length + row.Length + 2 > ExportInfo.MaxSqlLength Then
                                    w.WriteLine(sb.Append(";").ToString())
                                    sb.Clear()
                                End If
                                sb.Append(If(sb.Length = 0, head, ",")).Append(row)
                                doneSteps += 1
                                ReportExport(doneSteps, totalSteps, lastPercent)
                            End While
                            If sb.Length > 0 Then w.WriteLine(sb.Append(";").ToString())
                        End Using
                    End Using
                    doneSteps += 1
                    ReportExport(doneSteps, totalSteps, lastPercent)
                Next

                w.WriteLine()
                w.WriteLine("SET FOREIGN_KEY_CHECKS=1;")
            End Using
            If lastPercent < 100 Then RaiseEvent ExportProgressChanged(Me, New ExportProgressArg(100))
            Return Not _cancelExport
        End Function

        Private Sub ReportExport(ByVal done As Long, ByVal total As Long, ByRef lastPercent As Integer)
            Dim p As Integer = CInt(done * 100 \ Math.Max(total, 1))
            If p = lastPercent Then Return
            lastPercent = p
            RaiseEvent ExportProgressChanged(Me, New ExportProgressArg(p))
        End Sub

        Private Shared Function QuoteName(ByVal name As String) As String
            Return "`" & name.Replace("`", "``") & "`"
        End Function

        ' A value as an SQL literal.
        Private Shared Function SqlValue(ByVal v As Object) As String
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return "NULL"
            If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
            If TypeOf v Is Byte() Then
                Dim b As Byte() = CType(v, Byte())
                If b.Length = 0 Then Return "''"
                Return "0x" & BitConverter.ToString(b).Replace("-", "")
            End If
            If TypeOf v Is DateTime Then Return "'" & CDate(v).ToString("yyyy-MM-dd HH:mm:ss.ffffff", CultureInfo.InvariantCulture) & "'"
            If TypeOf v Is Global.MySql.Data.Types.MySqlDateTime Then
                Dim d As Global.MySql.Data.Types.MySqlDateTime = CType(v, Global.MySql.Data.Types.MySqlDateTime)
                Return String.Format(CultureInfo.InvariantCulture, "'{0:0000}-{1:00}-{2:00} {3:00}:{4:00}:{5:00}.{6:000000}'", d.Year, d.Month, d.Day, d.Hour, d.Minute, d.Second, d.Microsecond)
            End If
            If TypeOf v Is TimeSpan Then
                Dim s As TimeSpan = CType(v, TimeSpan)
                Return String.Format(CultureInfo.InvariantCulture, "'{0}{1}:{2:00}:{3:00}.{4:000000}'", If(s.Ticks < 0, "-", ""), Math.Abs(CLng(Math.Truncate(s.TotalHours))), Math.Abs(s.Minutes), Math.Abs(s.Seconds), Math.Abs(s.Ticks Mod TimeSpan.TicksPerSecond) \ 10)
            End If
            If TypeOf v Is Single Then Return CSng(v).ToString("R", CultureInfo.InvariantCulture)
            If TypeOf v Is Double Then Return CDbl(v).ToString("R", CultureInfo.InvariantCulture)
            If TypeOf v Is Decimal OrElse TypeOf v Is Byte OrElse TypeOf v Is SByte OrElse TypeOf v Is Short OrElse TypeOf v Is UShort OrElse
               TypeOf v Is Integer OrElse TypeOf v Is UInteger OrElse TypeOf v Is Long OrElse TypeOf v Is ULong Then
                Return Convert.ToString(v, CultureInfo.InvariantCulture)
            End If
            Return "'" & EscapeString(Convert.ToString(v, CultureInfo.InvariantCulture)) & "'"
        End Function

        Private Shared Function EscapeString(ByVal s As String) As String
            Dim sb As New StringBuilder(s.Length + 8)
            For Each ch As Char In s
                Select Case ch
                    Case "\"c : sb.Append("\\")
                    Case "'"c : sb.Append("\'")
                    Case """"c : sb.Append("\""")
                    Case ChrW(0) : sb.Append("\0")
                    Case ChrW(10) : sb.Append("\n")
                    Case ChrW(13) : sb.Append("\r")
                    Case ChrW(26) : sb.Append("\Z")
                    Case Else : sb.Append(ch)
                End Select
            Next
            Return sb.ToString()
        End Function

    End Class

End Namespace
