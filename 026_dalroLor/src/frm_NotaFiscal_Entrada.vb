' Declares fields for a Windows Forms form: menu items, panels, labels, text boxes, buttons and a
' combo box, plus form-level flags, counters and service references. The controls are declared
' WithEvents, so handlers bound with Handles clauses follow whichever control instance is
' currently assigned to each field. None of the non-control fields has an initializer here.
' Booleans start as False, Integers as 0, and the String and object references as Nothing until
' some code assigns them. Most members are Friend or Private, while statusOrdemCompra is Public.
Imports AutoMapper
Imports Mivorio.Empresarial.Negocios.Exportacoes.Siproquin
Imports Mivorio.Empresarial.Entities.CDC
Imports Mivorio.Empresarial.Entities.Faturamento.Requisicao
Imports Mivorio.Empresarial.Negocios.Estoque.Calculos
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Negocios.Compras.Providers
Imports Mivorio.Empresarial.Entities.Faturamento.NotaCompra
Imports Mivorio.Empresarial.Repositorio.Faturamentos.NotaCompra
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Faturamentos.Servico
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios.Extensions
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio.Compras
Imports Mivorio.Empresarial.Negocios.Custos
Imports Mivorio.Empresarial.Entities.Cadastros
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios.Empresas.AdequacaoRamoAtividade
Imports Mivorio.Empresarial.Negocios.Estoque.RecalculoEstoque.Builders

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes the control reachable from any code in the same assembly. WithEvents means
    ''' assigning a new menu item to the field detaches Handles-bound handlers from the old item and
    ''' attaches them to the new one.
    ''' </summary>
    Friend WithEvents btn_Atualizar_Observacoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Gerar_GNRE_Substituicao_Tributaria As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_Portador As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents btn_Portador As System.Windows.Forms.Button
    Friend WithEvents lbl_Portador As System.Windows.Forms.Label
    ''' <summary>
    ''' The numbered Panel fields are listed in no numeric order. Field declaration order has no
    ''' effect on where the panels appear, which depends on how each is added to its container's
    ''' Controls collection and on its docking and position properties.
    ''' </summary>
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend WithEvents Panel29 As System.Windows.Forms.Panel
    Friend WithEvents Panel28 As System.Windows.Forms.Panel
    Friend WithEvents Panel27 As System.Windows.Forms.Panel
    Friend WithEvents Panel26 As System.Windows.Forms.Panel
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents Panel31 As System.Windows.Forms.Panel
    Friend WithEvents Panel32 As System.Windows.Forms.Panel
    Friend WithEvents Panel33 As System.Windows.Forms.Panel
    Friend WithEvents Panel34 As System.Windows.Forms.Panel
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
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
    Friend WithEvents btn_Regra_OBS As System.Windows.Forms.Button
    Friend WithEvents txt_NrPeso_Bruto As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents txt_NrPeso_Liquido As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents txt_QtdeVolumes As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents btn_Gerar_Ordem_Servico_Individual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_NrOrdemCarregamento As System.Windows.Forms.TextBox
    Friend WithEvents lab_NrOrdemCompra As System.Windows.Forms.Label
    Friend WithEvents pnl_Tipo_Cte As System.Windows.Forms.Panel
    Friend WithEvents cmb_Tipo_CTe As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Tipo_CTe As System.Windows.Forms.Label
    Friend WithEvents pnl_Tabela_Contabil As System.Windows.Forms.Panel
    Friend WithEvents txt_TabelaContabil As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    ''' <summary>
    ''' From here the control types are written unqualified, such as Panel, Label and TextBox. They
    ''' still declare WithEvents fields with the same Friend access as the fully qualified ones
    ''' above.
    ''' </summary>
    Friend WithEvents Panel51 As Panel
    Friend WithEvents Label56 As Label
    Friend WithEvents ed_ValorImpostoSeletivo As TextBox
    Friend WithEvents Panel57 As Panel
    Friend WithEvents ed_VlTotalNF As TextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents Panel52 As Panel
    Friend WithEvents Label45 As Label
    Friend WithEvents ed_VlBaseICMSST_GRADE As TextBox
    Friend WithEvents Panel53 As Panel
    Friend WithEvents Label44 As Label
    Friend WithEvents ed_VlICMSST_GRADE As TextBox
    Friend WithEvents Panel54 As Panel
    Friend WithEvents ed_VlBaseICMSST_GNRE As TextBox
    Friend WithEvents Label42 As Label
    Friend WithEvents Panel56 As Panel
    Friend WithEvents ed_VlICMSST_GNRE As TextBox
    Friend WithEvents Label41 As Label
    Friend WithEvents ImportarNFeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImportarNFSeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImportarNFComToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImportarCTeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImportarNFCeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Panel55 As Panel
    Friend WithEvents txtVlICMSMonoRet As TextBox
    Friend WithEvents Label58 As Label
    Friend WithEvents Panel58 As Panel
    Friend WithEvents txtVlICMSMonoReten As TextBox
    Friend WithEvents Label60 As Label

    ''' <summary>
    ''' Dim at class level declares a Private field. With no initializer this flag starts as False,
    ''' so any code that reads it before assignment treats it as not set.
    ''' </summary>
    Dim X_Alterou_Valores As Boolean
    ''' <summary>
    ''' Starts at 0 until assigned, so a regime check that runs before the field is loaded sees 0
    ''' rather than a configured value.
    ''' </summary>
    Dim Nr_Regime_Apuracao_Custo As Integer
    Dim X_Permite_NF_Sem_Ordem_Compra As Boolean
    ''' <summary>
    ''' This object reference is Nothing until assigned. Calling any of its members before then
    ''' raises a NullReferenceException.
    ''' </summary>
    Private _buscaEntidadeServico As Mivorio.Empresarial.Negocios.Cadastros.BuscaEntidadeServico

    ''' <summary>
    ''' These Boolean flags all default to False. Each one only takes effect once some code sets it
    ''' to True.
    ''' </summary>
    Dim X_Excluir_Lancamento_CTB_Cancelar_NF As Boolean
    Private X_Excluir_Custos_Cancelar_NF As Boolean
    Dim X_Detalhar_Parcelas_Automatico As Boolean
    Dim X_Detalhar_Custos_Automatico As Boolean
    Dim X_Detalhar_Imposto_Retido_Automatico As Boolean
    ''' <summary>
    ''' Declared as String rather than a numeric type, so comparisons against it are text
    ''' comparisons. It holds Nothing until assigned.
    ''' </summary>
    Dim Nr_Tipo_Empresa As String

    ''' <summary>
    ''' These service and context fields share one rule: each is Nothing until assigned, so the
    ''' assigning code must run before any member of them is used.
    ''' </summary>
    Dim _buscarComprasServico As BuscarComprasServico
    Dim _comprasServico As CompraServico
    ''' <summary>
    ''' Held as a BancoContexto instance under the name _contextoIoc. As with the service fields,
    ''' nothing here creates or disposes it.
    ''' </summary>
    Private _contextoIoc As BancoContexto
    Private _adequacaoRamoAtividadeServico As AdequacaoRamoAtividadeServico
    Private _buscaConfiguracaoPadrao As Mivorio.Empresarial.Repositorio.Padroes.BuscarConfiguracaoPadraoSistemaServico
    ''' <summary>
    ''' Public field, so any code holding a reference to the form can read or overwrite it. VB
    ''' keywords are case-insensitive, so the lowercase "as" is valid. It starts at 0.
    ''' </summary>
    Public statusOrdemCompra as Integer

    ''' <summary>
    ''' Classe para gerenciarmos os filtros "builder" para invoker de recalculoestoque
    ''' </summary>
    Private _filtrosRecalcularEstoqueEnvioDtoBuilder As FiltrosRecalcularEstoqueEnvioDtoBuilder

    ''' <summary>
    ''' Classe resposável por  gerenciar o orquestrador do recalcular estoque
    ''' </summary>
    Dim _empresarialRecalculoEstoqueOrquestradorServico As Mivorio.Empresarial.Negocios.Estoque.Interfaces.IRecalculoEstoqueOrquestradorServico

End Class
