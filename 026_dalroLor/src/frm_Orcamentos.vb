' Declares frm_Orcamentos as a partial Windows Forms class marked DesignerGenerated. The class
' holds the window's toolbar buttons, drop-down menu items, text boxes, labels, panels and
' status-bar items as Friend WithEvents fields, which makes them reachable across the assembly and
' lets handlers bind to them through Handles clauses. After the controls come private repository,
' service, flag and text fields that hold the form's working state. No field here is given a
' value, so each starts at its type default until code assigns it: Nothing for objects and
' strings, False for Booleans and zero for numbers.
Imports ADODB
Imports Mivorio.Empresarial.Design.ViewModels.Faturamentos.Parcelas
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Utilitarios
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Padroes

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the container for designer components. As a private object field it is Nothing until
    ''' assigned, so any code that disposes through it has to check for Nothing first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Because this field and the other control fields are WithEvents, assigning a new control to
    ''' the field detaches Handles-bound handlers from the old instance and attaches them to the new
    ''' one. While the field is Nothing, no handler fires.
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
    ''' Typed as a drop-down button rather than a plain ToolStripButton, so it can carry menu items
    ''' in its DropDownItems collection instead of acting on a single click.
    ''' </summary>
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Cliente As System.Windows.Forms.Button
    Friend WithEvents txt_Cliente As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents ed_Filial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Carteira As System.Windows.Forms.Label
    Friend WithEvents btn_Carteira As System.Windows.Forms.Button
    Friend WithEvents txt_Carteira As System.Windows.Forms.TextBox
    Friend WithEvents lbl_FrPagto As System.Windows.Forms.Label
    Friend WithEvents btn_FrPagto As System.Windows.Forms.Button
    Friend WithEvents txt_FrPagto As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Transportador As System.Windows.Forms.Label
    Friend WithEvents btn_Transportador As System.Windows.Forms.Button
    Friend WithEvents txt_Transportador As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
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
    ''' <summary>
    ''' Menu items such as this raise Click when chosen, and being WithEvents they can be handled by
    ''' field name in the same way as the toolbar buttons.
    ''' </summary>
    Friend WithEvents btn_Detalhamento_Itens As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Detalhamento_Parcelas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_OBS As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txt_VlFrete_NF As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txt_Impostos As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txt_Validade As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btn_Detalhamento_Servicos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbl_Status As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents ed_Status As System.Windows.Forms.TextBox
    Friend WithEvents lbl_PrEntrega As System.Windows.Forms.Label
    Friend WithEvents btn_PrEntrega As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_PrEntrega As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Vendedor As System.Windows.Forms.Label
    Friend WithEvents btn_Vendedor As System.Windows.Forms.Button
    Friend WithEvents txt_Vendedor As System.Windows.Forms.TextBox
    Friend WithEvents txt_Cabecalho As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txt_DtEntrega As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtEmissao As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Like btn_Detalhamento, this is a drop-down button, so the menu items declared alongside it
    ''' can be listed under it rather than placed directly on the toolbar.
    ''' </summary>
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_ImprimirOrcamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Imprimir_DAV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_Atencao As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents ed_VlTotal_Desconto As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Frete As System.Windows.Forms.Label
    Friend WithEvents btn_Frete As System.Windows.Forms.Button
    Friend WithEvents txt_Frete As System.Windows.Forms.TextBox
    Friend WithEvents txt_Cliente_Digitado As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents ed_VlServicos As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A StatusStrip docks to the bottom of its form by default. The ToolStripStatusLabel fields
    ''' that follow are the text items it can host.
    ''' </summary>
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    ''' <summary>
    ''' Each of these status labels shows only what its Text property is set to, so until code fills
    ''' them in, the status bar stays blank.
    ''' </summary>
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txt_VlDesconto As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txt_DtVencimento As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite its name, this field is typed as a ToolStripSeparator, so it draws a divider and has
    ''' no click behavior of its own. ToolStripMenuItem3 and ToolStripMenuItem4 are declared the
    ''' same way.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Rastreamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Imprimir_Romaneio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Abrir_Ordem_Servico As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbl_Obra As System.Windows.Forms.Label
    Friend WithEvents txt_Obra As System.Windows.Forms.TextBox
    Friend WithEvents btn_Obra As System.Windows.Forms.Button
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents ed_VlICMS_Subst As System.Windows.Forms.TextBox
    Friend WithEvents btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Importar_Lancamentos_Anteriores As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lay_Produto As System.Windows.Forms.Panel
    Friend WithEvents Panel26 As System.Windows.Forms.Panel
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents btn_Importar_Doc As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Cliente_Nome As System.Windows.Forms.Label
    Friend WithEvents Panel27 As System.Windows.Forms.Panel
    Friend WithEvents txt_Contato As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents btn_Contato As System.Windows.Forms.Button
    Friend WithEvents lbl_Contato As System.Windows.Forms.Label
    Friend WithEvents lbl_Cliente_Fantasia As System.Windows.Forms.Label
    Friend WithEvents Panel28 As System.Windows.Forms.Panel
    Friend WithEvents txt_Moeda As System.Windows.Forms.TextBox
    Friend WithEvents btn_Moeda As System.Windows.Forms.Button
    Friend WithEvents lbl_Moeda As System.Windows.Forms.Label
    Friend WithEvents btnAgendaCompromisso As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnGerarContrato As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlValorFreteFob As System.Windows.Forms.Panel
    Friend WithEvents txtValorFreteFOB As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lbkSaldoVendedor As System.Windows.Forms.Label
    Friend WithEvents lbVlFcpSt As System.Windows.Forms.Label
    Friend WithEvents ed_VlFcpSt As System.Windows.Forms.TextBox
    Friend WithEvents btnFormasMultiplasPagamento As System.Windows.Forms.Button
    Friend WithEvents pnlEnderecoEntrega As System.Windows.Forms.Panel
    Friend WithEvents lblEnderecoEntrega As System.Windows.Forms.Label
    Friend WithEvents txtEnderecoEntrega As System.Windows.Forms.TextBox
    Friend WithEvents btnEnderecoEntrega As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    ''' <summary>
    ''' From here on the control types are written without a namespace, so the compiler resolves
    ''' Panel, TextBox and Label through imports rather than by full qualification.
    ''' </summary>
    Friend WithEvents Panel30 As Panel
    Friend WithEvents txtUltimaClassificacao As TextBox
    Friend WithEvents LabelUltimaClassificacao As Label
    Friend WithEvents lblUltimaCompra As Label
    Friend WithEvents lblSaldoAdiantamento As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents ed_ValorBaseIbsCbs As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents ed_ValorIbsEstadual As TextBox
    Friend WithEvents Label23 As Label
    Friend WithEvents ed_ValorCbs As TextBox
    Friend WithEvents ed_ValorBaseImpostoSeletivo As TextBox
    Friend WithEvents Label26 As Label
    Friend WithEvents ed_ValorImpostoSeletivo As TextBox
    Friend WithEvents Label31 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents ed_ValorIbsMunicipal As TextBox

    ''' <summary>
    ''' Unlike the control fields, this and the other repository and service references are plain
    ''' Private fields without WithEvents. None of their events can be bound through Handles, and
    ''' each stays Nothing until assigned.
    ''' </summary>
    Private _entidadeRepositorio As Mivorio.Empresarial.Repositorio.Cadastros.EntidadeRepositorio
    ''' <summary>
    ''' A class-level Dim declares a Private field. These X_ Boolean flags start as False, so each
    ''' one reads as off until code sets it.
    ''' </summary>
    Dim X_Alterou_Valores As Boolean
    Dim X_OBS_Carteira_NF As Boolean
    Dim X_OBS_FrPagto_NF As Boolean
    Dim X_OBS_Vendedor_NF As Boolean
    ''' <summary>
    ''' The String fields start as Nothing rather than holding text, so any code that reads them
    ''' before assignment must allow for Nothing.
    ''' </summary>
    Dim Ds_Validade_Padrao As String
    Dim Ds_Impostos_Padrao As String
    Dim Cod_Status_Padrao As String
    Dim Ds_Status_Padrao As String
    Dim Cd_Situacao As String
    Dim Ds_Situacao As String
    Dim X_PDV As Boolean
    Dim X_Obrigar_Situacao As Boolean
    ''' <summary>
    ''' An Int64 field, so it starts at 0 until a value is assigned.
    ''' </summary>
    Dim Nr_Relatorio_Padrao As Int64
    ''' <summary>
    ''' Each of these references is typed by its full namespace path. Replacing one of them changes
    ''' what every later use within the same form instance reaches.
    ''' </summary>
    Private _orcamentoRepositorio As Mivorio.Empresarial.Repositorio.Faturamentos.Orcamentos.OrcamentoRepositorio
    Private _reformaTributariaServico As Mivorio.Empresarial.Negocios.ReformaTributaria.ReformaTributariaServico
    Private _classificacaoTributariaServico As Mivorio.Empresarial.Negocios.Contabilidade.ClassificacaoTributariaServico
    Private _notaFiscalVendaServico As Mivorio.Empresarial.Negocios.Faturamento.NotaFiscalVendaServico
    Private _orcamentoServico As Mivorio.Empresarial.Negocios.Faturamento.Orcamento.OrcamentoServico
    Private _buscaOrcamentoServico As Mivorio.Empresarial.Repositorio.Faturamentos.Orcamentos.BuscaOrcamentoServico
    ''' <summary>
    ''' Unlike its neighbours, this type name is unqualified and is resolved through the file's
    ''' imports.
    ''' </summary>
    Private _buscaConfiguracaoPadrao As BuscarConfiguracaoPadraoSistemaServico
    Private _empresaRepositorio As Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa.EmpresaRepositorio
    Private _contexto As Mivorio.Empresarial.BD.BancoContexto

    ''' <summary>
    ''' A Double that starts at 0.0. Binary floating point cannot store most decimal fractions
    ''' exactly (0.1, for example), so a percentage held here can carry small rounding error when
    ''' multiplied into amounts.
    ''' </summary>
    Private percentualDesconto As Double

    Private _entidadeServico As BuscaEntidadeServico
    ''' <summary>
    ''' _faturamentoConfiguracao and _repositorioFaturamento share the FaturamentoRepositorio type
    ''' but are independent fields. Assigning one leaves the other Nothing, and the two may refer to
    ''' different instances.
    ''' </summary>
    Private _faturamentoConfiguracao As Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoRepositorio

    ''' <summary>
    ''' Holds a type from the BD.Tabelas namespace, which makes it a record-like value rather than a
    ''' service. It is Nothing until assigned, so members must be read only after a value is in
    ''' place.
    ''' </summary>
    Private _formaPagamento As Mivorio.Empresarial.BD.Tabelas.FormaPagamento
    Private _repositorioFaturamento As Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoRepositorio
    ''' <summary>
    ''' _pagamentoLancamentoServico and _lancamentoServico are both PagamentoLancamentoServico
    ''' fields. Each is set separately, so code that uses one does not see an instance assigned only
    ''' to the other.
    ''' </summary>
    Private _pagamentoLancamentoServico As Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico
    Private _lancamentoValidacoes As Mivorio.Empresarial.Negocios.Faturamento.LancamentoFormaPagamentoValidacoesServico
    ''' <summary>
    ''' Unlike the service fields around it, this holds a RetornoValidacaoFormaPagamento result
    ''' object. It keeps the last value assigned to it for the life of the form instance, until it
    ''' is reassigned or cleared.
    ''' </summary>
    Private _validacaoFormaPagamento As Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento
    Private _lancamentoServico As Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico
End Class
