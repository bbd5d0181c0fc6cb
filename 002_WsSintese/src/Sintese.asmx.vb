Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ComponentModel

''' <summary>
''' Each of the four web methods below passes its XML argument unchanged to the same COM component
''' and returns that component's Mensagem value; they differ only in the operacao name they send.
''' </summary>
<WebService(Namespace:="http://webservice.example/")> _
<WebServiceBinding(ConformsTo:=WsiProfiles.BasicProfile1_1)> _
<ToolboxItem(False)> _
Public Class Sintese
    Inherits System.Web.Services.WebService

    <WebMethod(Description:="Envia os dados dos fornecedores para gravação na base de dados do Smart.")> _
    Public Function EnvioFornecedores(ByVal xmlFornecedor As String) As String

        Dim retorno As String = String.Empty
        ' Because this is declared As Object, add, invoke and get are bound late and resolved only
        ' at run time, so a missing member or a wrong argument shows up as a run-time exception
        ' rather than a compile error.
        Dim smart_connector As Object
        ' A new COM instance is created from its ProgID on every call, so requests share no
        ' component state; if the ProgID is not registered on the server, CreateObject throws and
        ' the caller receives a SOAP fault.
        smart_connector = CreateObject("smart11.ucom_invoke_function")
        ' Arguments are given as name and value pairs before invoke; operacao carries the action
        ' name and xml carries the caller's document.
        smart_connector.add("operacao", "importar_fornecedor")
        smart_connector.add("xml", xmlFornecedor)
        smart_connector.invoke("uof_sintese", "fature.pbd")
        ' The result is read only after invoke, and Mensagem is returned as it stands; the empty
        ' string set above is always overwritten here.
        retorno = smart_connector.get("Mensagem")

        Return retorno

    End Function

    <WebMethod(Description:="Envia as cotações dos fornecedores para gravação na base de dados do Smart.")> _
    Public Function EnvioCotacoes(ByVal xmlCotacao As String) As String

        Dim retorno As String = String.Empty
        Dim smart_connector As Object
        smart_connector = CreateObject("smart11.ucom_invoke_function")
        smart_connector.add("operacao", "importar_cotacao")
        smart_connector.add("xml", xmlCotacao)
        smart_connector.invoke("uof_sintese", "fature.pbd")
        retorno = smart_connector.get("Mensagem")

        Return retorno

    End Function

    <WebMethod(Description:="Envia as ordens de compra para gravação na base de dados do Smart.")> _
    Public Function EnvioOrdemCompra(ByVal xmlCotacao As String) As String

        Dim retorno As String = String.Empty
        Dim smart_connector As Object
        smart_connector = CreateObject("smart11.ucom_invoke_function")
        smart_connector.add("operacao", "importar_ordem_compra")
        smart_connector.add("xml", xmlCotacao)
        smart_connector.invoke("uof_sintese", "fature.pbd")
        retorno = smart_connector.get("Mensagem")

        Return retorno

    End Function


    <WebMethod(Description:="Cancela a ordem de compra gravada na base de dados do Smart.")> _
    Public Function CancelarOrdemCompra(ByVal xmlCotacao As String) As String

        Dim retorno As String = String.Empty
        Dim smart_connector As Object
        smart_connector = CreateObject("smart11.ucom_invoke_function")
        ' Cancellation follows the same sequence; only the operacao value differs, and the XML is
        ' passed through without checks.
        smart_connector.add("operacao", "cancelar_ordem_compra")
        smart_connector.add("xml", xmlCotacao)
        smart_connector.invoke("uof_sintese", "fature.pbd")
        retorno = smart_connector.get("Mensagem")

        Return retorno

    End Function

End Class
