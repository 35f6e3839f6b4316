Namespace MDToolbox

    Partial Public Class rx
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

    End Class

End Namespace
