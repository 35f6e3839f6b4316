' Holds the lines of an INI-style file as an ordered list of OneParam name/value pairs, loaded
' from and saved back to disk. LoadINI parses each "name = value" line and appends it to the list,
' SetValue changes or appends entries in memory, and SaveINI rewrites the whole file from the
' list. The file reader and writer are class fields, so each save opens the writer in
' CreateIniFile and releases it in CloseIniFile. A OneParam with an empty Param stands for a blank
' line.
Imports System.IO

Public Class FileIni
    Inherits System.Collections.CollectionBase

#Region " CollectionBase "
    ''' <summary>
    ''' Private overload used by the loader to append a pair that is already built.
    ''' </summary>
    Private Sub Add(ByVal oOneParam As OneParam)
        List.Add(oOneParam)
    End Sub

    ''' <summary>
    ''' Adds a pair with an empty Param, which WriteIniFile writes out as a blank line.
    ''' </summary>
    Public Sub AddLineEmpty()
        List.Add(New OneParam())
    End Sub

    Public Sub Add(ByVal sParam As String, ByVal sValue As String)
        List.Add(New OneParam(sParam, sValue))
    End Sub

    Public Default Property Item(ByVal Index As Integer) As OneParam
        Get
            Return CType(List(Index), OneParam)
        End Get
        Set(ByVal Value As OneParam)
            List(Index) = Value
        End Set
    End Property

    Private FileReader As StreamReader      ' For reading INI file
    Private FileWriter As StreamWriter      ' For writing INI file

#End Region ' **********************************************************************************************************

    Public Sub New()
    End Sub '------------------------------------------------------------------------------------------------------------------------------------------------

    ''' <summary>
    ''' Loading appends to whatever the list already holds; nothing is cleared first, so loading
    ''' twice duplicates entries.
    ''' </summary>
    Public Function LoadINI(ByVal sFileFullName As String) As Boolean
        ' ----- Check Input Parameters -----------------------------------------------------------------------------------------------------------------------
        If Not IsFileExist(sFileFullName) Then Return False

        ' ----- Start Loading --------------------------------------------------------------------------------------------------------------------------------
        If Not LoadFileToArrayList(sFileFullName) Then Return False


        ' ----- All Done Sucessfully -------------------------------------------------------------------------------------------------------------------------
        LoadINI = True
    End Function '------------------------------------------------------------------------------------------------------------------------------------------

    ''' <summary>
    ''' The old file is deleted before the new one is created, so a failure after the delete leaves
    ''' no file. Write errors are shown and make the save return False.
    ''' </summary>
    Public Function SaveINI(sFileFullName As String) As Boolean
        ' ----- Save File ------------------------------------------------------------------------------------------------------------------------------------
        If Not DeleteIniFile(sFileFullName) Then Return False
        If Not CreateIniFile(sFileFullName) Then Return False
        If Not WriteIniFile() Then Return False
        If Not CloseIniFile() Then Return False

        ' ----- Finish ---------------------------------------------------------------------------------------------------------------------------------------
        SaveINI = True
    End Function '------------------------------------------------------------------------------------------------------------------------------------------

#Region " PRIVATE CONTENT "
    Private Function LoadFileToArrayList(sFileFullName As String) As Boolean
        FileReader = Nothing
        Try
            FileReader = New StreamReader(sFileFullName)
            Dim sLine, sParam, sValue As String
            While FileReader.Peek() >= 0
                sLine = FileReader.ReadLine().Trim()
                If sLine.Length > 0 Then
                    ' IndexOf > 0 needs at least one character before the first '=', so lines
                    ' without '=' or starting with it are skipped, as are blank lines. Example: '
                    ' port = 3306=a ' gives Param 'PORT' and Value '3306=a', since only the first
                    ' '=' splits.
                    If sLine.IndexOf("=") > 0 Then
                        sParam = sLine.Substring(0, sLine.IndexOf("=")).ToUpper().Trim()
                        sValue = sLine.Substring(sLine.IndexOf("=") + 1).Trim()
                        Add(New OneParam(sParam, sValue))
                    End If
                End If
            End While
            FileReader.Close()
            FileReader = Nothing
        Catch ex As Exception
            If FileReader IsNot Nothing Then FileReader.Close()
            FileReader = Nothing
            ' Pairs added before the read error stay in the list, and the caller only sees False.
            Return False
        End Try

        Return True
    End Function  '------------------------------------------------------------------------------------------------------------------------------------------

    ' ----- File Manipulation Functions ----------------------------------------------------------------------------------------------------------
    Private Function DeleteIniFile(sFileFullName As String) As Boolean
        ' A missing file counts as deleted; only a failed delete stops the save.
        If File.Exists(sFileFullName) Then
            Try : File.Delete(sFileFullName) : Catch : Return False : End Try
        End If

        Return True
    End Function  '-----------------------------------------------------------------------------------------------------------------------------------

    Private Function CreateIniFile(FileFullName As String) As Boolean
        FileWriter = Nothing
        Try
            ' False opens the file for overwriting rather than appending, though DeleteIniFile has
            ' already removed it.
            FileWriter = New StreamWriter(FileFullName, False)
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function  '-----------------------------------------------------------------------------------------------------------------------------------

    Private Function WriteIniFile() As Boolean
        Try
            If Me.Count > 0 Then
                For i As Integer = 0 To Count - 1 Step 1
                    If Not Me.Item(i).Param = "" Then
                        ' Pairs are written as 'NAME = value', which the loader reads back to the
                        ' same name and value because it trims around the '='.
                        FileWriter.WriteLine(Me.Item(i).Param + " = " + Me.Item(i).Value)
                    Else
                        FileWriter.WriteLine()
                    End If
                Next
            End If

            ' A blank line always ends the file, even when the list is empty; the loader ignores
            ' it.
            FileWriter.WriteLine("")
        Catch ex As Exception
            Main.mse(ex.ToString())
            ' The writer is closed here so the file handle is not left open when SaveINI stops on
            ' this False.
            CloseIniFile()
            Return False
        End Try

        Return True
    End Function  '-----------------------------------------------------------------------------------------------------------------------------------

    Private Function CloseIniFile() As Boolean
        If FileWriter IsNot Nothing Then
            Try
                FileWriter.Close()
            Catch ex As Exception
                FileWriter = Nothing
                Return False
            End Try
        End If

        FileWriter = Nothing

        Return True
    End Function  '-----------------------------------------------------------------------------------------------------------------------------------
#End Region ' *********************************************************************************************************************************

#Region " PUBLIC CONTENT "
    Public Sub SetValue(sParam As String, sValue As String)
        Dim bFind As Boolean = False

        ' Every entry whose Param matches is updated, not just the first. The match is
        ' case-sensitive and loaded names are upper case, so a name in another case appends a new
        ' entry instead.
        For i As Integer = 0 To Count - 1 Step 1
            If Me.Item(i).Param = sParam Then
                Me.Item(i).Value = sValue
                bFind = True
            End If
        Next

        If Not bFind Then Add(sParam, sValue)
    End Sub '---------------------------------------------------------------------------------------------------------------------------------------------

#End Region ' *********************************************************************************************************************************

End Class

''' <summary>
''' One line of the INI list. Both fields default to empty, so a parameterless instance is a blank
''' line.
''' </summary>
Public Class OneParam
    Public Param As String = ""
    Public Value As String = ""

    Public Sub New()
    End Sub '------------------------------------------------------------------------------------------

    Public Sub New(sParam As String, sValue As String)
        Param = sParam
        Value = sValue
    End Sub '------------------------------------------------------------------------------------------
End Class
