' Declares the designer half of a Windows Forms form: toolbar buttons, header and item fields,
' totals, status bars and a detail grid, plus the state the form keeps between events. That state
' includes three ADODB recordsets, lot and warehouse control flags, permission and cost flags,
' decimal-place settings, two arrays of current and previous values, a list of Produto objects,
' and repository and lot-service objects. Field initializers run inside New before
' InitializeComponent, so the services exist before any control does. The control fields stay
' Nothing until they are assigned.
Imports System.Data.SqlClient
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio.Materiais

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Fracionamento_Entrada
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is still disposed when disposing the
        ' component container throws.
        Try
            ' The container is released only on an explicit Dispose call, where disposing is True.
            ' The Nothing check covers a container that was never assigned.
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
    ''' Because these fields are WithEvents, any Handles-clause procedures are rewired each time a
    ''' field is assigned, so replacing a control instance at run time moves its handlers to the new
    ''' object.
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
    Friend WithEvents ed_Item As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_NrQuantidade As System.Windows.Forms.TextBox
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
    Friend WithEvents lab_VlCustoTotal As System.Windows.Forms.Label
    Friend WithEvents txt_VlCustoTotal As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Lote As System.Windows.Forms.Label
    Friend WithEvents btn_Lote As System.Windows.Forms.Button
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txt_Lote As System.Windows.Forms.TextBox
    Friend WithEvents dgv_Detalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents lab_VlCusto_Unitario As System.Windows.Forms.Label
    Friend WithEvents txt_VlCusto_Unitario As System.Windows.Forms.TextBox
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_CUSTO_UNITARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lbl_Almoxarifado As System.Windows.Forms.Label
    Friend WithEvents btn_Almoxarifado As System.Windows.Forms.Button
    Friend WithEvents lab_Almoxarifado As System.Windows.Forms.Label
    Friend WithEvents txt_Almoxarifado As System.Windows.Forms.TextBox
    Friend WithEvents btn_Excluir As ToolStripDropDownButton
    Friend WithEvents btn_Excluir_Item As ToolStripMenuItem
    Friend WithEvents btn_Excluir_Multiplos As ToolStripMenuItem
    Friend WithEvents lbl_Produto_Saida As Label
    Friend WithEvents btn_Produto_Saida As Button
    Friend WithEvents Label6 As Label
    Friend WithEvents txt_Produto_Saida As TextBox

    ''' <summary>
    ''' Each form instance gets its own recordset objects, which start closed and hold no rows until
    ''' they are opened.
    ''' </summary>
    Private TbFracionamento_Entrada As New ADODB.Recordset
    Private TbFracionamento_Total As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Starts at 0, the Integer default, until the form sets it.
    ''' </summary>
    Dim Linha_Atual As Integer

    ''' <summary>
    ''' These are stored as Byte rather than Boolean, so tests on them work with the numeric value
    ''' held. Both start at 0.
    ''' </summary>
    Private Usa_Controle_por_Lote As Byte
    Private Usa_Controle_por_Almoxarifado As Byte
    Dim Cod_Almoxarifado_Padrao As String = ""
    Dim Ds_Almoxarifado_Padrao As String = ""
    ''' <summary>
    ''' Starts as True, so the user is allowed unless the form clears it.
    ''' </summary>
    Dim X_Permitir_Usuario_Almoxarifado As Boolean = True

    ''' <summary>
    ''' These three flags start False, the Boolean default.
    ''' </summary>
    Dim X_Valida_Estoque As Boolean
    Dim X_Altera_Custo_Unitario As Boolean
    Dim X_Altera_Custo_Total As Boolean
    ''' <summary>
    ''' Both precision settings start at 2 decimal places until the form changes them.
    ''' </summary>
    Dim NumeroCasasDecimaisQuantidade As Integer = 2
    Dim NumeroCasasDecimaisValor As Integer = 2
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    ''' <summary>
    ''' In VB, Dim X(0) declares a one-element array whose only valid index is 0. Using index 1 or
    ''' higher needs a ReDim first, or it throws IndexOutOfRangeException.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Starts False, so nothing is suggested unless the form turns it on.
    ''' </summary>
    Dim sugerirCustoSaida As Boolean = False

    ''' <summary>
    ''' Created empty, so the list is never Nothing when the form starts.
    ''' </summary>
    Private LotesIndisponiveis As List(Of Produto) = New List(Of Produto)
    ''' <summary>
    ''' Built during form construction with the shared instance returned by ObterInstancia, so each
    ''' new form creates its own repository object.
    ''' </summary>
    Private MaterialRepositorio As MaterialRepositorio = New MaterialRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
    Private AlmoxarifadoRepositorio As AlmoxarifadoRepositorio = New AlmoxarifadoRepositorio()
    ''' <summary>
    ''' Variaveis.Codigo_Empresa and Variaveis.Codigo_Filial are read once, when the form is
    ''' constructed. They must therefore be set before the form is created, and the lot service is
    ''' resolved through the IoC kernel at that same moment.
    ''' </summary>
    Private _loteServico As LoteServico = New LoteServico(IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)(), Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Mivorio.Empresarial.Negocios.Fcp.Enum.OrigemLancamento.Estoque)

    ''' <summary>
    ''' VB runs the field initializers above after the base Form constructor and before this body.
    ''' InitializeComponent therefore runs with the repositories, lot service and recordsets already
    ''' built.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
