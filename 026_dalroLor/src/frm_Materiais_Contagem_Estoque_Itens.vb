' Declares the controls, per-form state and data-access objects of a Windows Forms form, and
' defines its construction and disposal. Field initializers run first when an instance is created,
' so the recordsets, repositories and lot service exist before the constructor builds the
' controls. Dispose then releases the designer's component container before the base form disposes
' itself.
Imports System.Data.OleDb
Imports System.Net.Mail
Imports Mivorio.Empresarial.BD
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Fcp.Enum
Imports Ninject
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Materiais_Contagem_Estoque_Itens
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers bind to these controls with Handles clauses, and rebinds them
    ''' automatically if a field is reassigned.
    ''' </summary>
    Friend WithEvents label_VlCusto As System.Windows.Forms.Label
    Friend WithEvents txt_VlCusto As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This drop-down button groups the four import menu items declared below, which are split by a
    ''' separator.
    ''' </summary>
    Friend WithEvents btn_Importar_Contagem As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_LocalizarArquivo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_ExemploLayout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbl_Unidade As System.Windows.Forms.Label
    Friend WithEvents txt_Unidade_Conversao As System.Windows.Forms.TextBox
    Friend WithEvents label_Unidade_Conversao As System.Windows.Forms.Label
    Friend WithEvents btn_Unidade_Conversao As System.Windows.Forms.Button
    Friend WithEvents lbl_Unidade_Conversao As System.Windows.Forms.Label
    Friend WithEvents lbl_NrQuantidade_Convertida As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_LocalizarArquivo_Coletor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_ExemploLayout_Coletor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbl_Almoxarifado As System.Windows.Forms.Label
    Friend WithEvents btn_Almoxarifado As System.Windows.Forms.Button
    Friend WithEvents label_Almoxarifado As System.Windows.Forms.Label
    Friend WithEvents txt_Almoxarifado As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Vl_Venda As Label
    ''' <summary>
    ''' These fields hold the grid's column objects, so code can reach the columns by field rather
    ''' than by name lookup.
    ''' </summary>
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE As DataGridViewTextBoxColumn
    Friend WithEvents CD_IDENTIFICACAO As DataGridViewTextBoxColumn
    Friend WithEvents CD_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_CONTAGEM As DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_ATUAL As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ESTOQUE As DataGridViewTextBoxColumn
    Friend WithEvents VL_CUSTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    Friend WithEvents Panel5 As Panel
    Friend WithEvents panel_Produto As System.Windows.Forms.Panel
    Friend WithEvents panel_Almoxarifado As System.Windows.Forms.Panel
    Friend WithEvents panel_Lote As System.Windows.Forms.Panel
    Friend WithEvents panel_Unidade_Conversao As System.Windows.Forms.Panel
    Friend WithEvents panel_NrQuantidade As System.Windows.Forms.Panel
    Friend WithEvents panel_NrQuantidade_Contagem As System.Windows.Forms.Panel
    Friend WithEvents panel_NrEstoque_Atual As System.Windows.Forms.Panel
    Friend WithEvents panel_Separador As System.Windows.Forms.Panel
    Friend WithEvents panel_OBS As System.Windows.Forms.Panel
    Friend WithEvents panel_VlCusto As System.Windows.Forms.Panel
    Friend WithEvents btn_NumeroSerie As ToolStripButton

    ' Recordset DE MATERIAIS DO LANCAMENTO
    Private TbRequisicaoItens As Recordset = New Recordset
    ''' <summary>
    ''' Each recordset is created empty along with the form instance, so every open form keeps its
    ''' own copies.
    ''' </summary>
    Private TbRequisicao_Total As Recordset = New Recordset
    Private TbPermissoes As Recordset = New Recordset
    ' Controle de quantidade e valores das Notas Fiscais
    Dim Numero_Casas_Decimais_Quantidade As Integer
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer

    ' Ao cadastrar os Itens, é exigido informar o Lote do Produto
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' These flags are Bytes rather than Booleans, so code reading them compares numeric values.
    ''' </summary>
    Dim Usa_Controle_por_Lote As Byte
    Dim Usa_Controle_por_Almoxarifado As Byte
    Dim Cod_Almoxarifado_Padrao As String = ""
    Dim Ds_Almoxarifado_Padrao As String = ""
    ''' <summary>
    ''' Starts as True, so the permission holds until other code clears it.
    ''' </summary>
    Dim X_Permitir_Usuario_Almoxarifado As Boolean = True

    Dim X_Unidade_Inteira As Boolean
    ''' <summary>
    ''' The conversion factor is kept as a String, so it must be converted before any arithmetic.
    ''' </summary>
    Dim Nr_Fator_Conversao As String

    Private X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    ''' <summary>
    ''' An upper bound of 0 gives each array a single element holding Nothing, so it must be ReDim'd
    ''' to hold more.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' The list starts empty for each form instance.
    ''' </summary>
    Private LotesIndisponiveis As List(Of Produto) = New List(Of Produto)

    Private MaterialRepositorio As MaterialRepositorio = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    Private AlmoxarifadoRepositorio As AlmoxarifadoRepositorio = New AlmoxarifadoRepositorio
    ''' <summary>
    ''' This initializer runs when the form is constructed, so the IoC kernel must already resolve
    ''' BancoContexto by then. The company and branch codes are also read at that moment, so later
    ''' changes to them do not reach this service.
    ''' </summary>
    Private _loteServico As LoteServico = New LoteServico(IoC.Kernel.Get(Of BancoContexto)(), RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, OrigemLancamento.ControleEstoque)
    ''' <summary>
    ''' Unlike the context resolved for the lot service above, this field has no initializer and
    ''' stays Nothing until assigned.
    ''' </summary>
    Private _contexto As BancoContexto

    ''' <summary>
    ''' InitializeComponent builds and lays out the controls declared above. It runs only after all
    ''' field initializers have completed.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block runs the base Dispose even if disposing the component container
        ' throws.
        Try
            ' The container is disposed only on an explicit Dispose call. It is skipped when it is
            ' Nothing, which happens when no components were registered.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
