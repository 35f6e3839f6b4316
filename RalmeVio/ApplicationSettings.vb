''' <summary>
''' Reads key=value lines from a configuration file into the inherited dictionary and returns them
''' by key. Keys are upper-cased and trimmed when stored and when looked up, so lookups ignore case
''' and surrounding spaces. LoadFromFile must run before getValue can find anything. For an absent
''' key, getValue either writes a default entry for a few known keys into the ini file through
''' FileIni, or reports an error code and returns an empty string.
''' </summary>
Class ApplicationSettings : Inherits System.Collections.DictionaryBase
    ''' <summary>
    ''' Holds the path only while LoadFromFile runs; it is cleared before the function returns.
    ''' </summary>
    Private cIniFile As String
    
    Friend Function LoadFromFile(ByVal File As String) As Boolean
        cIniFile = File
        Dim bKeyChanged As Boolean
        ' When the file is missing, the error is reported and the about dialog is shown, and no
        ' keys are loaded.
        If Not FileExist(File) Then
            ShowError("Configuration file: " & File & " not found!" & vbCr & vbCr & "Please contact " & C_Med & " support team.", False)
            Dim f As New FrAbout
            f.ShowDialog()
            f.Dispose()
            Return False
        End If
        Try
            Using readerFile As New System.IO.StreamReader(File)
            Dim cLine As String
            Do
                cLine = readerFile.ReadLine
                If Not cLine Is Nothing Then
                    cLine = cLine.Trim
                    ' InStr is 1-based, so for "BACKUPPATH=C:\a=b" i is 11, the key is BACKUPPATH
                    ' and the value is "C:\a=b"; lines without "=", blank ones included, are
                    ' skipped.
                    Dim i As Integer = InStr(cLine, "=")
                    If i > 0 Then
                        Dim cKey As String = Left(cLine, i - 1).Trim.ToUpper
                        Dim cVal As String = Mid(cLine, i + 1).Trim

                        ' A repeated key makes Dictionary.Add throw, which the Catch turns into a
                        ' False result; keys added before it remain.
                        AddKeyValue(cKey, cVal)
                    End If
                End If
            Loop Until cLine Is Nothing
            readerFile.Close()
            End Using
            bKeyChanged = True
        Catch ex As Exception
            bKeyChanged = False
            ShowError(ex.ToString & vbCr & vbCr & GetStack)
        End Try
        cIniFile = ""
        Return bKeyChanged
    End Function

    Friend Function getValue(ByVal cKey As String) As String
        Try
            cKey = cKey.Trim.ToUpper
            ' The underlying Hashtable yields Nothing for an absent key rather than throwing,
            ' which the check below relies on.
            Dim Val As String = CStr(MyBase.Dictionary.Item(cKey))
            If Val Is Nothing Then
                Select Case cKey.Trim.ToUpper
                    Case "DEFPRINT", "PAGPRINT"
                        Dim f As New FileIni
                        f.LoadINI(Main.IniFilePath & IniFile)
                        f.SetValue("DEFPRINT", "")
                        f.SetValue("PAGPRINT", "")
                        f.SaveINI(Main.IniFilePath & Main.IniFile)
                    Case "REPDISP"
                        Dim f As New FileIni
                        f.LoadINI(Main.IniFilePath & IniFile)
                        f.SetValue("REPDISP", "0,0,0,0")
                        f.SaveINI(Main.IniFilePath & Main.IniFile)
                    Case "BACKUPPATH"
                        Dim f As New FileIni
                        f.LoadINI(Main.IniFilePath & IniFile)
                        f.SetValue("BACKUPPATH", Main.ExePath & "Backup\")
                        f.SaveINI(Main.IniFilePath & Main.IniFile)
                    Case "LICENSESTORAGEMODE"
                        Dim f As New FileIni
                        f.LoadINI(Main.IniFilePath & IniFile)
                        f.SetValue("LICENSESTORAGEMODE", "1")
                        f.SaveINI(Main.IniFilePath & Main.IniFile)
                    Case Else
                        ' Ne trouvee pas dans ini
                        MSE("Er561:" & cKey)
                        Return ""
                End Select
            End If
            Return Val
        Catch ex As Exception
            Return ""
        End Try

    End Function

    Private Sub AddKeyValue(ByVal sKey As String, ByVal sVal As String)
        sKey = sKey.ToUpper.Trim
        sVal = sVal.Trim
        MyBase.Dictionary.Add(sKey, sVal)
    End Sub
End Class
