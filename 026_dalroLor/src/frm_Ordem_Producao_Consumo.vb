' Declares the designer-managed half of a Windows Forms window: its grids, labels, text boxes,
' status-bar items and toolbar buttons, plus the per-instance state and service objects the rest
' of the class works with. Field initializers run when the form is constructed, before the
' constructor body calls InitializeComponent, so the services are built, and Variaveis is read, as
' soon as New is called. Dispose releases the designer's component container before handing off to
' the base Form.
Imports dalroLor.Dao.nMivorio

Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Fcp
Imports Mivorio.Empresarial.Negocios.Fcp.Enum
Imports Mivorio.Empresarial.Negocios.Utilitarios
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entidades
Imports Mivorio.Empresarial.Ocorrencia
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Texto
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Estoque.Industria
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports RepositorioLista = Mivorio.Empresarial.Repositorio.Cliente.RepositorioCliente
Imports Mivorio.Empresarial.Negocios.Service.Estoque


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Ordem_Producao_Consumo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally guarantees MyBase.Dispose runs even if disposing the component container
        ' throws, so the form's own window handle and base resources are still released.
        Try
            ' When disposing is False (a finalizer path) the managed components are left alone;
            ' when the designer never created a container, components stays Nothing and is
            ' skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers elsewhere in the partial class attach to these controls with
    ''' Handles clauses instead of AddHandler.
    ''' </summary>
    Friend WithEvents dgv_Detalhamento As DataGridView
    Friend WithEvents Label12 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents dgv_Produtos_Produzido As DataGridView
    Friend WithEvents stb_Usuarios As StatusStrip
    Friend WithEvents ed_DtCadastro As ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As ToolStripStatusLabel
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
    Friend WithEvents txt_OBS As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents btn_Dados_Importacao As ToolStripDropDownButton
    Friend WithEvents btn_NumerosDeSerie As ToolStripMenuItem
    Friend WithEvents lbl_Almoxarifado As Label
    Friend WithEvents btn_Almoxarifado As Button
    Friend WithEvents lab_Almoxarifado As Label
    Friend WithEvents txt_Almoxarifado As TextBox
    Friend WithEvents btn_Custos As ToolStripButton
    Friend WithEvents lbl_Cod_Produto_Producao As Label
    Friend WithEvents CD_ITEM_PRODUZIR As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_PRODUZIR As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_PRODUZIR As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_PRODUZIDA As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_CUSTO_CONSUMO As DataGridViewTextBoxColumn
    Friend WithEvents lkb_Lote As LinkLabel
    Friend WithEvents btn_Excluir As ToolStripDropDownButton
    Friend WithEvents btn_Excluir_Item As ToolStripMenuItem
    Friend WithEvents btn_Excluir_Multiplos As ToolStripMenuItem
    Friend WithEvents btn_Produto_Substituto As Button
    Friend WithEvents lbl_Produto_Substituto As Label
    Friend WithEvents txt_Produto_Substituto As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents pnlValores As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_IDENTIFICACAO As DataGridViewTextBoxColumn
    Friend WithEvents DS_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_APONTADA As DataGridViewTextBoxColumn
    Friend WithEvents VL_CUSTO_TOTAL_QUANTIDADE_APONTADA As DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    Friend WithEvents txtQuantidadeConsumo As TextBox
    Friend WithEvents Label16 As Label

    ''' <summary>
    ''' Each form instance creates its own three recordset objects, so two open copies of the form
    ''' never share cursor or row state.
    ''' </summary>
    Private TbOrdemProducao_Consumo As New ADODB.Recordset
    Private TbOrdemProducao_Total As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Both row indices start at 0, the first row, until code assigns them.
    ''' </summary>
    Private Linha_Atual As Integer
    Private Linha_Atual_Produzido As Integer
    ''' <summary>
    ''' Declared as Byte rather than Boolean, so it can hold values 0 to 255, not just a true or
    ''' false flag.
    ''' </summary>
    Private Usa_Controle_por_Almoxarifado As Byte
    Private Cod_Almoxarifado_Padrao As String = ""
    Private Ds_Almoxarifado_Padrao As String = ""
    ''' <summary>
    ''' The defaults start with warehouse use allowed for the user and duplicate consumption
    ''' disallowed until other code changes them.
    ''' </summary>
    Private X_Permitir_Usuario_Almoxarifado As Boolean = True
    Private Numero_Casas_Decimais_Quantidade As Integer
    Private Numero_Casas_Decimais_Vl_Unitario As Integer
    Private X_Unidade_Inteira As Boolean
    Private X_Valida_Estoque As Boolean
    Private X_Permitir_Consumo_Duplicado As Boolean = False
    ''' <summary>
    ''' This TextBox is created in code rather than declared WithEvents above, so no Handles clause
    ''' can bind to it.
    ''' </summary>
    Private ed_Entidade As TextBox = New TextBox
    Private CodigoItemPesquisadoProduzido As Long
    Private produto As Produto
    ''' <summary>
    ''' Starts as an empty list for each form instance.
    ''' </summary>
    Dim LotesIndisponiveis As New List(Of Produto)
    ''' <summary>
    ''' Built when the form is created, using the object resolved from the Ninject kernel and the
    ''' Variaveis company and branch codes read at that moment, so those codes must be set before
    ''' the form is instantiated.
    ''' </summary>
    Private _loteServico As LoteServico = New LoteServico(IoC.Kernel.Get(Of BancoContexto), RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, OrigemLancamento.OrdemProducao)
    Private X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    Private Nr_Metodo_Calculo_Custo As Long = 0
    ''' <summary>
    ''' VB array bounds are upper indices, so each of these arrays starts with exactly one element
    ''' at index 0.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Has no initializer, so it stays Nothing until something assigns it; using it before then
    ''' raises NullReferenceException.
    ''' </summary>
    Private _materialRepositorio As MaterialRepositorio
    ''' <summary>
    ''' Also captures the current Variaveis user, branch and company values at form construction, so
    ''' these must be set before the form is created.
    ''' </summary>
    Private _ordemProducaoServico As OrdemProducaoServico = New OrdemProducaoServico(Variaveis.Codigo_Usuario, Variaveis.Codigo_Filial, Variaveis.Codigo_Empresa, RepositorioBaseEmpresarial.ObterInstancia)
    Private _buscaOrdemProducaoServico As BuscaOrdemProducaoServico = New BuscaOrdemProducaoServico(IoC.Kernel.Get(Of BancoContexto))

    'Construtor padrão
    Public Sub New()

        ' Chamada exigida pelo Windows Form Designer.
        InitializeComponent()

    End Sub

End Class
