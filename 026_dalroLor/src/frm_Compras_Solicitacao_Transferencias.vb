' Declares the form's designer-created controls (toolbar buttons, a status strip, an item grid
' with material, quantity and lot columns, and a lot panel) along with the recordsets, flags and
' service fields its other members share. The constructor builds the controls through
' InitializeComponent. Dispose releases the component container and then the base form.
Imports ADODB
Imports Microsoft.SqlServer
Imports Microsoft.SqlServer.Server
Imports System.Data.SqlClient
Imports System.Math
Imports System.Diagnostics
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Repositorio.Estoque.Cadastros
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Compras_Solicitacao_Transferencias
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form's Dispose still runs when disposing the component
        ' container throws.
        Try
            ' The container is released only on an explicit dispose, not from the finalizer path.
            ' It is also skipped when it was never created, which leaves components as Nothing.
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
    ''' WithEvents on each control field lets Handles clauses in this class attach to its events,
    ''' and rebinds those handlers whenever the field is reassigned.
    ''' </summary>
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Produto As System.Windows.Forms.Button
    Friend WithEvents btn_CancelaOP As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Finalizar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuarios_Autorizacoes As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents dgv_Detalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents ed_NrItens As Windows.Forms.TextBox
    Friend WithEvents lbl_Outras_NF As LinkLabel
    Friend WithEvents lbl_Orcamento As LinkLabel
    Friend WithEvents btn_Importar As ToolStripDropDownButton
    Friend WithEvents btn_LocalizarArquivo_Coletor As ToolStripMenuItem
    Friend WithEvents btn_ExemploLayout_Coletor As ToolStripMenuItem
    Friend WithEvents btn_Excluir_Multiplo As ToolStripButton
    Friend WithEvents btn_Nota_Transferencia As ToolStripButton
    Friend WithEvents pnl_Lote As Windows.Forms.Panel
    Friend WithEvents txt_Lote As Windows.Forms.TextBox
    Friend WithEvents btn_Lote As Windows.Forms.Button
    Friend WithEvents lbl_Lote As Windows.Forms.Label
    Friend WithEvents label_Lote As Windows.Forms.Label
    ''' <summary>
    ''' These fields are the grid's columns. The last one is a button column, so each row shows a
    ''' clickable cell rather than a text value.
    ''' </summary>
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents CD_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    Friend WithEvents BTN_EXCLUIR_PRODUTO As DataGridViewButtonColumn

#Region "Variáveis Públicas do Form"
    ''' <summary>
    ''' A class-level Dim is Private, like iTopRow. The four recordsets are created as objects at
    ''' construction, but this code never opens them.
    ''' </summary>
    Dim TbSolicitacao As ADODB.Recordset = New ADODB.Recordset
    Dim TbSolicitacaoItens As ADODB.Recordset = New ADODB.Recordset
    Dim TbSolicitacao_Total As ADODB.Recordset = New ADODB.Recordset
    Dim TbPermissoes As ADODB.Recordset = New ADODB.Recordset
    Dim Linha_Atual As Integer
    Private iTopRow As Integer
    Dim Numero_Casas_Decimais_Quantidade As Integer
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    ''' <summary>
    ''' Boolean fields without an initializer start as False, and Integer fields start at 0. Only
    ''' the flags given explicit values here start otherwise.
    ''' </summary>
    Dim X_Unidade_Inteira As Boolean
    Dim X_Valida_Estoque As Boolean
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    ''' <summary>
    ''' As a Byte, this field holds only 0 through 255.
    ''' </summary>
    Dim Usa_Controle_por_Almoxarifado As Byte
    Dim Cod_Almoxarifado_Padrao As String = ""
    Dim X_Exibir_Produto_Uso_Consumo As Boolean = True
    Dim X_Conferencia As Boolean = False
    ''' <summary>
    ''' Each array is declared with upper bound 0, so it holds one element at index 0. Holding more
    ''' requires ReDim.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    Dim Vetor_Dados_Atual_Itens(0) As String
    Dim Vetor_Dados_Anterior_Itens(0) As String
    Dim EmpresaUtilizaControleLote As Boolean
    Dim LotesInformados As Boolean
#End Region

#Region "Campos utilizados na criação e validação do Lote"

    ''' <summary>
    ''' The constructor does not assign these service and repository fields, so they stay Nothing
    ''' until other code sets them.
    ''' </summary>
    Private _contexto As Mivorio.Empresarial.BD.BancoContexto
    Private _loteServico As Mivorio.Empresarial.Negocios.Estoque.LoteServico
    Private _materialRepositorio As Mivorio.Empresarial.Repositorio.Estoque.Cadastros.BuscaMaterialServico
    Private _repositorio As Mivorio.Empresarial.Repositorio.RepositorioBase
    Private _estoqueServico As Mivorio.Empresarial.Negocios.Estoque.EstoqueServico
    Private _faturamentoRepositorio As Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoRepositorio

    ''' <summary>
    ''' In Portuguese, the first message says the origin and destination branch codes must differ,
    ''' and the second says a lot cannot be found without an origin branch.
    ''' </summary>
    Private Const MENSAGEM_ERRO_CODIGO_FILIAIS_IGUAIS As String = "O Código da Filial de Origem e Destino Devem ser Diferentes"
    Private Const MENSAGEM_ERRO_OBTER_LOTE_SEM_FILIAL_ORIGEM As String = "Não é Possível Encontrar o Lote sem a Filial Origem Informada."

#End Region

    ''' <summary>
    ''' InitializeComponent must run first because every control field above is Nothing until it is
    ''' called.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
