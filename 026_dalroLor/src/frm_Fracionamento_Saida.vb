' Declares the partial form that holds the toolbar, header fields, item-entry fields, detail grid,
' totals and audit status bar, together with the state the form's logic shares. Each control is a
' WithEvents field, so event handlers can attach to it through Handles clauses, and assigning a
' new control to one of these fields moves the handlers to it. Recordsets, option flags,
' decimal-place settings and repository objects are created as field initializers, which VB runs
' before the constructor body. Because of that, the lot service and the repositories exist as soon
' as the form object is constructed, before any control is built.
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Fcp.[Enum]
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.FormBase
Imports Mivorio.Empresarial.UI

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Fracionamento_Saida
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The toolbar buttons and separators; btn_Excluir, declared further down, is a drop-down
    ''' rather than a plain button.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents lbl_Cliente As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents ed_DtEmissao As TextBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents ed_Item As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txt_NrQuantidade_Apontada As TextBox
    Friend WithEvents lbl_Produto As Label
    Friend WithEvents btn_Produto As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents txt_Produto As TextBox
    Friend WithEvents ed_Entrada As TextBox
    Friend WithEvents lbl_ID As Label
    Friend WithEvents ed_Usuario As TextBox
    Friend WithEvents Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    Friend WithEvents dgv_Detalhamento As DataGridView
    Friend WithEvents lbl_Unidade As Label
    Friend WithEvents lbl_Lote As Label
    Friend WithEvents btn_Lote As Button
    Friend WithEvents Label32 As Label
    Friend WithEvents txt_Lote As TextBox
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents st_Status As ToolStripStatusLabel
    Friend WithEvents Label25 As Label
    Friend WithEvents ed_TotalVl_Produtos As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents ed_TotalQuantidade As TextBox
    Friend WithEvents lab_VlCusto_Unitario As Label
    Friend WithEvents txt_VlCusto_Unitario As TextBox
    Friend WithEvents lab_VlCustoTotal As Label
    Friend WithEvents txt_VlCustoTotal As TextBox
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
    ''' <summary>
    ''' These five columns of dgv_Detalhamento hold, in order of declaration, the item, material
    ''' code, material description, quantity and unit cost for each detail row.
    ''' </summary>
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents VL_CUSTO_UNITARIO As DataGridViewTextBoxColumn
    Friend WithEvents lbl_Almoxarifado As Label
    Friend WithEvents btn_Almoxarifado As Button
    Friend WithEvents lab_Almoxarifado As Label
    Friend WithEvents txt_Almoxarifado As TextBox
    ''' <summary>
    ''' A drop-down that offers two delete actions as menu items, one for a single item and one for
    ''' multiple items.
    ''' </summary>
    Friend WithEvents btn_Excluir As ToolStripDropDownButton
    Friend WithEvents btn_Excluir_Item As ToolStripMenuItem
    Friend WithEvents btn_Excluir_Multiplos As ToolStripMenuItem

    ''' <summary>
    ''' Each recordset is created empty when the form is constructed, so it is never Nothing even
    ''' before anything is opened on it.
    ''' </summary>
    Private TbFracionamento_Saida As New ADODB.Recordset
    Private TbFracionamento_Total As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Declared as Byte rather than Boolean, so these flags can hold any value from 0 to 255, and a
    ''' check must compare against a specific number.
    ''' </summary>
    Private Usa_Controle_por_Lote As Byte
    Private Usa_Controle_por_Almoxarifado As Byte
    Private Cod_Almoxarifado_Padrao As String = ""
    Private Ds_Almoxarifado_Padrao As String = ""
    Private X_Permitir_Usuario_Almoxarifado As Boolean = True
    Private X_Valida_Estoque As Boolean
    Private X_Altera_Custo_Unitario As Boolean
    Private X_Altera_Custo_Total As Boolean
    ''' <summary>
    ''' Both decimal-place counts start at 2 and stay at 2 unless another value is assigned later.
    ''' </summary>
    Private NumeroCasasDecimaisQuantidade As Integer = 2
    Private NumeroCasasDecimaisValor As Integer = 2
    Private X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    ''' <summary>
    ''' Declared with an upper bound of 0, so each array holds exactly one element until it is
    ''' re-dimensioned.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String
    Private LotesIndisponiveis As List(Of Produto) = New List(Of Produto)()
    Private MaterialRepositorio As MaterialRepositorio = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    Private AlmoxarifadoRepositorio As AlmoxarifadoRepositorio = New AlmoxarifadoRepositorio()
    ''' <summary>
    ''' Built once per form instance from the current Variaveis.Codigo_Empresa and
    ''' Variaveis.Codigo_Filial values. Those values must therefore be set before the form is
    ''' constructed, because a later change does not reach this service.
    ''' </summary>
    Private _loteServico As LoteServico = New LoteServico(Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of BancoContexto)(), RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, OrigemLancamento.Fracionamento)

    ''' <summary>
    ''' Runs InitializeComponent only after every field initializer above has finished, so the
    ''' repositories and lot service already exist while the controls are being created.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the component container
        ' throws.
        Try
            ' The container is disposed only on an explicit Dispose call (disposing True). It is
            ' skipped when the method runs from finalization, and when no container was ever
            ' created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
