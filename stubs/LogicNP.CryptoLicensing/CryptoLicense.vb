' Stand-in for the CryptoLicensing licence validator (CryptoLicense, LicenseStatus), which no
' registry serves. Written from RalmeVio's callers (Main.bm, FrLicGetSerial, FrPurchase, FrAbout).
' It always refuses: no code, key, setting or date is ever valid. A code that was saved loads with
' an "invalid" status, so the loop in Main.bm that saves a code when none is found (status 4) ends.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Namespace LogicNP.CryptoLicensing

    Public Enum LicenseStatus
        Valid = 0
    End Enum

    Public Class CryptoLicense
        Implements IDisposable

        ' Status of a licence code that was looked for and not found.
        Private Const StatusNotFound As Integer = 4
        ' Status of any code at all: none is valid.
        Private Const StatusInvalid As Integer = 1

        Private _code As String = Nothing
        Private _url As String = ""

        Public Sub New()
        End Sub

        ' The validation key is taken and not used: nothing here can make a code valid.
        Public Sub New(ByVal validationKey As String)
        End Sub

        Private Shared ReadOnly Property StorePath() As String
            Get
                Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "CryptoLicensing", "license.txt")
            End Get
        End Property

        Public Property LicenseCode() As String
            Get
                Return If(_code, "")
            End Get
            Set(ByVal value As String)
                _code = value
            End Set
        End Property

        Public Property LicenseServiceURL() As String
            Get
                Return _url
            End Get
            Set(ByVal value As String)
                _url = value
            End Set
        End Property

        Public ReadOnly Property Status() As LicenseStatus
            Get
                If _code Is Nothing Then Return CType(StatusNotFound, LicenseStatus)
                Return CType(StatusInvalid, LicenseStatus)
            End Get
        End Property

        ' Reads the saved code, if any. Never True: a loaded code is not valid.
        Public Function Load() As Boolean
            If File.Exists(StorePath) Then
                _code = File.ReadAllText(StorePath)
            Else
                _code = Nothing
            End If
            Return False
        End Function

        Public Sub Save()
            Directory.CreateDirectory(Path.GetDirectoryName(StorePath))
            File.WriteAllText(StorePath, LicenseCode)
        End Sub

        ' Deletes the saved code; True when there was one.
        Public Function Remove() As Boolean
            _code = Nothing
            If Not File.Exists(StorePath) Then Return False
            File.Delete(StorePath)
            Return True
        End Function

        Public Function Deactivate() As String
            Return "No valid license is installed, so there is nothing to deactivate."
        End Function

        Public Function GetStatusException(ByVal status As LicenseStatus) As Exception
            Return New Exception("The license code is not valid (status " & CInt(status).ToString() & ").")
        End Function

        Public Function IsEvaluationLicense() As Boolean
            Return False
        End Function

        Public Function IsEvaluationExpired() As Boolean
            Return True
        End Function

        Public ReadOnly Property RemainingUsageDays() As Integer
            Get
                Return 0
            End Get
        End Property

        ' No licence is valid, so none has an expiry date ahead.
        Public ReadOnly Property DateExpires() As Date
            Get
                Return Date.MinValue
            End Get
        End Property

        ' A code for this machine: a hash of its name, user and system, as Base64.
        Public Function GetLocalMachineCodeAsString() As String
            Dim info As String = Environment.MachineName & "|" & Environment.UserName & "|" & Environment.OSVersion.ToString() & "|" & Environment.ProcessorCount.ToString()
            Using sha As SHA1 = SHA1.Create()
                Return Convert.ToBase64String(sha.ComputeHash(Encoding.UTF8.GetBytes(info)))
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

End Namespace
