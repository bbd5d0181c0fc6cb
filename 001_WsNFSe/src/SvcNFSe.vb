' Exposes two SOAP web methods that take arrays of suppliers or quotations and forward each item
' separately to a new WsSintese.Sintese instance as an XML string. Each item passes through a
' private Gravar method, which calls SerializarXml and then the matching Sintese method.
Imports System.ComponentModel
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols

<System.Web.Services.WebService(Namespace:="http://tempuri.org/")>  _
<System.Web.Services.WebServiceBinding(ConformsTo:=WsiProfiles.BasicProfile1_1)>  _
<ToolboxItem(False)>  _
Public Class SvcNFSe
    Inherits System.Web.Services.WebService

    <WebMethod(Description:="Envia os dados dos fornecedores para gravação na base de dados do Smart.")>  _
    Public Function EnvioFornecedores(ByVal Fornecedores As Fornecedor()) As String
        Dim fornecedor As Fornecedor

        ' A Nothing array throws here. Each call's result is discarded, and the fixed reply comes
        ' back only if no call throws, so a failure on the third item leaves the first two already
        ' sent.
        For Each fornecedor In Fornecedores
            GravarFornecedor(fornecedor)
        Next fornecedor

        Return "Enviado"
    End Function

    <WebMethod(Description:="Envia as cotações dos fornecedores para gravação na base de dados do Smart.")>  _
    Public Function EnvioCotacoes(ByVal Cotacoes As Cotacao()) As String
        Dim cotacao As Cotacao

        For Each cotacao In Cotacoes
            GravarCotacao(cotacao)
        Next cotacao

        Return "Enviado"
    End Function

    Private Function GravarFornecedor(ByVal objFornecedor As Fornecedor) As String

        Return New WsSintese.Sintese().EnvioFornecedores(SerializarXml(objFornecedor))
    End Function

    Private Function GravarCotacao(ByVal objCotacao As Cotacao) As String

        Return New WsSintese.Sintese().EnvioCotacoes(SerializarXml(objCotacao))
    End Function

    Private Function SerializarXml(ByVal objeto As Object) As String
        ' StringWriter reports UTF-16 as its encoding, so the XML declaration names utf-16.
        Dim escritor As New System.IO.StringWriter()
        ' The serializer is built from the runtime type, so the root element is named Fornecedor
        ' or Cotacao.
        Dim serializador As New System.Xml.Serialization.XmlSerializer(objeto.GetType())
        serializador.Serialize(escritor, objeto)
        Return escritor.ToString()
    End Function

End Class
