' Declares a Windows Forms form with its designer-managed parts: the component container and its
' disposal, the WithEvents controls and grid columns, and private state for services, data lists,
' data sets with binding sources, and option flags. Field initializers run when an instance is
' built, before the constructor body calls InitializeComponent. Dispose releases the component
' container first and then hands off to the base form.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Entities.Importacoes
Imports Mivorio.Empresarial.Entities.Importacoes.NFCe
Imports Mivorio.Empresarial.Negocios.Importacoes.NFCe
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Utilitarios
Imports System.Threading
Imports Mivorio.Empresarial.Negocios.Integracoes.Zen
Imports Mivorio.Empresarial.BD.Tabelas.Compras
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Request

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Importar_NFCe
    Inherits System.Windows.Forms.Form

    'Formulário substituiu o Dispose para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes MyBase.Dispose run even when disposing the component container
        ' throws, so the form's own handle is still released.
        Try
            ' When disposing is False the call comes from finalization and managed components are
            ' left alone; components stays Nothing when no component was ever added to it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods declared with Handles receive these controls' events, and assigning
    ''' a new control to a field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents btn_Importar_Produtos As Button
    Friend WithEvents txt_SubGrupo As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents btn_SubGrupo As Button
    Friend WithEvents lbl_SubGrupo As Label
    Friend WithEvents txt_Tipo_Item As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btn_Tipo_Item As Button
    Friend WithEvents lbl_Tipo_Item As Label
    Friend WithEvents lbl_OBSSped As Label
    Friend WithEvents btn_OBSSped As Button
    Friend WithEvents Label38 As Label
    Friend WithEvents txt_OBSSped As TextBox
    Friend WithEvents lblVendedor As Label
    Friend WithEvents btnVendedor As Button
    Friend WithEvents Label18 As Label
    Friend WithEvents txtVendedor As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents cmbStatusNotaCompra As ComboBox
    Friend WithEvents txt_Data_Entrada As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents cmbDataEntrada As ComboBox
    Friend WithEvents lblTabelaContabil As Label
    Friend WithEvents btnTabelaContabil As Button
    Friend WithEvents labTabelaContabil As Label
    Friend WithEvents txtTabelaContabil As TextBox
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btn_Todos As ToolStripButton
    Friend WithEvents btn_Nenhum As ToolStripButton
    ''' <summary>
    ''' X_IMPORTAR is the only check box column among these columns; the rest hold text.
    ''' </summary>
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    Friend WithEvents X_IMPORTAR As DataGridViewCheckBoxColumn
    Friend WithEvents NR_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_FORNECEDOR As DataGridViewTextBoxColumn
    Friend WithEvents DS_SERIE As DataGridViewTextBoxColumn
    Friend WithEvents NR_CHAVE_NFCE As DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents xImportado As DataGridViewTextBoxColumn
    Friend WithEvents NR_CPFCNPJ As DataGridViewTextBoxColumn
    Friend WithEvents bar_Menu_Similares As ContextMenuStrip
    Friend WithEvents btnVincularProdutosSemelhantes As ToolStripMenuItem
    Friend WithEvents CD_ID_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM_PRODUTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_VINCULADO As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_PRODUTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE As DataGridViewTextBoxColumn
    Friend WithEvents DS_CFOP As DataGridViewTextBoxColumn

#Region "VARIAVEIS"

    Private _contexto As BancoContexto
    Private _integracaoZen As IntegracaoZenServico
    Private _servicoImportacaoNfce As ImportarNFCeServico
    Private _servicoEntidade As BuscaEntidadeServico
    Private _configurcaoCompras As Mivorio.Empresarial.Entities.Compras.ConfiguracoesCompras
    Private _timerPesquisaZenIntervalo As TimeSpan
    Private _stopWatchPesquisaZen As Stopwatch
    ''' <summary>
    ''' Evaluated once when the instance is constructed, before the constructor body runs; for
    ''' example, built at 10:00 with Variaveis._tempoFixoPesquisaZen equal to 5, it holds 10:05. The
    ''' value does not move forward by itself afterwards.
    ''' </summary>
    Private _tempoRestantePesquisaZen As Date = DateTime.Now.AddMinutes(Variaveis._tempoFixoPesquisaZen)
    Private _dadosFornecedor As DadosFornecedorSimplificado
    Private _faturamentoRepositorio As FaturamentoRepositorio
    Private _repositorio As RepositorioBaseEmpresarial
    Private NotaNFCe As List(Of nNFCe)
    Private ProdutosNFCe As List(Of nProdutosNFCe)
    Private PagamentosNFCe As List(Of nPagamentoNFCe)
    ''' <summary>
    ''' Each form instance gets its own DataSet and BindingSource pairs from these initializers, so
    ''' they are never Nothing right after construction.
    ''' </summary>
    Private Ds_Pesquisa As New DataSet
    Private Bs_Pesquisa As New BindingSource
    Private Ds_Pesquisa_Item As New DataSet
    Private Bs_Pesquisa_Item As New BindingSource
    Private NumeroCNPJFilial As String = ""
    ''' <summary>
    ''' CodigoFornecedor and DsUFEntidade have no initializer and start as Nothing, unlike the two
    ''' string fields given initial values.
    ''' </summary>
    Private CodigoFornecedor As String
    Private DescricaoCaminhoNFE As String = ""
    Private DsUFEntidade As String
    ''' <summary>
    ''' Only this flag and xPermiteImportarXmlDiferente start as True; every other Boolean flag in
    ''' this region starts as False.
    ''' </summary>
    Private xUtilizarCodigoInternoImportacaoXML As Boolean = True
    Private xTodosSelecionados As Boolean = False
    Private xDescontarRetidos As Boolean = False
    Private xPermiteImportarXmlDiferente As Boolean = True
    Private xImportarXmlVinculadoFilial As Boolean = False
    Private _importarTodos As Boolean = False
    Private _importarParcelasParaTodas As Boolean = False
    ''' <summary>
    ''' The counter starts at zero for each new instance.
    ''' </summary>
    Private _importacaoSucesso As Integer = 0
    Private _isTempoEsperaPesquisaZen As Boolean = False
#End Region

    ''' <summary>
    ''' InitializeComponent has to run before any control field is used, because until then every
    ''' WithEvents field is still Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
