' Declares the main form's menu entries and separators as fields of the partial form class, each
' typed as a Windows Forms ToolStripMenuItem or ToolStripSeparator. Every field is declared
' WithEvents, so a method in the class with a Handles clause naming one of them is attached when
' the field is assigned and detached when it is reassigned or set to Nothing. Each field is
' Nothing until assigned, so touching its members earlier throws a NullReferenceException.
Imports System.Data.Linq.SqlClient
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic.CompilerServices
Imports MRG.Controls.UI
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.MercosMobile
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.ADO
Imports Mivorio.Empresarial.Entities.ADO.Implementacao
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.DBO
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.Empresarial.Repositorio
Imports Microsoft.Web.WebView2.WinForms
Imports Newtonsoft.Json

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Friend access lets any code in the same assembly read or replace these items, and replacing
    ''' one moves any Handles-bound handlers onto the new object.
    ''' </summary>
    Friend WithEvents mnu_Estoque_Relatorios_EstoqueGeral_Estoque_Minimo As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The three faturamento entries declared from here hold separate item objects, so each can be
    ''' enabled, hidden or handled on its own.
    ''' </summary>
    Friend WithEvents mnu_Faturamento_Impressao_Coletiva_Notas_Fiscais As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Agrupado_Notas_Fiscais_Venda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Agrupado_Notas_Fiscais_Outras As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The four mnu_Janela items have no nesting of their own here; which menu shows them depends
    ''' on the item collection they are added to, not on the declaration.
    ''' </summary>
    Friend WithEvents mnu_Janela_CTE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Janela_Cereais As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Janela_PDV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Janela_CRM As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The number in a separator's name does not set its place, since a separator shows where it
    ''' sits in its parent's item collection.
    ''' </summary>
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_Faturamento_Relatorios_Pedidos_Natureza_de_Estoque As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes_Origem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_PreVenda_Normal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_PreVenda_Simplificada As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_PreVenda_Configuracoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios_Entidades As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios_Contatos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_Cadastro_de_Complementares As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Tabela_Frete_PedidoWeb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Metas_Venda_Produto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Metas_Venda_Produtos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Produtos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_GerenciadorEmpresa_PeriodoContabil As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These three contingency status items share one prefix but stay distinct fields, so a Handles
    ''' clause can bind them to one method or to three.
    ''' </summary>
    Friend WithEvents mnu_NFE_ConsultaStatusServicoContingencia_Scan As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_NFE_ConsultaStatusServicoContingencia_SVCAN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_NFE_ConsultaStatusServicoContingencia_SVCRS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Tipo_Orcamento As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Declared as 4, 3, 2 in that order; menu position comes from insertion order in the parent
    ''' collection, not from this ordering.
    ''' </summary>
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_Compras_Sugestao_Compra As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_EstoqueGeral_Minimo_Maximo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Compras_Relatorios_Compras_Qualificacao_Fornecedor As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The item that holds custom options and the one that adds a new option are separate fields,
    ''' so either can be changed without touching the other.
    ''' </summary>
    Friend WithEvents mnu_Opcao_Personalizada As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Opcao_Personalizada_Adicionar_Nova_Opcao As System.Windows.Forms.ToolStripMenuItem
End Class
