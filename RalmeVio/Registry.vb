' Reads and writes string values in the Windows registry and reports the registered owner and
' organization of the Windows installation. GetRegString reads HKCU and GetRegHKLMString reads
' HKLM; both open the key read-only, give an empty string when the key or value is missing, and
' show a message for a missing key unless told not to. SetRegString tries HKLM with full control
' first and otherwise creates the key under HKCU, returning True only for the HKLM write. The
' owner and company lookups try Key1, then Key2, and return "?" if neither opens.
Option Explicit On
Imports Microsoft.Win32
Imports System.Security.AccessControl
Public Class Registry
    Implements IDisposable
    ''' <summary>
    ''' Key2 is tried only when this key cannot be opened at all.
    ''' </summary>
    Private Key1 As String = "SoftWare\Microsoft\Windows NT\CurrentVersion"
    Private Key2 As String = "SoftWare\Microsoft\Windows\CurrentVersion"
    Private ValueRegOrg As String = "RegisteredOrganization"
    Private ValueRegOwner As String = "RegisteredOwner"

    Public Function GetRegHKLMString(ByVal sKey As String, ByVal sNameValue As String) As String
        Return GetRegHKLMString(sKey, sNameValue, True)
    End Function
    Public Function GetRegString(ByVal sKey As String, ByVal sNameValue As String) As String
        Return GetRegString(sKey, sNameValue, True)
    End Function
    Public Function GetRegString(ByVal sKey As String, ByVal sNameValue As String, ByVal IsShowMsg As Boolean) As String
        Dim oRegKey As RegistryKey    'ComputerName
        Dim ret As String
        ret = ""
        oRegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sKey)
        If oRegKey IsNot Nothing Then
            ' CStr turns a missing value into an empty string and converts non-string values to
            ' text.
            ret = CStr(oRegKey.GetValue(sNameValue))
            oRegKey.Close()
        Else
            If IsShowMsg Then ms("Cannot find key: " & sKey, "Read Registry Info")
        End If
        Return ret
    End Function
    Public Function GetRegHKLMString(ByVal sKey As String, ByVal sNameValue As String, ByVal IsShowMsg As Boolean) As String
        Dim oRegKey As RegistryKey    'ComputerName
        Dim ret As String
        ret = ""
        oRegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(sKey)
        If oRegKey IsNot Nothing Then
            ret = CStr(oRegKey.GetValue(sNameValue))
            oRegKey.Close()
        Else
            If IsShowMsg Then ms("Cannot find HKLM key: " & sKey, "Read Registry Info")
        End If
        Return ret
    End Function
    Public Function SetRegString(ByVal sKey As String, ByVal sNameValue As String, ByVal sValue As String) As Boolean
        Dim oRegKey As RegistryKey    'ComputerName
        oRegKey = Nothing
        Try
            ' Any exception here, such as a refusal of full control over HKLM, is treated as not
            ' found and leads to the HKCU path.
            oRegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(sKey, RegistryKeyPermissionCheck.ReadWriteSubTree, RegistryRights.FullControl)
        Catch ex As Exception
            oRegKey = Nothing
        End Try
        Try
            If oRegKey IsNot Nothing Then
                oRegKey.SetValue(sNameValue, sValue)
            Else
                ' CreateSubKey also opens an existing key; the value is still written, but False
                ' tells the caller it went to HKCU, not HKLM.
                oRegKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(sKey, RegistryKeyPermissionCheck.ReadWriteSubTree)
                oRegKey.SetValue(sNameValue, sValue)
                Return False
            End If
        Catch ex As Exception
            Return False
        Finally
            ' Runs on every exit, including the early Return False, so any opened key is closed.
            If oRegKey IsNot Nothing Then oRegKey.Close()
        End Try
        Return True
    End Function

    Public Function GetWindowsRegisteredCompany() As String
        Dim oRegKey As RegistryKey    'ComputerName
        Dim ret As String
        ret = "?"
        ' A Key1 that opens but lacks the value gives an empty string rather than falling back to
        ' Key2.
        oRegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(Key1)
        If oRegKey Is Nothing Then
            oRegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(Key2)
            If oRegKey IsNot Nothing Then
                ret = CStr(oRegKey.GetValue(ValueRegOrg))
            End If
        Else
            ret = CStr(oRegKey.GetValue(ValueRegOrg))
        End If
        If oRegKey IsNot Nothing Then oRegKey.Close()
        Return ret
    End Function

    Public Function GetWindowsRegisteredOwner() As String
        Dim oRegKey As RegistryKey    'ComputerName
        Dim ret As String
        ret = "?"
        oRegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(Key1)
        If oRegKey Is Nothing Then
            oRegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(Key2)
            If oRegKey IsNot Nothing Then
                ret = CStr(oRegKey.GetValue(ValueRegOwner))
            End If
        Else
            ret = CStr(oRegKey.GetValue(ValueRegOwner))
        End If
        If oRegKey IsNot Nothing Then oRegKey.Close()
        Return ret
    End Function

#Region "IDisposable Support"
    ''' <summary>
    ''' No registry key is held in a field, so disposing has nothing to release.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
    End Sub
#End Region

End Class
