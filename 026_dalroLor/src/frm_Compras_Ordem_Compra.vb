' Declares the fields of a Windows Forms window class: a toolbar with buttons and a drop-down,
' lookup groups of a label with a text box and a button or link label, a group of value text
' boxes, panels, state flags and service references. Every control field uses WithEvents, so an
' event handler in the class can bind to it through a Handles clause and stays bound when the
' field is reassigned. No field gets a value here, so each control and service reference starts as
' Nothing, each Boolean as False and the Integer as 0 until something assigns them.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios.Faturamento.Cadastros
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Compras_Ordem_Compra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Typed by the IContainer interface and Nothing until assigned, so any code that disposes
    ''' through it has to allow for Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Toolbar and its items; the separator fields hold ToolStripSeparator items, which only divide
    ''' the buttons visually.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' A ToolStripDropDownButton shows its own list of menu items when clicked, unlike the plain
    ''' ToolStripButton fields above.
    ''' </summary>
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    ''' <summary>
    ''' Lookups follow a pattern of a label, a Button and a TextBox sharing one suffix, such as
    ''' Fornecedor; keep the three names aligned when adding another.
    ''' </summary>
    Friend WithEvents lbl_Fornecedor As System.Windows.Forms.Label
    Friend WithEvents btn_Fornecedor As System.Windows.Forms.Button
    Friend WithEvents txt_Fornecedor As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents txt_Filial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Carteira As System.Windows.Forms.Label
    Friend WithEvents btn_Carteira As System.Windows.Forms.Button
    Friend WithEvents txt_Carteira As System.Windows.Forms.TextBox
    Friend WithEvents lbl_FrPagto As System.Windows.Forms.Label
    Friend WithEvents btn_FrPagto As System.Windows.Forms.Button
    Friend WithEvents txt_FrPagto As System.Windows.Forms.TextBox
    Friend WithEvents btn_Transportador As System.Windows.Forms.Button
    Friend WithEvents txt_Transportador As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' The ed_ text boxes that follow hold values and a count as strings, so any arithmetic on them
    ''' needs a parse first.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ed_VlTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ed_VlIPI As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents ed_VlProdutos As System.Windows.Forms.TextBox
    Friend WithEvents ed_NrItens As System.Windows.Forms.TextBox
    Friend WithEvents ed_VlICMS As System.Windows.Forms.TextBox
    Friend WithEvents btn_Detalhamento_Itens As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Detalhamento_Parcelas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_OBS As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    ''' <summary>
    ''' LinkLabel fields raise LinkClicked when their link text is clicked, a different event from
    ''' Click on the Button fields.
    ''' </summary>
    Friend WithEvents lkb_Moeda As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Transportador As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Veiculo As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Motorista As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Cotacao As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' Panels; hiding a panel hides every control placed inside it in one step.
    ''' </summary>
    Friend WithEvents pnlIntegracaoSKC_NumerodoControle As System.Windows.Forms.Panel
    Friend WithEvents txt_Nr_Controle As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pnlIntegracaoSKC_OrdemdeTrabalho As System.Windows.Forms.Panel
    Friend WithEvents txt_Ordem_Trabalho As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnlIntegracaoSKC_ContaContabil As System.Windows.Forms.Panel
    Friend WithEvents lbl_Conta_Contabil As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Contabil As System.Windows.Forms.Button
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Contabil As System.Windows.Forms.TextBox
    Friend WithEvents btn_Importar_Doc As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtnPermissaoDepartamento As System.Windows.Forms.ToolStripButton
    Friend WithEvents PnlDepartamento As System.Windows.Forms.Panel
    Friend WithEvents LinkLblDepartamento As System.Windows.Forms.LinkLabel
    Friend WithEvents txt_Departamento As System.Windows.Forms.TextBox
    Friend WithEvents BtnDepartamento As System.Windows.Forms.Button
    Friend WithEvents lbl_Departamento As System.Windows.Forms.Label
    Friend WithEvents txt_NotaEmpenho As System.Windows.Forms.TextBox
    Friend WithEvents LabelNotaEmpenho As System.Windows.Forms.Label
    Friend WithEvents ed_VlFunrural As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label

    ''' <summary>
    ''' At class level Dim means Private; this Integer starts at 0 until assigned.
    ''' </summary>
    Dim Nr_Regime_Apuracao_Custo As Integer
    ''' <summary>
    ''' Private Boolean flags start False, so each behaves as off until set.
    ''' </summary>
    Dim X_Alterou_Valores As Boolean
    Dim X_Impressao_Sem_Autorizacao As Boolean
    Dim X_Permite_Alterar_OC_Autorizada As Boolean
    ''' <summary>
    ''' Public flags can be set by other classes before or after the form is shown; both start
    ''' False.
    ''' </summary>
    Public X_Permite_Alterar_OC_Autorizada_Usuario As Boolean
    Public X_Calcular_Parcelas_De_Acordo_Com_Dt_Entrega As Boolean
    Dim xCopiarDesdobramento As Boolean
    ''' <summary>
    ''' Service and context references start as Nothing; each must be assigned before its first use
    ''' or a NullReferenceException follows.
    ''' </summary>
    Private _departamentoServico As DepartamentoServico
    Private _contextoIoc As BancoContexto
    ''' <summary>
    ''' Typed by the IRepositorioBase interface, so any implementing object can be assigned here.
    ''' </summary>
    Private _contextoRepositorio As Mivorio.Empresarial.DBO.IRepositorioBase
    Private _ordemCompraServico As OrdemCompraServico
    Private _buscarUsuarioServico As BuscarUsuarioServico
    Private _compraConfiguracaoServico As CompraConfiguracaoServico
End Class
