Namespace WSPrefeitura

    ''' <summary>
    ''' SOAP client of the city hall's NFS-e web service; its address is the "WSPrefeitura" setting.
    ''' </summary>
    <System.Web.Services.WebServiceBindingAttribute(Name:="NFSePresconInformaticaSoap", [Namespace]:="http://tempuri.org/")>
    Partial Public Class NFSePresconInformatica
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        Public Sub New()
            MyBase.New()
            ' Read from the program's .config file itself: once the SOAP client has loaded System.Web's
            ' configuration, Mono's ConfigurationManager.AppSettings no longer sees it in a test host.
            Me.Url = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None).AppSettings.Settings("WSPrefeitura").Value
        End Sub

        <SoapDocumentMethod("http://tempuri.org/getToken", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/")>
        Public Function getToken(ByVal user As String, ByVal password As String) As String
            Return CType(Me.Invoke("getToken", New Object() {user, password})(0), String)
        End Function

        <SoapDocumentMethod("http://tempuri.org/getActivity", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/")>
        Public Function getActivity(ByVal token As String) As String
            Return CType(Me.Invoke("getActivity", New Object() {token})(0), String)
        End Function

        <SoapDocumentMethod("http://tempuri.org/getNextInvoice", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/")>
        Public Function getNextInvoice(ByVal token As String) As String
            Return CType(Me.Invoke("getNextInvoice", New Object() {token})(0), String)
        End Function

        <SoapDocumentMethod("http://tempuri.org/setInvoice", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/")>
        Public Function setInvoice(ByVal json As String, ByVal token As String) As String
            Return CType(Me.Invoke("setInvoice", New Object() {json, token})(0), String)
        End Function

    End Class

End Namespace
