Imports Xunit

Public Class SinteseTests
    ''' <summary>
    ''' xUnit builds a new class instance for every fact, so each test gets its own service.
    ''' </summary>
    Private ReadOnly servico As New WsSintese.Sintese()

    <Fact>
    Public Sub EnvioFornecedoresImportaFornecedor()
        ' The expected reply is assembled from the operation name the service passes to Smart and
        ' the root element of the XML, so it fails if the method uses another operation or alters
        ' the root.
        Assert.Equal("importar_fornecedor: XML <Fornecedores> recebido pelo Smart.", servico.EnvioFornecedores("<Fornecedores><Fornecedor/></Fornecedores>"))
    End Sub

    <Fact>
    Public Sub EnvioCotacoesImportaCotacao()
        ' A self-closing root is enough, since the reply only names the document element.
        Assert.Equal("importar_cotacao: XML <Cotacoes> recebido pelo Smart.", servico.EnvioCotacoes("<Cotacoes/>"))
    End Sub

    <Fact>
    Public Sub EnvioOrdemCompraImportaOrdemCompra()
        Assert.Equal("importar_ordem_compra: XML <OrdemCompra> recebido pelo Smart.", servico.EnvioOrdemCompra("<OrdemCompra/>"))
    End Sub

    <Fact>
    Public Sub CancelarOrdemCompraCancelaOrdemCompra()
        Assert.Equal("cancelar_ordem_compra: XML <Cancelamento> recebido pelo Smart.", servico.CancelarOrdemCompra("<Cancelamento/>"))
    End Sub

End Class
