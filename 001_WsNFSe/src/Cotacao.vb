''' <summary>
''' Serializable data classes describe a quotation: Cotacao holds codes and dates as strings, plus
''' arrays of Fornecedor_Cotacao and Produto_Cotacao, and each product nests delivery schedules and
''' offers. SvcNFSe.EnvioCotacoes receives these objects. SerializarXml then writes each Cotacao
''' through XmlSerializer, one element per public field in declaration order.
''' </summary>
<System.Serializable()>  _
Public Class Cotacao
    Public Tp_Movimento As String
    Public Dt_Gravacao As String
    Public Cd_Cotacao As String
    Public Cd_Requisicao As String
    Public Cd_Setor As String
    Public Cd_Comprador As String
    Public Cd_Condicao_Pagamento As String
    Public Tp_Frete As String
    ''' <summary>
    ''' Dates are plain strings, so no format is checked here, and nothing checks that the start
    ''' date comes before the end date; the text is forwarded as received.
    ''' </summary>
    Public Dt_Inicio_Cotacao As String
    Public Dt_Fim_Cotacao As String
    Public Dt_Validade_Preco As String
    Public Dt_Cadastro As String
    Public Dt_Cancelamento As String
    Public Ds_Cotacao As String
    Public Nm_Usuario As String
    Public Ds_Observacao As String
    ''' <summary>
    ''' A Nothing array is left out of the serialized XML, while an empty array still produces an
    ''' empty wrapper element.
    ''' </summary>
    Public Fornecedores_Cotacao() As Fornecedor_Cotacao
    Public Produtos_Cotacao() As Produto_Cotacao

End Class

<System.Serializable()>  _
Public Class Fornecedor_Cotacao
    Public Cd_Fornecedor As String
    Public Cd_Condicao_Pagamento_Fornecedor As String
    Public Tp_Frete_Fornecedor As String
    Public Qt_Prz_Minimo_Entrega As Long
    Public Qt_Interv_Minimo_Entrega As Long
    Public Vl_Minimo_Pedido As Decimal
    Public Ds_Observacao_Fornecedor As String

End Class

<System.Serializable()>  _
Public Class Produto_Cotacao
    Public Cd_Produto As String
    Public Cd_Unidade_Compra As String
    Public Qt_Produto_Total As Long
    Public Programacoes_Entrega() As Programacao_Entrega
    Public Ofertas_Produto_Cotacao() As Oferta_Produto_Cotacao

End Class

<System.Serializable()>  _
Public Class Programacao_Entrega
    Public Dt_Programacao_Entrega As String
    Public Qt_Produto_Entrega As Long

End Class

<System.Serializable()>  _
Public Class Oferta_Produto_Cotacao
    Public Cd_Fornecedor_Oferta As String
    Public Cd_Produto_Marca As String
    Public Cd_Marca As String
    Public Cd_Cond_Pagto_Contr_Fornecedor As String
    Public Tp_Frete_Contrato_Fornecedor As String
    ''' <summary>
    ''' Long and Decimal fields are value types, so an unset quantity or price still serializes as 0
    ''' instead of being omitted.
    ''' </summary>
    Public Qt_Embalagem As Long
    Public Vl_Preco_Produto As Decimal
    Public Pc_IPI_Produto As Decimal
    Public Sn_Selecao_Oferta As String
    Public Ds_Justificativa_Compra As String

End Class
