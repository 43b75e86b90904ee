Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml

Namespace inforouter
    ''' <summary>
    ''' Client of the document server's SOAP web service (srv.asmx). The caller sets Url. Each call
    ''' returns the server's response element, whose success attribute tells how it went.
    ''' </summary>
    <WebServiceBinding(Name:="srvSoap", Namespace:=srv.ServiceNamespace)>
    <SoapDocumentService(Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
    Public Class srv
        Inherits SoapHttpClientProtocol

        Public Const ServiceNamespace As String = "urn:inforouter"

        <SoapDocumentMethod>
        Public Function AuthenticateUser(userName As String, password As String) As XmlElement
            Return Invoke("AuthenticateUser", New Object() {userName, password})(0)
        End Function

        <SoapDocumentMethod>
        Public Function GetDomains(authenticationTicket As String) As XmlElement
            Return Invoke("GetDomains", New Object() {authenticationTicket})(0)
        End Function

        <SoapDocumentMethod>
        Public Function GetAccessList(authenticationTicket As String, path As String) As XmlElement
            Return Invoke("GetAccessList", New Object() {authenticationTicket, path})(0)
        End Function

        <SoapDocumentMethod>
        Public Function GetFolders(authenticationTicket As String, path As String, option1 As Boolean, option2 As Boolean, option3 As Boolean, option4 As Boolean) As XmlElement
            Return Invoke("GetFolders", New Object() {authenticationTicket, path, option1, option2, option3, option4})(0)
        End Function

        <SoapDocumentMethod>
        Public Function GetFolder(authenticationTicket As String, path As String, option1 As Boolean, option2 As Boolean, option3 As Boolean, option4 As Boolean) As XmlElement
            Return Invoke("GetFolder", New Object() {authenticationTicket, path, option1, option2, option3, option4})(0)
        End Function

        <SoapDocumentMethod>
        Public Function CreateFolder(authenticationTicket As String, path As String) As XmlElement
            Return Invoke("CreateFolder", New Object() {authenticationTicket, path})(0)
        End Function

        <SoapDocumentMethod>
        Public Function GetPropertySetDefinitions1(authenticationTicket As String, libraryName As String, option1 As Boolean, option2 As Boolean, option3 As Boolean) As XmlElement
            Return Invoke("GetPropertySetDefinitions1", New Object() {authenticationTicket, libraryName, option1, option2, option3})(0)
        End Function

        <SoapDocumentMethod>
        Public Function GetPropertySetDefinition(authenticationTicket As String, propertySetName As String) As XmlElement
            Return Invoke("GetPropertySetDefinition", New Object() {authenticationTicket, propertySetName})(0)
        End Function

        <SoapDocumentMethod>
        Public Function AddPropertySetRow(authenticationTicket As String, path As String, xmlPropertySets As String) As XmlElement
            Return Invoke("AddPropertySetRow", New Object() {authenticationTicket, path, xmlPropertySets})(0)
        End Function

        <SoapDocumentMethod>
        Public Function DeleteDocument(authenticationTicket As String, path As String) As XmlElement
            Return Invoke("DeleteDocument", New Object() {authenticationTicket, path})(0)
        End Function

        <SoapDocumentMethod>
        Public Function UploadDocument(authenticationTicket As String, path As String, fileContent As Byte()) As XmlElement
            Return Invoke("UploadDocument", New Object() {authenticationTicket, path, fileContent})(0)
        End Function

        <SoapDocumentMethod>
        Public Function CreateUploadHandler(authenticationTicket As String, chunkSize As Integer) As XmlElement
            Return Invoke("CreateUploadHandler", New Object() {authenticationTicket, chunkSize})(0)
        End Function

        <SoapDocumentMethod>
        Public Function UploadFileChunk(authenticationTicket As String, uploadHandler As String, chunk As Byte(), chunkHexCrc As String, lastChunk As Boolean) As XmlElement
            Return Invoke("UploadFileChunk", New Object() {authenticationTicket, uploadHandler, chunk, chunkHexCrc, lastChunk})(0)
        End Function

        <SoapDocumentMethod>
        Public Function UploadDocumentWithHandler(authenticationTicket As String, path As String, uploadHandler As String) As XmlElement
            Return Invoke("UploadDocumentWithHandler", New Object() {authenticationTicket, path, uploadHandler})(0)
        End Function
    End Class
End Namespace
