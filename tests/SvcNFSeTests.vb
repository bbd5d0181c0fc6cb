Imports Xunit

' These tests read what the Smart connector writes to standard output, so no test may run beside them.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class SvcNFSeTests
    Private ReadOnly servico As New WsNFSe.SvcNFSe()

    ' Checks that the call answers "Enviado" and returns the lines that reached Smart meanwhile.
    Private Function LinhasEnviadasAoSmart(ByVal chamada As Func(Of String)) As String()
        Dim saida As New System.IO.StringWriter()
        ' The previous writer is kept so the Finally can restore it even when the call or the
        ' assertion throws; otherwise later tests would write into this buffer.
        Dim anterior As System.IO.TextWriter = Console.Out
        Console.SetOut(saida)
        Try
            Assert.Equal("Enviado", chamada())
        Finally
            Console.SetOut(anterior)
        End Try
        ' Each connector invoke writes one line with the XML's line breaks already flattened, so
        ' there is one line per call; RemoveEmptyEntries drops the empty piece after the last
        ' newline.
        Return saida.ToString().Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    <Fact>
    Public Sub EnvioFornecedoresPassaCadaFornecedorAoSmart()
        Dim linhas As String() = LinhasEnviadasAoSmart(Function() servico.EnvioFornecedores({
            New WsNFSe.Fornecedor With {.Nr_CNPJ_Fornecedor = "00123456000191"},
            New WsNFSe.Fornecedor With {.Nr_CNPJ_Fornecedor = "00987654000100"}}))

        ' Two fornecedores give two lines, so Smart is called once per item, in array order.
        Assert.Equal(2, linhas.Length)
        Assert.Contains("operacao=importar_fornecedor", linhas(0))
        Assert.Contains("<Nr_CNPJ_Fornecedor>00123456000191</Nr_CNPJ_Fornecedor>", linhas(0))
        Assert.Contains("operacao=importar_fornecedor", linhas(1))
        Assert.Contains("<Nr_CNPJ_Fornecedor>00987654000100</Nr_CNPJ_Fornecedor>", linhas(1))
    End Sub

    <Fact>
    Public Sub EnvioCotacoesPassaACotacaoAoSmart()
        Dim cotacao As New WsNFSe.Cotacao With {
            .Cd_Cotacao = "C1",
            .Fornecedores_Cotacao = {New WsNFSe.Fornecedor_Cotacao With {.Cd_Fornecedor = "F1"}},
            .Produtos_Cotacao = {New WsNFSe.Produto_Cotacao With {.Cd_Produto = "P1"}}}

        ' Assert.Single requires exactly one call for one cotação, so its fornecedores and
        ' produtos must travel inside the same XML.
        Dim linha As String = Assert.Single(LinhasEnviadasAoSmart(Function() servico.EnvioCotacoes({cotacao})))

        Assert.Contains("operacao=importar_cotacao", linha)
        Assert.Contains("<Cd_Cotacao>C1</Cd_Cotacao>", linha)
        Assert.Contains("<Cd_Fornecedor>F1</Cd_Fornecedor>", linha)
        Assert.Contains("<Cd_Produto>P1</Cd_Produto>", linha)
    End Sub

    <Fact>
    Public Sub EnvioFornecedoresSemListaFalha()
        ' A Nothing list is expected to throw rather than return a reply.
        Assert.Throws(Of NullReferenceException)(Function() servico.EnvioFornecedores(Nothing))
    End Sub

End Class
