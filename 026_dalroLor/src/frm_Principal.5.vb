' Declares, for the main form's partial class, menu items, one menu separator and two status-bar
' labels as Friend WithEvents fields. Other code can then create them, add them to strips and
' attach handlers with Handles clauses. Each field is Nothing until it is assigned. Friend access
' lets any code in the same assembly reach these controls.
Partial Public Class frm_Principal
    Inherits Form

#Region "auxiliares"
#Region "Menus do cabeçalho"

#Region "Menu Estoque"

#Region "Cadastros"

    ''' <summary>
    ''' WithEvents means that assigning a new ToolStripMenuItem to a field moves any Handles-bound
    ''' handlers to the new instance. Assigning Nothing detaches them, so the field should be set
    ''' once, before the menu is used.
    ''' </summary>
    Friend WithEvents mnu_Estoque_Cadastros_SubGrupos As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Cadastros_Marcas As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Cadastros_Unidades As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Cadastros_Produtos As ToolStripMenuItem
#End Region

#End Region

#Region "Menu Compras"
    ''' <summary>
    ''' Menu item fields are reached by name in event handling. Renaming one means renaming every
    ''' Handles clause that refers to it.
    ''' </summary>
    Friend WithEvents mnu_Compras_Cotacao As ToolStripMenuItem
    Friend WithEvents mnu_Compras_OrdemDeCompra As ToolStripMenuItem

#Region "Relatórios"

    Friend WithEvents mnu_Estoque_Relatorios As ToolStripMenuItem
#End Region

#End Region

#Region "Menu Faturamento"

#End Region

#Region "Menu Relatórios"

#End Region

#Region "Menu Administração"

    Friend WithEvents mnu_Administracao_Backup As ToolStripMenuItem
    Friend WithEvents mnu_Administracao_Script As ToolStripMenuItem
    Friend WithEvents mnu_Administracao_ScriptsAtualizacao As ToolStripMenuItem
    ''' <summary>
    ''' This is a ToolStripSeparator, not a ToolStripMenuItem. It draws a divider line and raises no
    ''' Click of its own, so it cannot stand in for a menu entry.
    ''' </summary>
    Friend WithEvents mnu_Administracao_SeparadorScriptsAtualizacao As ToolStripSeparator
#End Region

#Region "Menu sair"

#End Region

#End Region

#Region "builder das Consultas"
#End Region

#Region "Menu dos botões"

#Region "Menu Atalhos"

#End Region
#End Region

#Region "Menus de contexto"

#Region "cmnu_grupos_precos"
#End Region

#End Region

#Region "LostFocus"


#End Region
#Region "Frames"

#End Region

#Region "Eventos dos TextBox's"

#End Region
#Region "DataGrid's"

#End Region

#Region "Grupo de Tela"

#End Region

#Region "Funcões auxiliares"
#Region "Variaveis genéricas"

#End Region

#End Region
#End Region
    ''' <summary>
    ''' These declarations sit outside the #Region blocks. Their placement does not affect
    ''' behaviour, since regions only fold code in the editor.
    ''' </summary>
    Friend WithEvents mnu_Compras_Relatorios As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_Vendedor As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_Transportador As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Cadastros_Grupos As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_Origem As ToolStripMenuItem
    Friend WithEvents mnu_Compras_Solicitacao As ToolStripMenuItem
    Friend WithEvents mnu_GerenciadorEmpresa_CadUsuario As ToolStripMenuItem
    Friend WithEvents mnu_Gerenciador_Empresa_Conf_Impostos As ToolStripMenuItem
    Friend WithEvents mnu_Gerenciador_Empresa_CadCFOP As ToolStripMenuItem
    Friend WithEvents mnu_Administracao_Programas As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Conta_Corrente As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Prazo_Entrega As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_TipoDeDocumento As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Baixa_Titulos As ToolStripMenuItem
    Friend WithEvents mnu_Exportar As ToolStripMenuItem
    Friend WithEvents mnu_Exportar_Integracao_Contabil As ToolStripMenuItem
    Friend WithEvents mnu_NFE As ToolStripMenuItem
    Friend WithEvents mnu_NFE_ConsultaStatusServiço As ToolStripMenuItem
    Friend WithEvents mnu_NFE_SelecionarCertificado As ToolStripMenuItem
    ''' <summary>
    ''' These two are ToolStripStatusLabel fields. They belong on a StatusStrip rather than a menu,
    ''' and what they show is whatever their Text holds.
    ''' </summary>
    Friend WithEvents st_Periodo As ToolStripStatusLabel
    Friend WithEvents st_UF As ToolStripStatusLabel
    Friend WithEvents mnu_Contabilidade As ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_PlanoDeContas As ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_CME As ToolStripMenuItem
    Friend WithEvents mnu_NFE_Gerenciamento As ToolStripMenuItem
    Friend WithEvents mnu_NFE_Inutilizacao As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Importacoes_Extrato_Banco As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Importacoes_Folha_Pagto As ToolStripMenuItem
End Class
