' Declares the controls and per-instance state of a Windows Forms window: toolbar buttons, text
' boxes, pickers, a detail grid with six columns, and status bars. ADODB recordsets, decimal-place
' counts and setting flags are kept as fields so that event handlers can share them across the
' form's lifetime. The constructor builds three services from the company, branch and user held in
' Variaveis and from database contexts taken from the Ninject kernel. It does this before calling
' InitializeComponent, so the services already exist when the controls are created.
Imports ADODB
Imports Mivorio.Empresarial.Repositorio.Estoque
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Repositorio.Estoque.Industria
Imports Mivorio.Empresarial.Negocios.Fcp.Enum
Imports Mivorio.Empresarial.Negocios
Imports Ninject


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Ordem_Producao_Produto_Produzido
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the component container throws.
        Try
            ' components stays Nothing when the designer added no non-visual components, so the
            ' null check avoids a NullReferenceException.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs on both the disposing and finalizer paths, so the base form always releases its
            ' own handle.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses bind to these controls, and reassigning a field
    ''' moves those handlers to the new instance.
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
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lbl_Cliente As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ed_DtEmissao As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_NrQuantidade_Produzida As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Produto As System.Windows.Forms.Label
    Friend WithEvents btn_Produto As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_Produto As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVl_Produtos As System.Windows.Forms.TextBox
    Friend WithEvents ed_Entrada As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents ed_Usuario As System.Windows.Forms.TextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    Friend WithEvents lbl_Unidade As System.Windows.Forms.Label
    Friend WithEvents Label5 As Label
    Friend WithEvents ed_VlCusto As TextBox
    Friend WithEvents lbl_Lote As Label
    Friend WithEvents btn_Lote As Button
    Friend WithEvents txt_Lote As TextBox
    Friend WithEvents dgv_Detalhamento As DataGridView
    Friend WithEvents Label6 As Label
    Friend WithEvents ed_VlCusto_Unitario As TextBox
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
    Friend WithEvents txt_OBS As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents btn_Dados_Importacao As ToolStripDropDownButton
    Friend WithEvents btn_NumerosDeSerie As ToolStripMenuItem
    Friend WithEvents Label8 As Label
    Friend WithEvents txt_NrQuantidade_Solicidada As TextBox
    Friend WithEvents lbl_Almoxarifado As Label
    Friend WithEvents btn_Almoxarifado As Button
    Friend WithEvents lab_Almoxarifado As Label
    Friend WithEvents txt_Almoxarifado As TextBox
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_PRODUZIDA As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_CUSTO_CONSUMO As DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    Friend WithEvents lkb_Lote As LinkLabel
    Friend WithEvents btn_Excluir As ToolStripDropDownButton
    Friend WithEvents btn_Excluir_Item As ToolStripMenuItem
    Friend WithEvents btn_Excluir_Multiplos As ToolStripMenuItem
    Friend WithEvents pnl2 As Panel
    Friend WithEvents pnlValores As Panel
    Friend WithEvents pnl1 As Panel
    Friend WithEvents stb_Usuarios As StatusStrip
    Friend WithEvents ed_DtCadastro As ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As ToolStripStatusLabel
    Friend WithEvents pnlValorProdutos As Panel
    Friend WithEvents ckbReacaoQuimica As CheckBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents ed_Item As TextBox
    Friend WithEvents pnlReacaoQuimica As Panel

#Region " Declaracao de  varaiveis "
    ''' <summary>
    ''' New at declaration gives each form instance its own unopened Recordset before the
    ''' constructor body runs, so these fields are never Nothing.
    ''' </summary>
    Private TbOrdemProducao_Produto As New Recordset               ' Tabela de Itens 
    Private TbOrdemProducao_Total As New Recordset                 ' Tabela com Total
    Private TbPermissoes As New Recordset                          ' Tabela com as Permissões 
    Private Linha_Atual As Integer                                 ' Linha onde os dados foram digitados
    ''' <summary>
    ''' Typed as Byte, not Boolean, so it holds 0 to 255 and starts at 0.
    ''' </summary>
    Private Usa_Controle_por_Almoxarifado As Byte
    ''' <summary>
    ''' Empty strings rather than Nothing, so string comparisons and concatenation work before a
    ''' default warehouse is loaded.
    ''' </summary>
    Private Cod_Almoxarifado_Padrao As String = ""
    Private Ds_Almoxarifado_Padrao As String = ""
    ''' <summary>
    ''' Starts True, so access is allowed until something sets it to False.
    ''' </summary>
    Private X_Permitir_Usuario_Almoxarifado As Boolean = True     'Permite o Usuário entrar nos Almoxarifados

    ''' <summary>
    ''' Both counts start at 0 until set, which would format values with no decimal places.
    ''' </summary>
    Private Numero_Casas_Decimais_Quantidade As Integer            'Número de Casas decimais utilizadas 
    Private Numero_Casas_Decimais_Vl_Unitario As Integer           'Número de Casas decimais utilizadas 
    Private X_Unidade_Inteira As Boolean                           'Unidade Inteira 

    'Oriundo do cadastro de empresa
    Private X_Lote_Consumo_Igual_Lote_Produzido As Boolean = False
    ''' <summary>
    ''' No initializer, so it takes the Boolean default False.
    ''' </summary>
    Private X_Valida_Estoque As Boolean

    Private X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False

    ''' <summary>
    ''' Dim at class level is Private, and the field is Nothing until assigned.
    ''' </summary>
    Dim produto As Produto

    ''' <summary>
    ''' Created empty at declaration, so code can add to it or count it without a null check.
    ''' </summary>
    Private LotesIndisponiveis As New List(Of Produto)

    Private NumerotipoEmpresa As Integer = 0

    ''' <summary>
    ''' New String(0) {} has upper bound 0, so the array has Length 1 with a Nothing element.
    ''' Reading index 0 does not throw, and the array is not empty.
    ''' </summary>
    Private Vetor_Dados_Atual() As String = New String(0) {}
    Private Vetor_Dados_Anterior() As String = New String(0) {}

    ''' <summary>
    ''' Built during field initialization from the shared RepositorioBaseEmpresarial instance.
    ''' ReadOnly fixes the reference for the form's lifetime.
    ''' </summary>
    Private ReadOnly _materialRepositorio As New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    Private ReadOnly AlmoxarifadoRepositorio As New AlmoxarifadoRepositorio
    ''' <summary>
    ''' ReadOnly, so these three services can be assigned only in the constructor and are Nothing
    ''' until New runs.
    ''' </summary>
    Private ReadOnly _loteServico As LoteServico
    Private ReadOnly _ordemProducaoServico As OrdemProducaoServico
    Private ReadOnly _buscaOrdemProducaoServico As BuscaOrdemProducaoServico


    ''' <summary>
    ''' Field initializers above have already run when this body starts, and the services are set
    ''' before InitializeComponent.
    ''' </summary>
    Public Sub New()

        ' LoteServico receives company before branch, plus the fixed origin
        ' OrdemProducaoProduzido, so the lots it handles are tagged with that origin.
        _loteServico = New LoteServico(IoC.Kernel.Get(Of BancoContexto), RepositorioBaseEmpresarial.ObterInstancia,
             Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, OrigemLancamento.OrdemProducaoProduzido)

        ' The argument order here is user, branch, company, which differs from LoteServico's
        ' company-then-branch order. Keep the order when editing these calls.
        _ordemProducaoServico = New OrdemProducaoServico(Variaveis.Codigo_Usuario, Variaveis.Codigo_Filial, Variaveis.Codigo_Empresa,
                                                         RepositorioBaseEmpresarial.ObterInstancia)

        ' Takes its BancoContexto from the kernel in a separate Get call. Whether it shares an
        ' instance with LoteServico depends on the kernel binding.
        _buscaOrdemProducaoServico = New BuscaOrdemProducaoServico(IoC.Kernel.Get(Of BancoContexto))


        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#End Region

End Class
