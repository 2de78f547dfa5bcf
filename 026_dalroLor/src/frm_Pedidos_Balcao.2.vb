' Declares the state and the construction and teardown of a Windows Forms form. Its fields hold
' ADODB recordsets, a DataSet with a BindingSource, a ToolTip, settings flags and values with
' their starting defaults, and repository and service objects. All of these are built by field
' initializers, which run before the constructor body, so they already exist when
' InitializeComponent runs. Dispose then releases the designer's components container before
' handing off to the base form.
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Repositorio


Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

#Region " Campos privados "

    ''' <summary>
    ''' Each New initializer here runs once per form instance, so every opened form gets its own
    ''' recordsets, tax object and repositories rather than shared ones.
    ''' </summary>
    Private _funcoesGenericasEnderecoEntrega As New FuncoesGenericasEnderecoEntrega
    Private ImpostoDoPedido As New Impostos
    Private TbOrcamentos As New ADODB.Recordset
    Private TbOrcamentosItens As New ADODB.Recordset
    Private TbOrcamentos_Total As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset
    Private toolTipParaLabel As New ToolTip
    Private Ds_Contas_AReceber As New DataSet
    Private Bs_Contas_AReceber As New BindingSource
    Private _percentualReducaoSt As Decimal = 0D
    ''' <summary>
    ''' Percentages and amounts such as this one are kept as strings, so any arithmetic on them has
    ''' to convert them first.
    ''' </summary>
    Private Pr_Maximo_Desconto_Promocao As String = "0"
    Private Vl_Desconto_Itens As String = ""
    Private Ds_Especie_NFE As String = ""
    Private Ds_Marca_NFE As String = ""
    Private Cod_Tabela_Preco_Validar As String = ""
    Private Pr_Indice_Forma_Pagamento As String = ""
    Private Nr_Metodo_Calculo_Indice_Forma_Pagamento As String = ""
    Private Cod_Frete_Padrao As String = ""
    Private Cod_Almoxarifado_Padrao As String = ""
    Private X_Regra_OBS_Gerar_NF As Boolean = False
    Private X_Gerar_Saldo_Integral As Boolean = False
    Private X_Obrigatorio_Informar_Tipo_Pedido As Boolean = False
    Private Cod_Tipo_Pedido_Padrao As String = ""
    Private X_Preco_Venda_Custo_Medio As Boolean = False
    Private X_Solicita_Bloqueio_Pendencia_Financeira As Boolean = False
    ''' <summary>
    ''' Public, unlike most fields here, so code outside the form can read or set it directly.
    ''' </summary>
    Public Cd_Usuario_Autorizou_Pendencia_Financeira As String = String.Empty
    Private X_Bloquear_Lcto_Dias_Venda_Vencido As Boolean = False
    Private Cd_Transportador_Redespacho As String = String.Empty
    Private Ds_Almoxarifado_Padrao As String = ""
    ''' <summary>
    ''' This flag and the next two flags declared as True start out enabled; every other Boolean
    ''' flag in this list starts False.
    ''' </summary>
    Private X_Exportar_Cod_Pedido_OBS_NF As Boolean = True
    Private Pr_Maximo_Desconto_Usuario As String = ""
    Private Nr_Dias_Verificar_Ultima_Venda As Long = 0
    Private X_Obrigatorio_Informar_Numero_Ordem_Entrega As Boolean = False
    Private Cod_Tipo_Documento_Tipo_Pedido As Long = 0
    Private X_Permite_Cancelar_Pedido As Boolean = True
    Private X_Permitir_Usuario_Almoxarifado As Boolean = True
    Private X_Permite_Copiar As Boolean = False
    Private X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    Private X_Exibir_Pendecia_Financeira As Boolean = False
    Private X_Permitir_Faturar_OP_Pendente As Boolean = False
    Private X_Zerar_Desconto_FrPagto As Boolean = False
    Private X_Faturamento_Rapido As Boolean = False
    Private Cod_Tipo_Documento As String = "5"
    Private X_Deduzir_Desconto_Financeiro As Boolean = False
    Private X_Gerar_Parcelas_Impressao As Boolean = False
    Private X_Obrigatorio_Informar_Transportador As Boolean = False
    ''' <summary>
    ''' Declared with upper bound 0, so each of these four arrays starts with exactly one element,
    ''' at index 0.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String
    Private Vetor_Dados_Atual_Itens(0) As String
    Private Vetor_Dados_Anterior_Itens(0) As String
    Public Cod_CME As String = String.Empty
    Private X_Exibir_Adiantamento_Cliente As Boolean = False
    Private Al_PIS As String = "0"
    Private Al_COFINS As String = "0"
    Private Aliquota_INSS As String = "0"
    Private Aliquota_IRRF As String = "0"
    Private Aliquota_CSLL As String = "0"
    Private X_Permitir_Desconto_Condicao_Especial_Superior_Usuario As Boolean = False
    Public X_Retornou_Pesquisa_Produto As Boolean = False
    Private tipoNf As Int32 = 0
    Private validarFiliaisCarteiraPagamento As Boolean = False
    Private EmpresaUtilizaControleLote As Boolean = False
    Private ClienteAtivo As Boolean = True
    Private CamposCalculoInterno As New CamposCalculoValorUnitarioSt
    Private RecalcularParcelas As Boolean = False
    Private UsaControleLote As Boolean = False
    Private LotesIndisponiveis As New List(Of Produto)
    Private X_Atualiza_Vl_Venda_Altera_Forma_Pagamento As Boolean = False
    Private X_Atualiza_Vl_Venda_Altera_Carteira As Boolean = False
    Private _codigoItemEnderecoEntrega As Integer = 0
    Private Possui_Condicao_Especial As Boolean = False
    Private controlarLiberacaoDesconto As Boolean = False
    Private PercentualImpostoSeletivo As Decimal = 0D
    Private PercentualCompraGovernamental As Decimal = 0D
    Private AlmoxarifadoRepositorio As New Materiais.AlmoxarifadoRepositorio
    Private Repositorio As New Mivorio.Empresarial.DBO.RepositorioBase
    ''' <summary>
    ''' ReadOnly, so this field and the next keep the instances created here for the form's whole
    ''' lifetime.
    ''' </summary>
    Private ReadOnly _materialRepositorio As New Materiais.MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    ''' <summary>
    ''' The empresa and filial codes are read once, when the instance is created, and the lote
    ''' service is built with the context resolved from the IoC kernel.
    ''' </summary>
    Private ReadOnly _loteServico As New Estoque.LoteServico(Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of BancoContexto)(), RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Fcp.[Enum].OrigemLancamento.PedidoVenda)

#End Region

    ''' <summary>
    ''' InitializeComponent runs only after all the field initializers above have run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from finalization, so the managed components
            ' container is left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Being inside Finally, the base form is still disposed even if components.Dispose
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
