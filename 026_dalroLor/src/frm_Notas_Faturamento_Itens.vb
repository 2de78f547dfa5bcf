' Declares the controls and fields of one part of a Windows Forms window, as a partial class that
' holds no methods here. A toolbar of buttons sits above a group box of labels and text boxes,
' with lookup buttons beside several of the text boxes. Every control is declared WithEvents, so
' event handlers in other parts of the class can attach to it through Handles clauses. The plain
' fields keep flags, counters, decimal-place counts, a product and a promotion object, and
' references to repository and service objects. None of these fields is given a value here, so
' each starts at its type's default until other code assigns it.
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports System.Drawing.Color
Imports Mivorio.Empresarial.BD
Imports System.Management
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Utilitarios.Extensoes
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Negocios.Faturamento.ImpostosFaturamento
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Utilitarios.Extensoes.Excecoes
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.Fcp
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Faturamento.NotaVenda
Imports Mivorio.Empresarial.Entities

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container for the non-visual components that the designer creates for this form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend lets any code in the same assembly reach the control, not just this class.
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
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ed_Documento As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cliente As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ed_Cliente As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ed_Item As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_NrQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_CME As System.Windows.Forms.Label
    Friend WithEvents btn_CME As System.Windows.Forms.Button
    Friend WithEvents txt_CME As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Produto As System.Windows.Forms.Label
    Friend WithEvents btn_Produto As System.Windows.Forms.Button
    Friend WithEvents txt_PrReducao As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txt_AliquotaIPI As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ed_VlTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_VlUnitario As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    ''' <summary>
    ''' A toolbar item taken from a separate controls library and held alongside the standard
    ''' ToolStrip buttons.
    ''' </summary>
    Friend WithEvents Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    Friend WithEvents lbl_Vendedor As System.Windows.Forms.Label
    Friend WithEvents btn_Vendedor As System.Windows.Forms.Button
    Friend WithEvents txt_Vendedor As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Unidade As System.Windows.Forms.Label
    ''' <summary>
    ''' These controls use short type names, unlike the fully qualified ones above, but have the
    ''' same types and WithEvents binding.
    ''' </summary>
    Friend WithEvents Label42 As Label
    Friend WithEvents txtEstornoCBS As TextBox
    Friend WithEvents Label39 As Label
    Friend WithEvents pnlEstornoIBS As Panel
    Friend WithEvents Label41 As Label
    Friend WithEvents txtEstornoIBS As TextBox
    Friend WithEvents Label38 As Label

#Region "Propriedades"
#Region "Constantes"

    ''' <summary>
    ''' A mutable public field despite its enclosing region's name, readable and writable by any
    ''' code holding the form; it is zero until set.
    ''' </summary>
    Public MetroQuadradoCalculado As Decimal

#End Region
#End Region

#Region "Variaveis"

    ''' <summary>
    ''' Dim at class level makes these private instance fields: the integers start at 0, the strings
    ''' at Nothing and the Decimal at 0.
    ''' </summary>
    Dim iTopRow As Integer
    Dim Linha_Atual As Integer
    Dim Ds_Mensagem_Promocao As String
    Dim valorDiferencaIcmsSt As Decimal
    Dim valorUnitarioSugerido As Decimal
    Dim Ds_UF_Entidade As String
    Dim Ds_Renasem As String

    Dim codigo_material As Integer
    Dim isEvento As Boolean
    ''' <summary>
    ''' One As clause covers the whole comma list, so all five names are Boolean and each starts
    ''' False.
    ''' </summary>
    Dim AcaoLocalizar,
        X_Permite_Desconto_Item,
        X_Permite_Desconto_Item_Promocao,
        X_Comissao_NF,
        X_Simples_Remessa_Entrega_Futura As Boolean
    ''' <summary>
    ''' Byte fields, so each holds 0 to 255; all three start at 0.
    ''' </summary>
    Dim Usa_Controle_por_Almoxarifado,
        Usa_Controle_por_Lote,
        Usa_Controle_Natureza_Estoque As Byte
    ''' <summary>
    ''' Both names share the Long type from the single As clause and start at 0.
    ''' </summary>
    Dim Nr_Metodo_Calculo_ST, Nr_Metodo_Calculo_ST_Base As Long

    ''' <summary>
    ''' Because Visual Basic ignores case, the field name and its type name match, and an
    ''' unqualified Produto inside this class refers to the field.
    ''' </summary>
    Dim produto As Produto
    ''' <summary>
    ''' Counts of decimal places; both start at 0 until assigned.
    ''' </summary>
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    Dim Numero_Casas_Decimais_Quantidade As Integer

    ''' <summary>
    ''' The field shares its name with its type, so it has the same case-insensitive name resolution
    ''' as produto above, and it is Nothing until assigned.
    ''' </summary>
    Dim Promocao As Promocao

#End Region

    ''' <summary>
    ''' These types are written with full namespaces even though their namespaces are imported at
    ''' the top. Each of these references is Nothing until other code assigns it, so it must be set
    ''' before any member is called on it.
    ''' </summary>
    Private _faturamentoRepositorio As Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoRepositorio
    Private _bancoContexto As Mivorio.Empresarial.BD.BancoContexto
    Private _empresaRepositorio As Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa.EmpresaRepositorio
    Private _estoqueServico As Mivorio.Empresarial.Negocios.Estoque.EstoqueServico
    Private _faturamentoServicoBusca As Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoServicoBusca
    Private _classificacaoTributariaServico As Mivorio.Empresarial.Negocios.Contabilidade.ClassificacaoTributariaServico
    Private _lancamentoServico As Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico
    Private _loteServico As Mivorio.Empresarial.Negocios.Estoque.LoteServico
    Private _notaFiscalVendaServico As Mivorio.Empresarial.Negocios.Faturamento.NotaFiscalVendaServico
    Private _notaVendaServico As Mivorio.Empresarial.Negocios.Faturamento.NotaVenda.NotaVendaServico
    Private _reformaTributariaServico As Mivorio.Empresarial.Negocios.ReformaTributaria.ReformaTributariaServico
    Private _entidadeServico As Mivorio.Empresarial.Negocios.Cadastros.BuscaEntidadeServico
    Private _fcpServico As Mivorio.Empresarial.Negocios.Fcp.FcpServico
End Class
