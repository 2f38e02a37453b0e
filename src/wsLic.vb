Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsLic

    ''' <summary>Client of the licence web service (wsLicencia.php), as the project's web reference makes it.</summary>
    <WebServiceBinding(Name:="wsLic2Binding", [Namespace]:="urn:wsLic2")>
    Public Class wsLic2
        Inherits SoapHttpClientProtocol

        <SoapRpcMethod("urn:wsLic2#getLicencia", RequestNamespace:="urn:wsLic2", ResponseNamespace:="urn:wsLic2")>
        Public Function getLicencia(ByVal dato As String) As RespLicencia
            ' Invoke returns the response's values in order, and element 0 is the return value,
            ' cast to RespLicencia; a SOAP fault from the server surfaces here as a SoapException.
            Return CType(Me.Invoke("getLicencia", New Object() {dato})(0), RespLicencia)
        End Function
    End Class

    <SoapType([Namespace]:="urn:wsLic2")>
    Public Class RespLicencia
        Public Licencia As String
        ''' <summary>
        ''' Kept as text; nothing here parses it as a date.
        ''' </summary>
        Public Fecha As String
    End Class
End Namespace
