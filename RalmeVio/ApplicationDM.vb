Imports System.IO


''' <summary>
''' Every field is Shared, so each setter changes the value for all callers, and an instance carries
''' no state.
''' </summary>
Public Class ApplicationDm : Implements IDisposable

    Private Shared oDiagFile As StreamWriter
    Private Shared oErrFile As StreamWriter
    ''' <summary>
    ''' The diagnostic file name defaults to "ERRORLOG", and the error file name stays empty until
    ''' setErrFile is called.
    ''' </summary>
    Private Shared cDiagFile As String = "ERRORLOG"
    Private Shared cErrFile As String = ""
    ''' <summary>
    ''' These fields are Public, so code can also assign them directly without the setters.
    ''' </summary>
    Public Shared cPrinterName As String = ""
    Public Shared cPrinterpage As String = ""


#Region " Initialization & Exit "

    Public Sub New()
    End Sub

#End Region


#Region "IDisposable"
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Dispose(disposing As Boolean) executes in two distinct scenarios.
        ' If disposing equals true, the method has been called directly
        ' or indirectly by a user's code. Managed and unmanaged resources
        ' can be disposed.
        ' If disposing equals false, the method has been called by the
        ' runtime from inside the finalizer and you should not reference
        ' other objects. Only unmanaged resources can be disposed.
    End Sub
#End Region

    Public Shared Sub setDiagFile(ByVal cFile As String)
        cDiagFile = cFile
    End Sub

    Public Shared Sub setErrFile(ByVal cFile As String)
        cErrFile = cFile
    End Sub

    Public Shared Sub setPrinterName(ByVal cPrinter As String)
        cPrinterName = cPrinter
    End Sub

    Public Shared Sub setPrinterPage(ByVal cPaper As String)
        cPrinterpage = cPaper
    End Sub

End Class
