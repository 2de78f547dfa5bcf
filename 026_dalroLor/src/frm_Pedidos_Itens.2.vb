' Holds the form-level state of an order-items form, along with its construction and disposal.
' That state covers ADO recordsets, configuration flags, discount and tax settings kept as strings
' or decimals, and repositories for materials and storerooms, all created with each form instance.
' The constructor builds the designer controls, and Dispose releases those components before
' handing off to the base Form.
Imports VelmeZa
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Pedidos.Promocao
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Materiais

Partial Public Class frm_Pedidos_Itens
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Dim TbOrcamentosItens As New ADODB.Recordset
    Dim TbOrcamentos_Total As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset

    Dim toolTipParaLabel As New ToolTip
    Dim Cod_Almoxarifado_Padrao As String = ""
    Dim Ds_Almoxarifado_Padrao As String = ""
    Dim X_Permitir_Usuario_Almoxarifado As Boolean = True
    Dim X_Permitir_Valor_Zerado As Boolean = False
    ''' <summary>
    ''' Discount ceilings are stored as text starting at "0", so any numeric use must convert them
    ''' first.
    ''' </summary>
    Dim Pr_Maximo_Desconto_FrPagto_Produto_Promocao As String = "0"
    Dim Pr_Maximo_Desconto_Promocao As String = "0"
    Dim X_Finalizacao As Boolean = False
    Dim X_Cod_Identificacao_OBS As Boolean = False
    Dim Pr_Maximo_Desconto_Usuario As String = ""
    Dim X_UtilizaComando As Boolean = False
    Dim X_UtilizaModelo As Boolean = False
    Dim Cod_Tabela_Preco_Validar As String = ""
    Dim Pr_Indice_Forma_Pagamento As String = ""
    Dim Nr_Metodo_Calculo_Indice_Forma_Pagamento As String = ""
    Dim Cod_Tipo_Documento_Tipo_Pedido As Long = 0
    Dim Al_PIS As String = "0"
    Dim Al_COFINS As String = "0"
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    Dim Cod_Vendedor_Indicador As String = ""
    Dim X_Gerar_Observacao_Regra_Automatico As Boolean = False
    Dim X_Obrigatorio_Informar_Data_Entrega_Itens As Boolean = False
    Dim X_Permitir_Desconto_Condicao_Especial_Superior_Usuario As Boolean = False
    ''' <summary>
    ''' Minimum width, height and square-metre values are public text fields defaulting to "0", so
    ''' code holding a reference to the form can set or read them.
    ''' </summary>
    Public Nr_Largura_Minima_Produto As String = "0"
    Public Nr_Altura_Minima_Produto As String = "0"
    Public Nr_Metro_Quadrado_Minimo_Produto As String = "0"
    Dim X_Editou As Boolean = False
    ''' <summary>
    ''' In Visual Basic an upper bound of 0 gives each array one element, not an empty array.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    Dim X_Verifica_Configuracao As Boolean = False
    Public X_Retornou_Pesquisa_Produto As Boolean = False
    Dim NrQuantidadeAtual As String = "0"

    Dim LotesIndisponiveis As New List(Of Produto)

    Dim validaEstoque As Boolean = True

    Private CamposCalculoInterno As New CamposCalculoValorUnitarioSt
    Dim _possuiCondicaoEspecial As Boolean = False

    ''' <summary>
    ''' The material repository is built from RepositorioBaseEmpresarial.ObterInstancia when the
    ''' form is constructed, while the storeroom repository takes no argument.
    ''' </summary>
    Private _materialRepositorio As MaterialRepositorio = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    Private _almoxarifadoRepositorio As AlmoxarifadoRepositorio = New AlmoxarifadoRepositorio

    ''' <summary>
    ''' Starts at -1, which lies outside any zero-based list index range.
    ''' </summary>
    Public indexMaterialAjusteManualImportadoArquivo As Integer = -1

    Dim controlarLiberacaoDesconto As Boolean = False

    Private exibirTextoEstoque As Boolean = False

    Private PercentualImpostoSeletivo As Decimal = Decimal.Zero
    Private PercentualCompraGovernamental As Decimal = Decimal.Zero

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws;
        ' when disposing is False, only the base call happens.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
