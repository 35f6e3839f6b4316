Imports System.IO

''' <summary>
''' Class DbfFixer is used to repair corrupted DBF file.
''' </summary>
Public Class DbfFixer
    Implements IDisposable

    Private File As FileStream
    Private WriteError As Boolean

    ''' <summary>
    ''' Function FixTable fix number of row in the DBF file
    ''' </summary>
    ''' <param name="TableName">Name of corrupted DBF table (file of the DBF table must be closed)</param>
    ''' <param name="TablePath">Path to the DBF file</param>
    ''' <returns>Boolean value</returns>
    Public Function FixTable(TableName As String, TablePath As String) As Boolean
        Dim nFileLength As Integer
        Dim nNumOfRowReal As Integer
        Dim nNumOfRowInHeader As Integer
        Dim nHeaderLen As Integer
        Dim nOneRowLen As Integer

        Dim sFilePath As String = TablePath + TableName + ".DBF"
        If Not IO.File.Exists(sFilePath) Then
            Main.mse("File not found: " + sFilePath)
            Return False
        End If

        ' FileShare.ReadWrite lets the stream open while another handle has the file. The caller
        ' must still have closed the table.
        File = New FileStream(sFilePath, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite)
        Try
        nFileLength = File.Seek(0, SeekOrigin.End) 'finding out the length of file

        ' Header fields are little-endian: the row count is at offset 4 (4 bytes), the header
        ' length at 8 and the row length at 10 (2 bytes each).
        File.Seek(4, SeekOrigin.Begin) ' Move to the value of the number of row in the DBF header
        nNumOfRowInHeader = Read4() ' Read the number of row the DBF file
        nHeaderLen = Read2() ' Read length of header
        nOneRowLen = Read2() ' Read length one row
        ' Gives the rows the file body can hold. Integer division drops the remainder:
        ' (1001 - 200) \ 80 gives 10, so the trailing bytes of a partial row do not count
        ' as a row.
        nNumOfRowReal = (nFileLength - nHeaderLen) \ nOneRowLen

        ' If the DBF file is corrupted
        If nFileLength > 0 AndAlso nNumOfRowInHeader > 0 AndAlso nNumOfRowInHeader <> nNumOfRowReal Then
            ' Set the correct value of number of row
            File.Seek(4, SeekOrigin.Begin)
            ' Only the count is rewritten, and only when the header already claims at least one
            ' row. A zero count is left as it is.
            Write4(nNumOfRowReal)
        End If

        Finally
            File.Close()
        End Try
        ' Returns True whenever the file exists, whether or not the count was changed.
        Return True
    End Function '--------------------------------------------------------------------------------------------------------------

    Private Function Write1(nValue As Byte) As Boolean
        Try
            File.WriteByte(nValue)
        Catch
            WriteError = True
            Return False
        End Try

        Return True
    End Function '-----------------------------------------------------------------------------------------------------------

    Private Function Write2(nValue As Short) As Boolean
        Try
            File.WriteByte(CType((nValue And 255), Byte))
            File.WriteByte(CType((nValue >> 8), Byte))
        Catch
            WriteError = True
            Return False
        End Try

        Return True
    End Function '-----------------------------------------------------------------------------------------------------------

    Private Function Write4(nValue As Integer) As Boolean
        Try
            File.WriteByte(CType((nValue And &HFF), Byte))
            File.WriteByte(CType((nValue And &HFF00) >> 8, Byte))
            File.WriteByte(CType((nValue And &HFF0000) >> 16, Byte))
            File.WriteByte(CType((nValue And &HFF000000) >> 24, Byte))
        Catch
            WriteError = True
            Return False
        End Try

        Return True
    End Function '-----------------------------------------------------------------------------------------------------------

    Private Function Read4() As Integer
        Dim nResult As Integer
        Dim nByte1 As Integer
        Dim nByte2 As Integer
        Dim nByte3 As Integer
        Dim nByte4 As Integer

        nResult = 0
        Try
            nByte1 = File.ReadByte
            nByte2 = File.ReadByte
            nByte3 = File.ReadByte
            nByte4 = File.ReadByte
            ' Little-endian: bytes 10 00 00 00 give 16. At end of file ReadByte returns -1, which
            ' is added in rather than raising.
            nResult = nByte1 + (nByte2 << 8) + (nByte3 << 16) + (nByte4 << 24)
        Catch
            WriteError = True
            Return -1
        End Try

        Return nResult
    End Function '------------------------------------------------------------------------------------------------------------

    Private Function Read2() As Integer
        Dim nResult As Integer
        Dim nByte1 As Integer
        Dim nByte2 As Integer

        nResult = 0
        Try
            nByte1 = File.ReadByte
            nByte2 = File.ReadByte
            nResult = nByte1 + (nByte2 << 8)
        Catch
            WriteError = True
            Return -1
        End Try

        Return nResult
    End Function '------------------------------------------------------------------------------------------------------------

    ''' <summary>
    ''' Only drops the reference; FixTable closes the stream itself.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub '-----------------------------------------------------------------------------------------------------------------

    Protected Overridable Sub Dispose(disposing As Boolean)
        If disposing Then
            File = Nothing
        End If
    End Sub '-----------------------------------------------------------------------------------------------------------------
End Class
