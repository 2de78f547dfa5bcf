''' <summary>
''' Plain settings record with public fields and no behaviour. Strings default to empty, the integer
''' options to 0 and the Ultilizar switches to False, so a new instance yields no Nothing until a
''' caller assigns one. Nothing here validates the fields or ties one field to another.
''' </summary>
Public Class Configuracao_Importar_Lancamentos

    Public Formulario As String = ""
    Public OpcaoImportar As Integer = 0
    Public Entidade As String = ""
    Public ImportarParcialmente As Integer = 0

    Public TipoDocumento As String = ""
    Public Carteira As String = ""
    Public FormaPagamento As String = ""
    Public Transportador As String = ""
    Public TransportadorRedespacho As String = ""
    Public Vendedor As String = ""
    Public UltilizarVendedorLancamentoOrigem As Boolean = False
    Public VendedorIndicador As String = ""
    Public Frete As String = ""
    Public Moeda As String = ""
    Public NaturezaProdutos As String = ""
    Public UltilizarNaturezaProduto As Boolean = False
    Public NaturezaServicos As String = ""
    Public UltilizarNaturezaServicos As Boolean = False
    Public Lote As String = ""
    Public Obra As String = ""
    Public Observacoes As String = ""
End Class
