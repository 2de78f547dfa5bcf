' Declares the controls and private state of the frm_Outras_Notas Windows Forms form. The controls
' are a toolbar with buttons, drop-down buttons and menu items, then text boxes paired with
' labels, lookup buttons and link labels, laid out on numbered panels. After them come fields for
' business services, repositories, system configuration, flags and tax totals. The class inherits
' System.Windows.Forms.Form and carries the DesignerGenerated attribute that Visual Basic uses for
' designer-managed forms. None of the fields has an initializer, so each starts at its type's
' default (Nothing for objects and strings, False for Booleans, zero for numbers) until something
' assigns it.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports ADODB
Imports AutoMapper
Imports MRG.Controls.UI
Imports Newtonsoft.Json.Linq
Imports nMivorio.ServicosBancarios.Abstracao.Utilitario
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Extensoes
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.BD.Tabelas.Contabilidade
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design.Financeiro
Imports Mivorio.Empresarial.DocumentosDigitalizados.Repositorio
Imports Mivorio.Empresarial.DocumentosDigitalizados.Utilitario.Comum
Imports Mivorio.Empresarial.DocumentosEletronicos.Negocios
Imports Mivorio.Empresarial.DocumentosEletronicos.NotaFiscal.Utilitarios
Imports Mivorio.Empresarial.DocumentosEletronicos.Protheus.Negocios
Imports Mivorio.Empresarial.DocumentosEltronicos.Servicos
Imports Mivorio.Empresarial.DocumentosEletronicos.Utilitarios
Imports Mivorio.Empresarial.DocumentosFiscais.Negocios
Imports Mivorio.Empresarial.DocumentosFiscais.Utilitarios.Extensoes
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Auxiliares.Contabilidade
Imports Mivorio.Empresarial.Entities.Cadastros
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Entities.Faturamento.Servico
Imports Mivorio.Empresarial.Entities.Faturamento.Servico.NFCom
Imports Mivorio.Empresarial.Entities.Faturamento.Servico.Rps
Imports Mivorio.Empresarial.Entities.Integracao
Imports Mivorio.Empresarial.Entities.Utilitarios
Imports Mivorio.Empresarial.ExportacaoDiops.Negocio
Imports Mivorio.Empresarial.Integracao.DocumentosEletronicos.Repositorio.Repositorios
Imports Mivorio.Empresarial.IntegracaoDeskManager.Enum
Imports Mivorio.Empresarial.IntegracaoDeskManager.Negocios
Imports Mivorio.Empresarial.IntegracaoDUIMP.Enums
Imports Mivorio.Empresarial.IntegracaoTalroLix.Negocios.ExecutarVendaLb
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil.Negocios
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Estoque.BaixaAutomaticaEstoque
Imports Mivorio.Empresarial.Negocios.Fcp
Imports Mivorio.Empresarial.Negocios.Integracoes.Mercos
Imports Mivorio.Empresarial.Negocios.Integracoes.Zen
Imports Mivorio.Empresarial.TalsaRo.Negocios
Imports Mivorio.Empresarial.TalsaRo.Utilitarios.Tipos
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Servico.DocumentosEdoc
Imports Mivorio.Empresarial.Servico.Webhooks
Imports Mivorio.Empresarial.TabOrder
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.Utilitarios.Enums.NotasFiscais
Imports Mivorio.Empresarial.Utilitarios.Helpers
Imports Mivorio.Empresarial.Utilitarios.Notificacoes.Geo
Imports Mivorio.Empresarial.Utilitarios.Notificacoes.Notificacao
Imports Mivorio.Empresarial.Utilitarios.Notificacoes.Sync
Imports Mivorio.Empresarial.Utilitarios.NotasFiscais.Sefaz
Imports Mivorio.FormBase
Imports Mivorio.IntegradorTerceiroDocFiscal
Imports Mivorio.Utilitarios
Imports Mivorio.ViaCep
Imports System.Data.Linq.SqlClient
Imports Mivorio.Empresarial.BD.Abstracao
Imports Mivorio.Empresarial.IntegracaoApiPE.Negocio
Imports Mivorio.Empresarial.Negocios.Fiscal.Leiaute
Imports Mivorio.Empresarial.Negocios.Fiscal.Validacao
Imports Mivorio.Empresarial.Negocios.Usuarios
Imports Mivorio.Empresarial.TalsaRo.Negocios.Acesso
Imports Mivorio.Empresarial.TalsaRo.Negocios.Assinaturas.Utilidades
Imports Mivorio.Empresarial.TalsaRo.Utilitarios
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas
Imports Mivorio.Empresarial.Repositorio.Padroes
Imports Mivorio.Empresarial.Repositorio.Servicos.Fiscal
Imports Mivorio.Empresarial.Repositorio.Tabelas
Imports nMivorio.ServicosBancarios.Abstracao
Imports Mivorio.Empresarial.Negocios.Faturamento.NFCom
Imports Mivorio.SuporteOnline
Imports Mivorio.Empresarial.Integracao.DocumentosEletronicos.Negocios.Apis
Imports Mivorio.Empresarial.DocumentosEletronicos.Negocios.TerraIngressos
Imports Mivorio.Empresarial.Utilitarios.CReST
Imports Mivorio.Empresarial.Negocios.Tabelas
Imports Mivorio.Empresarial.Repositorio.CTe
Imports Mivorio.Empresarial.Repositorio.Faturamentos.PedidoVenda
Imports Mivorio.Empresarial.TalsaRo.Utilitarios.Xml
Imports Mivorio.Empresarial.Repositorio.Intregracoes.Loja.TalroLix
Imports Mivorio.Empresarial.Utilitarios.Extensoes
Imports Mivorio.Empresarial.Utilitarios.Enums.Fiscal
Imports Mivorio.Empresarial.Negocios.Integracoes.Protheus
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Utilitarios.Enums.ReformaTributaria
Imports Mivorio.Empresarial.Negocios.Outros.Transportadora
Imports Mivorio.Empresarial.Entities.Outros.Transportadora
Imports Mivorio.Empresarial.Entities.Abstracao
Imports Mivorio.Empresarial.Utilitarios.Enums.Empresas
Imports Mivorio.Empresarial.Utilitarios.Enums.GerenciadorEmrepsa
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Utilitarios.Enums.TabelaIntegracao
Imports Mivorio.Empresarial.Repositorio.Intregracoes
Imports System.Security
Imports Mivorio.Empresarial.Utilitarios.Enums.Mensagens
Imports Mivorio.Empresarial.Interfaces.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Interfaces
Imports Mivorio.Empresarial.Utilitarios.Enums.Financeiro
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamentos.PedidoVendas
Imports Mivorio.Empresarial.Faturamento.Interfaces.Outras_Notas.Produtos
Imports Mivorio.Empresarial.Negocios.Emails
Imports Mivorio.Empresarial.Repositorio.Padroes.Commands
Imports Mivorio.Empresarial.Repositorio.Conta_Corrente.CodigoCEI

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Top toolbar of the form. The ToolStripButton, ToolStripSeparator and ToolStripDropDownButton
    ''' fields below are ToolStrip items, which appear on screen only once they are added to a
    ''' ToolStrip's Items or a drop-down's DropDownItems collection.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' Declared Friend WithEvents, like most controls here, so any code in the same assembly can
    ''' read or replace it. Assigning a new instance to a WithEvents field detaches every
    ''' Handles-clause handler from the old object and attaches it to the new one.
    ''' </summary>
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Separators raise no commands; they only split the toolbar buttons into visual groups.
    ''' </summary>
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
    ''' A ToolStripDropDownButton shows its DropDownItems list when clicked, so the
    ''' ToolStripMenuItem fields declared further down become reachable only through such a list.
    ''' </summary>
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    ''' <summary>
    ''' Label, lookup button and text box for the entity. The same three-part pattern repeats for
    ''' filial, carteira, forma de pagamento, transportador, tipo de documento, veículo, tipo and
    ''' finalidade da NFe, frete and intermediador pagador.
    ''' </summary>
    Friend WithEvents lbl_Entidade As System.Windows.Forms.Label
    Friend WithEvents btn_Entidade As System.Windows.Forms.Button
    Friend WithEvents txt_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents ed_Filial As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ed_Documento As System.Windows.Forms.TextBox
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
    Friend WithEvents btn_Detalhamento_Itens As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Detalhamento_Parcelas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Integracao_Contabil As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Despite its name this field is a ToolStripSeparator, not a menu item; ToolStripMenuItem10,
    ''' ToolStripMenuItem11 and ToolStripMenuItem12 are separators as well.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txt_OBS As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Discount, other charges, freight and insurance are plain TextBox controls, so their values
    ''' arrive as strings and must be parsed before any arithmetic. An empty box does not parse as a
    ''' number.
    ''' </summary>
    Friend WithEvents txt_VlDesconto As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txt_VlOutras As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txt_VlFrete_NF As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txt_VlSeguro As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Exit time is held in a TextBox rather than a date or time picker, so its format is not
    ''' enforced by the control itself.
    ''' </summary>
    Friend WithEvents lab_Hora_Saida As System.Windows.Forms.Label
    Friend WithEvents txt_Hora_Saida As System.Windows.Forms.TextBox
    Friend WithEvents txt_Especie As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txt_Marca As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btn_Detalhamento_Servicos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Nota As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Status As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents ed_Status As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_CancelaNF As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Issue and posting dates are free-text TextBox controls; any date logic has to convert their
    ''' Text first and cope with text that is not a valid date.
    ''' </summary>
    Friend WithEvents txt_DtEmissao As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtLancamento As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents lbl_TipoDoc As System.Windows.Forms.Label
    Friend WithEvents btn_TipoDoc As System.Windows.Forms.Button
    Friend WithEvents txt_TipoDoc As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Operacao As System.Windows.Forms.Label
    Friend WithEvents ed_Lancamento_Faturamento As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_NFE As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ed_Status_NFE As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents ed_NFE As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtSaida As System.Windows.Forms.TextBox
    Friend WithEvents lab_DtSaida As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents ed_NrProtocoloNFE As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Drop-down grouping the NFe query entries, such as btn_ConsultaNFE and
    ''' btn_Consulta_ReciboNFE.
    ''' </summary>
    Friend WithEvents btn_Nfe_Detalhes As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_ConsultaNFE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Consulta_ReciboNFE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_Veiculo As System.Windows.Forms.TextBox
    Friend WithEvents btn_Veiculo As System.Windows.Forms.Button
    Friend WithEvents lbl_Veiculo As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    ''' <summary>
    ''' Net weight, gross weight and volume count are also TextBox controls, with the same parsing
    ''' needs as the monetary fields.
    ''' </summary>
    Friend WithEvents txt_NrPeso_Liquido As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrPeso_Bruto As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents txt_QtdeVolumes As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Importar_Doc As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Drop-down that groups the viewing entries such as btn_VisualizarNF and btn_VisualizarDanfe.
    ''' </summary>
    Friend WithEvents btn_Visualiza As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_VisualizarNF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_VisualizarDanfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Tax totals (ICMS, Funrural, IPI, ICMS substitution and their bases, item count and II) are
    ''' shown in TextBox controls, which can be typed into unless ReadOnly or Enabled is set on
    ''' them.
    ''' </summary>
    Friend WithEvents ed_VlICMS As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ed_VlFunrural As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ed_VlIPI As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents ed_VlICMS_Subst As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents ed_VlBase_ICMS As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents ed_VlBase_ICMS_Subst As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents ed_NrItens As System.Windows.Forms.TextBox
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents ed_VlII As System.Windows.Forms.TextBox
    Friend WithEvents txt_Tipo_NFe As System.Windows.Forms.TextBox
    Friend WithEvents btn_Tipo_NFe As System.Windows.Forms.Button
    Friend WithEvents lbl_Tipo_NFe As System.Windows.Forms.Label
    Friend WithEvents txt_Finalidade_NFe As System.Windows.Forms.TextBox
    Friend WithEvents btn_Finalidade_NFe As System.Windows.Forms.Button
    Friend WithEvents lbl_Finalidade_NFe As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    ''' <summary>
    ''' From here on, fields are declared with short type names such as Label and TextBox instead of
    ''' fully qualified ones.
    ''' </summary>
    Friend WithEvents Label46 As Label
    Friend WithEvents Label45 As Label
    Friend WithEvents txt_VlFrete_Conhecimento As TextBox
    Friend WithEvents btn_NFe_VisualizarXML As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents btn_Receituario As ToolStripButton
    Friend WithEvents lbl_Frete As Label
    Friend WithEvents btn_Frete As Button
    Friend WithEvents Label10 As Label
    Friend WithEvents txt_Frete As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents btn_Imprimir_Romaneio As ToolStripMenuItem
    Friend WithEvents btn_Complementares As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As ToolStripSeparator
    Friend WithEvents btn_Estornar_Chegada_Mercadoria As ToolStripMenuItem
    Friend WithEvents btn_UF_Consumo_Produtos As ToolStripMenuItem
    ''' <summary>
    ''' These panels are named only by number. Nothing in these declarations ties a panel number to
    ''' the controls declared near it, so the number is not a guide to layout order.
    ''' </summary>
    Friend WithEvents Panel43 As Panel
    Friend WithEvents Panel42 As Panel
    Friend WithEvents Panel41 As Panel
    Friend WithEvents Panel40 As Panel
    Friend WithEvents Panel39 As Panel
    Friend WithEvents Panel38 As Panel
    Friend WithEvents Panel37 As Panel
    Friend WithEvents Panel36 As Panel
    Friend WithEvents Panel35 As Panel
    Friend WithEvents Panel34 As Panel
    Friend WithEvents Panel33 As Panel
    Friend WithEvents Panel32 As Panel
    Friend WithEvents Panel31 As Panel
    Friend WithEvents Panel30 As Panel
    Friend WithEvents Panel29 As Panel
    Friend WithEvents Panel28 As Panel
    Friend WithEvents Panel27 As Panel
    Friend WithEvents Panel26 As Panel
    Friend WithEvents Panel25 As Panel
    Friend WithEvents Panel24 As Panel
    Friend WithEvents Panel23 As Panel
    Friend WithEvents Panel22 As Panel
    Friend WithEvents Panel21 As Panel
    Friend WithEvents Panel20 As Panel
    Friend WithEvents Panel19 As Panel
    Friend WithEvents Panel18 As Panel
    Friend WithEvents Panel17 As Panel
    Friend WithEvents Panel16 As Panel
    Friend WithEvents Panel15 As Panel
    Friend WithEvents Panel14 As Panel
    Friend WithEvents Panel13 As Panel
    Friend WithEvents Panel12 As Panel
    Friend WithEvents Panel11 As Panel
    Friend WithEvents Panel10 As Panel
    Friend WithEvents Panel9 As Panel
    Friend WithEvents Panel8 As Panel
    Friend WithEvents Panel7 As Panel
    Friend WithEvents Panel6 As Panel
    Friend WithEvents Panel5 As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lay_Produto As Panel
    Friend WithEvents ToolStripMenuItem11 As ToolStripSeparator
    Friend WithEvents btn_ImprimirContrato As ToolStripMenuItem
    Friend WithEvents btn_ImprimirDistrato As ToolStripMenuItem
    Friend WithEvents Panel44 As Panel
    Friend WithEvents txt_VlAdicionalUnitario As TextBox
    Friend WithEvents Label37 As Label
    Friend WithEvents Label53 As Label
    ''' <summary>
    ''' LinkLabel controls raise LinkClicked when their link text is clicked, which gives the label
    ''' a clickable action beside its caption.
    ''' </summary>
    Friend WithEvents lkb_Tipo_Documento As LinkLabel
    Friend WithEvents btn_VisualizarDanfeSimplficado As ToolStripMenuItem
    Friend WithEvents lkb_Entidade As LinkLabel
    Friend WithEvents lkb_Filial As LinkLabel
    Friend WithEvents lkb_Forma_Pagamento As LinkLabel
    ''' <summary>
    ''' The Sintegra panel and its controls are Private WithEvents, unlike the Friend controls
    ''' around them, so only code inside this class can reach them.
    ''' </summary>
    Private WithEvents pnlSintegra As System.Windows.Forms.Panel
    Private WithEvents txtSintegra As System.Windows.Forms.TextBox
    Private WithEvents LabelSintegra As System.Windows.Forms.Label
    Private WithEvents btnSintegra As System.Windows.Forms.Button
    Private WithEvents lblSintegra As System.Windows.Forms.Label
    Friend WithEvents Panel74 As Panel
    Friend WithEvents Panel73 As Panel
    Friend WithEvents Panel72 As Panel
    Friend WithEvents Panel75 As Panel
    ''' <summary>
    ''' A FlowLayoutPanel places its child controls one after another in its flow direction,
    ''' wrapping as needed. A child with Visible set to False takes no space, so hiding one closes
    ''' the gap.
    ''' </summary>
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Panel52 As System.Windows.Forms.Panel
    Friend WithEvents txtDtPrevisaoEntrega As System.Windows.Forms.TextBox
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Panel76 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Totals for FUST and Funttel, each kept on its own panel.
    ''' </summary>
    Friend WithEvents ed_VlTotalFUST As System.Windows.Forms.TextBox
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Panel77 As System.Windows.Forms.Panel
    Friend WithEvents ed_VlTotalFunttel As System.Windows.Forms.TextBox
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Panel71 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Base and amount fields for imposto seletivo, base for IBS/CBS, and the municipal IBS, state
    ''' IBS and CBS amounts each sit on their own panel, like the product and invoice totals after
    ''' them.
    ''' </summary>
    Friend WithEvents ed_ValorBaseImpostoSeletivo As System.Windows.Forms.TextBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Panel70 As System.Windows.Forms.Panel
    Friend WithEvents ed_ValorImpostoSeletivo As System.Windows.Forms.TextBox
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Panel69 As System.Windows.Forms.Panel
    Friend WithEvents ed_ValorBaseIbsCbs As System.Windows.Forms.TextBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Panel68 As System.Windows.Forms.Panel
    Friend WithEvents ed_ValorIbsMunicipal As System.Windows.Forms.TextBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Panel67 As System.Windows.Forms.Panel
    Friend WithEvents ed_ValorIbsEstadual As System.Windows.Forms.TextBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Panel66 As System.Windows.Forms.Panel
    Friend WithEvents ed_ValorCbs As System.Windows.Forms.TextBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Panel65 As System.Windows.Forms.Panel
    Friend WithEvents ed_VlProdutos As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Panel64 As System.Windows.Forms.Panel
    Friend WithEvents ed_VlTotalNF As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents btn_Boleto As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The identifier uses accented letters, which Visual Basic allows; every reference must repeat
    ''' the exact accented spelling.
    ''' </summary>
    Friend WithEvents InformaçõesAgropecuáriasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel78 As System.Windows.Forms.Panel
    Friend WithEvents txtIntermediadorPagador As TextBox
    Friend WithEvents btnIntermediadorPagador As Button
    Friend WithEvents lblIntermediadorPagador As Label
    Friend WithEvents Label70 As Label
    Friend WithEvents ReimpressaoDanfeXMLToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents pnlDispensadoLicicacao As Panel
    ''' <summary>
    ''' A ComboBox reports SelectedIndex -1 and SelectedItem Nothing while nothing is chosen, so
    ''' readers of this box must handle the no-selection case.
    ''' </summary>
    Friend WithEvents cmbDispensadoLicicacao As ComboBox
    Friend WithEvents Label71 As Label
    Friend WithEvents ReferenciarDFeEntesGovernamentaisToolStripMenuItem As ToolStripMenuItem

#Region "CONSTRUTOR"


#End Region

#Region "Declarações"

#Region "Variaveis Publicas"

#End Region

#Region "Recordsets"

#End Region

#Region "Váriáveis de Origem"
    ''' <summary>
    ''' Integer that starts at 0 until assigned.
    ''' </summary>
    Private Nr_Regime_Apuracao_Custo As Integer

#End Region

#Region "Váriáveis"

    ''' <summary>
    ''' Starts as Nothing, so a list must be created before anything is added; calling Add on the
    ''' unassigned field throws a NullReferenceException.
    ''' </summary>
    Private Lista_Documentos_Importados As List(Of Documentos_Importados)

    ''' <summary>
    ''' Service references start as Nothing. Any use before assignment throws a
    ''' NullReferenceException, so they have to be set before the form's logic calls into them.
    ''' </summary>
    Private _notaFiscalVendaServico As Negocios.Faturamento.NotaFiscalVendaServico
    ''' <summary>
    ''' Same type as _buscarOutrasNotasServico further down, but a separate field; assigning one
    ''' leaves the other Nothing.
    ''' </summary>
    Private _buscaOutrasNotasServico As BuscarOutrasNotasServico
    Private _reimpressaoDanfeServico As Negocios.ReimpressaoDanfe.ReimpressaoDanfeServico
    Private _nfComunicacaoServico As NFComunicacaoServico
    Private _nfcomQrCodeServico As NFComQrCodeServico


#Region "PEDIDO NA TELA DE ENTRADA DA NF "
    ''' <summary>
    ''' DataSet that is Nothing until assigned; code reading its Tables must run after it is filled.
    ''' </summary>
    Private Ds_Grade_Tributaria As DataSet
    ''' <summary>
    ''' Boolean flags in this group all start False.
    ''' </summary>
    Private X_Alterou_Valores As Boolean
    ''' <summary>
    ''' Byte holds only 0 through 255 and starts at 0; assigning a value outside that range raises
    ''' an OverflowException under default checking.
    ''' </summary>
    Private X_Gera_Danfe_Paisagem_Retrato As Byte
    ''' <summary>
    ''' Held as String, so it starts as Nothing and any numeric use requires a conversion.
    ''' </summary>
    Private Vl_Pre_Emprego As String
    ''' <summary>
    ''' 64-bit integer that starts at 0.
    ''' </summary>
    Private Cod_Tipo_Empresa As Int64
    Private X_Nota_Importacao As Boolean
    Private X_Estoque_Futuro As Boolean
    Private X_Credito_IPI As Boolean
    Private X_Data_Hora_Saida_NF As Boolean

    ''' <summary>
    ''' These totals are stored as strings, not numbers. They start as Nothing, and summing them
    ''' needs a conversion first, or + will concatenate text instead of adding.
    ''' </summary>
    Private Vl_ICMS_Total_NF As String
    Private Vl_II_Total_NF As String
    Private Vl_Pis_Total_NF As String
    Private Vl_Cofins_Total_NF As String
    Private Vl_Outras_Adicoes As String

#End Region

#Region "Naturezas dos Itens"

#End Region

#End Region

#Region "Declaração de Variáveis Locais"

#Region "variaveis Documento_Fatura"

#End Region

#Region "variaveis Contra Ordem"

#End Region


    ''' <summary>
    ''' Public field, so any code holding a reference to the form can set it, for example before
    ''' showing it; it starts False.
    ''' </summary>
    Public X_Entrega_Futura As Boolean

#Region "Declarações para o Comprovante de Recebimento"

#End Region


    ''' <summary>
    ''' Configuration, repository and service fields below start as Nothing and are only usable
    ''' after assignment.
    ''' </summary>
    Private _configuracoesPadroesSistema As Entities.Padroes.ConfiguracoesPadraoSistema
    Private _repositorioPadroes As PadroesRepositorio
    Private _outrasNotasServico As Negocios.Faturamento.Outras_Notas.OutrasNotasServico
    Private _faturamentoRepositorio As FaturamentoRepositorio
    Private _financeiroRepositorio As FinanceiroRepositorio
    Private _entidadeRepositorio As EntidadeRepositorio
    ''' <summary>
    ''' Separate from _buscaOutrasNotasServico despite the shared type; each must be assigned on its
    ''' own.
    ''' </summary>
    Private _buscarOutrasNotasServico As BuscarOutrasNotasServico
    Private _reformaTributariaServico As ReformaTributariaServico
    Private _faturamentoServicoBusca As FaturamentoServicoBusca

    ''' <summary>
    ''' Starts False; the field is private, so only this class can set or read it.
    ''' </summary>
    Private cancelarOperacao As Boolean

#End Region

#Region "Váriaveis Recordset"
    ''' <summary>
    ''' Dim at class level in a class is Private, so this context field is visible only inside the
    ''' form.
    ''' </summary>
    Dim _contexto As BancoContexto
    ''' <summary>
    ''' Public Integer that starts at 0 and can be read or written from outside the form.
    ''' </summary>
    Public statusOrdemCompra As Integer

#End Region
    Private _materialRepositorio As MaterialRepositorio
    ''' <summary>
    ''' Starts as Nothing until assigned.
    ''' </summary>
    Private naturezaEstoque As Cme

    Private _integracaoZen As IntegracaoZenServico


    ''' <summary>
    ''' An enum field starts at the value 0, whether or not ETipoIntegracaoEdoc names a member with
    ''' that value.
    ''' </summary>
    Private _tipoIntegracaoEdoc As ETipoIntegracaoEdoc
    Private _classificacaoTributariaServico As Negocios.Contabilidade.ClassificacaoTributariaServico
    Private _fcpServico As FcpServico

    ''' <summary>
    ''' Repository and service references start as Nothing, like the others above.
    ''' </summary>
    Private _repositorio As RepositorioBaseEmpresarial
    Private _buscaFaturamentoServico As BuscaFaturamentoServico
    ''' <summary>
    ''' Integer that starts at 0 until assigned.
    ''' </summary>
    Private tipoEnteGovernamental As Integer

    ''' <summary>
    ''' Payment-method state used together with _lancamentoValidacoes and _validacaoFormaPagamento;
    ''' the object fields start as Nothing.
    ''' </summary>
    Private _formaPagamento As FormaPagamento
    Private _lancamentoValidacoes As Negocios.Faturamento.LancamentoFormaPagamentoValidacoesServico
    Private _validacaoFormaPagamento As RetornoValidacaoFormaPagamento

    ''' <summary>
    ''' Reference that starts as Nothing until assigned.
    ''' </summary>
    Private _lancamentoServico As Negocios.Faturamento.PagamentoLancamentoServico

    ''' <summary>
    ''' Starts at 0 until a value is stored.
    ''' </summary>
    Private _codigoUltimaTransferencia As Integer
#End Region

End Class
