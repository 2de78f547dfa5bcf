' Defines the fields and disposal of a Windows Forms window for entering requisition items: a
' toolbar, header and item text boxes, totals, and a status strip with a loading indicator. The
' non-visual fields hold three ADODB recordsets and per-form settings for decimal places, lot and
' warehouse control, stock validation and promotions. Field initializers create a material
' repository, a warehouse repository and a lot service when the form is constructed. The
' constructor then calls InitializeComponent, and Dispose releases the designer container before
' the base form.
Imports ADODB
Imports System.Data.SqlClient
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Design
Imports Ninject
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Requisicao_Itens
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block runs MyBase.Dispose even if disposing the component container throws,
        ' so the form's own resources are still released.
        Try
            ' When disposing is False the call comes from finalization, so managed objects such as
            ' the container are left alone.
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
    ''' WithEvents lets event handlers attach to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents btn_Novo As ToolStripButton
    Friend WithEvents btn_Editar As ToolStripButton
    Friend WithEvents separador1 As ToolStripSeparator
    Friend WithEvents btn_Imprimir As ToolStripButton
    Friend WithEvents separador2 As ToolStripSeparator
    Friend WithEvents btn_Salvar As ToolStripButton
    Friend WithEvents btn_Cancelar As ToolStripButton
    Friend WithEvents separador3 As ToolStripSeparator
    Friend WithEvents btn_Ajuda As ToolStripButton
    Friend WithEvents btn_Informacao As ToolStripButton
    Friend WithEvents separador4 As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents lbl_Cliente As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents ed_Cliente As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents ed_DtEmissao As TextBox
    Friend WithEvents ed_Item As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txt_NrQuantidade As TextBox
    Friend WithEvents lbl_Produto As Label
    Friend WithEvents btn_Produto As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents txt_Produto As TextBox
    Friend WithEvents ed_VlTotal As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents txt_VlUnitario As TextBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label18 As Label
    Friend WithEvents ed_TotalQuantidade As TextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents ed_TotalVl_Produtos As TextBox
    Friend WithEvents ed_Requisicao As TextBox
    Friend WithEvents lbl_ID As Label
    Friend WithEvents ed_Usuario As TextBox
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents st_Status As ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    Friend WithEvents lbl_Unidade As Label
    Friend WithEvents lbl_Lote As Label
    Friend WithEvents btn_Lote As Button
    Friend WithEvents lab_Lote As Label
    Friend WithEvents txt_Lote As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents txt_PrDesconto As TextBox
    Friend WithEvents Label30 As Label

    ''' <summary>
    ''' Each recordset is created with New when the form is constructed but holds no data until it
    ''' is opened.
    ''' </summary>
    Private TbRequisicaoItens As New ADODB.Recordset
    Private TbRequisicao_Total As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Both counts start at 0 until something assigns them.
    ''' </summary>
    Private Numero_Casas_Decimais_Quantidade As Integer
    Private Numero_Casas_Decimais_Vl_Unitario As Integer
    Private Linha_Atual As Integer
    Private iTopRow As Integer
    ''' <summary>
    ''' These flags are Bytes, not Booleans, and start at 0.
    ''' </summary>
    Private Usa_Controle_por_Lote As Byte
    Private Usa_Controle_por_Almoxarifado As Byte
    Private Cod_Almoxarifado_Padrao As String = ""
    Private Ds_Almoxarifado_Padrao As String = ""
    ''' <summary>
    ''' Unlike the other Boolean flags, this one and X_Altera_Requisicao_Parcial start as True.
    ''' </summary>
    Private X_Permitir_Usuario_Almoxarifado As Boolean = True
    Private X_Unidade_Inteira As Boolean
    Private Nr_Fator_Conversao As String
    Private X_Valida_Estoque As Boolean
    Private Nr_Configuracao_Valor_Unitario As String = String.Empty
    Private X_Altera_Valor_Requisicao As Boolean
    Private X_Produto_Promocao As Boolean
    Private Promocao As Promocao = Nothing
    Private Ds_Mensagem_Promocao As String
    ''' <summary>
    ''' The maximum promotion discount is kept as a string with a default of "0", so any arithmetic
    ''' on it needs a conversion first.
    ''' </summary>
    Private Pr_Maximo_Desconto_Promocao As String = "0"
    Private Cod_FrPagto_Padrao As String = ""
    Private X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    Private X_Altera_Requisicao_Parcial As Boolean = True

    ''' <summary>
    ''' Declared with an upper bound of 0, each array holds one element and must be resized with
    ''' ReDim to hold more.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Being Public, this flag can be read or set from outside the form.
    ''' </summary>
    Public X_Retornou_Pesquisa_Produto As Boolean


    Private Repositorio As DBO.RepositorioBase

    Private DescontoDigitado As Boolean
    ''' <summary>
    ''' Field initializers run on every construction of the form, before the constructor body, so
    ''' these repositories exist before InitializeComponent runs.
    ''' </summary>
    Private Dim MaterialRepositorio As MaterialRepositorio = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia())
    Private Dim AlmoxarifadoRepositorio As AlmoxarifadoRepositorio = New AlmoxarifadoRepositorio()

    Private LotesIndisponiveis As List(Of Produto) = New List(Of Produto)
    ''' <summary>
    ''' The lot service gets a context resolved from the IoC kernel and reads the company and branch
    ''' codes from Variaveis when the form is constructed, so those values must be set before the
    ''' form is created.
    ''' </summary>
    Private _loteServico As Negocios.Estoque.LoteServico = New Negocios.Estoque.LoteServico(Negocios.IoC.Kernel.Get(Of BD.BancoContexto)(), RepositorioBaseEmpresarial.ObterInstancia(), Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Negocios.Fcp.Enum.OrigemLancamento.Requisicao)
    ''' <summary>
    ''' This field starts as Nothing and is separate from the context passed to the lot service
    ''' above.
    ''' </summary>
    Private _contexto As BD.BancoContexto

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
