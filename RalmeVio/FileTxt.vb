' Loads a whole text file into the single string TextLines, one line per Chr(10), and writes it
' back out. A line containing the CS_FILENOTE marker is taken out of the text on reading and kept
' in FileNote with IsNote set. SaveFile writes that note back as the first line, so the note
' always moves to the top. FilePath and FileName are set once by the constructor and joined by
' plain concatenation in both ReadFile and SaveFile.
Imports System.IO

Public Class FileTxt
    Implements IDisposable

    ' --- Properties ------------------------------------------------------------------------------------------------------------------------------
    Public FileName As String
    Public FilePath As String
    Public IsLoaded As Boolean
    Public IsNew As Boolean
    Public TextLines As String
    Public IsNote As Boolean = False
    Public FileNote As String = ""

    '---------------------------------------------------------------------------------------------------------------------------------------------
    '   Object of class FileTXT is used for reading and saving a text file. The text is kept in TextLines, an optional note line
    '   is kept in FileNote.
    '---------------------------------------------------------------------------------------------------------------------------------------------

    Public Sub New(sFilePath As String, sFileName As String)
        '----------------------------------------------------------------------------------------------------------------------------------------
        ' Method used for creating object by path and name.
        '----------------------------------------------------------------------------------------------------------------------------------------
        IsLoaded = False
        IsNew = False
        FileName = sFileName
        ' FilePath is stored as returned by Main.CheckFolderPath, since every file access
        ' concatenates it directly with FileName.
        FilePath = Main.CheckFolderPath(sFilePath)
    End Sub '---------------------------------------------------------------------------------------------------------------------------------------------

    Public Function ReadFile() As Boolean
        '----------------------------------------------------------------------------------------------------------------------------------------
        ' Method used for open and load file into Lines. 
        '----------------------------------------------------------------------------------------------------------------------------------------
        Dim TextReader As StreamReader = Nothing
        Dim sLine As String
        ' The note is reset before the file is opened, so a failed read still leaves IsNote False
        ' and FileNote empty.
        IsNote = False
        FileNote = ""

        Try
            TextReader = New StreamReader(FilePath + FileName)
            ' TextLines is cleared only after the file opens; if opening fails, the previous text
            ' remains.
            TextLines = ""
            While TextReader.Peek() >= 0
                sLine = TextReader.ReadLine()
                If Not sLine Is Nothing Then
                    If sLine.Length = 0 Then
                        ' An empty line still adds a Chr(10), so blank lines keep their place:
                        ' 'a', '', 'b' is stored as a, Chr(10), Chr(10), b, Chr(10).
                        TextLines = TextLines + Chr(10)
                    ElseIf sLine.IndexOf(CS_FILENOTE) > -1 Then
                        ' Only the text after the first marker is kept and the part of the line
                        ' before it is dropped. With several marker lines, the last one wins.
                        FileNote = sLine.Substring(sLine.IndexOf(CS_FILENOTE) + CS_FILENOTE.Length)
                        IsNote = True
                    Else
                        TextLines = TextLines + sLine + Chr(10)
                    End If
                End If
            End While
            TextReader.Close()
        Catch ex As Exception
            ' A read error is shown and ReadFile returns False. IsLoaded is not changed.
            MsgBox(CS_NOTFOUND + FilePath + FileName, vbCritical, CS_SYSTEMERROR)
            If TextReader IsNot Nothing Then TextReader.Close()
            Return False
        End Try

        If TextReader IsNot Nothing Then TextReader.Close()
        Return True
    End Function '------------------------------------------------------------------------------------------------------------------------------------

    Public Function SaveFile() As Boolean
        '----------------------------------------------------------------------------------------------------------------------------------------
        ' Method used for saving Lines into file. 
        '----------------------------------------------------------------------------------------------------------------------------------------
        Dim TextWriter As StreamWriter = Nothing

        Try
            ' The old file must be deleted first. If DeleteFile returns False, nothing is written
            ' and SaveFile returns False without a message.
            If DeleteFile(FilePath + FileName) Then
                TextWriter = New StreamWriter(FilePath + FileName)
                If IsNote Then TextWriter.WriteLine(CS_FILENOTE + FileNote.Trim())
                ' The loop runs from 0 through GetLinesCount(TextLines) inclusive, writing each
                ' line that GetLine returns.
                For nLine As Integer = 0 To GetLinesCount(TextLines) Step 1
                    TextWriter.WriteLine(GetLine(TextLines, nLine))
                Next
                TextWriter.Close()
            Else
                Return False
            End If
        Catch ex As Exception
            ' Write errors show the same not-found message as read errors.
            MsgBox(CS_NOTFOUND + FilePath + FileName, vbCritical, CS_SYSTEMERROR)
            If TextWriter IsNot Nothing Then TextWriter.Close()
            Return False
        End Try
        If TextWriter IsNot Nothing Then TextWriter.Close()
        Return True
    End Function '----------------------------------------------------------------------------------------------------------------------------------------
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub '-----------------------------------------------------------------------------------------------------------------

    Protected Overridable Sub Dispose(disposing As Boolean)
    End Sub '-----------------------------------------------------------------------------------------------------------------
End Class
