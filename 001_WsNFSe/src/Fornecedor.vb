''' <summary>
''' Serializable data classes describe a supplier with nested address and phone arrays.
''' SvcNFSe.EnvioFornecedores receives them and serializes each Fornecedor to XML, one element per
''' public field.
''' </summary>
<System.Serializable()>  _
Public Class Fornecedor
    Public Tp_Movimento As String
    Public Dt_Gravacao As String
    Public Cd_Comprador As String
    Public Nr_CNPJ_Fornecedor As String
    Public Nm_Razao_Social As String
    Public Nm_Fantasia As String
    Public Nr_Inscricao_Estadual As String
    Public Nr_Inscricao_Municipal As String
    Public Ds_Website As String
    Public Ds_Email As String
    ''' <summary>
    ''' A supplier may carry several addresses and phones; a Nothing array is omitted from the XML.
    ''' </summary>
    Public Enderecos_Fornecedor() As Endereco_Fornecedor
    Public Telefones_Fornecedor() As Telefone_Fornecedor

End Class

<System.Serializable()>  _
Public Class Endereco_Fornecedor
    Public Tp_Logradouro As String
    Public Nm_Logradouro As String
    Public Ds_Complemento_Logradouro As String
    Public Nm_Bairro As String
    Public Nm_Cidade As String
    Public Id_Unidade_Federativa As String
    Public Nr_Cep As String

End Class

<System.Serializable()>  _
Public Class Telefone_Fornecedor
    Public Tp_Telefone As String
    Public Nr_Telefone As String
    Public Nr_Ramal As String

End Class
