' Declares the main form's menu item fields, within one part of a partial class whose other parts
' share these fields. Each field is declared WithEvents and holds Nothing until some code assigns
' a ToolStripMenuItem to it. Friend access lets code elsewhere in the assembly reach the items
' directly. Because the Inherits clause appears here, any other part of the class that also names
' a base class must name this same Form type.
Partial Public Class frm_Principal

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets any method with a Handles clause on this field receive the item's events,
    ''' such as Click. Assigning a new item to the field detaches those handlers from the old item
    ''' and attaches them to the new one.
    ''' </summary>
    Friend WithEvents mnu_Compras_Relatorios_Outras_Entradas_Entidade As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_Outras_Entradas_Documento As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_Outras_Entradas_CFOP As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_Outras_Entradas_Filial As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_Outras_Entradas_Grupo As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_Outras_Entradas_SubGrupo As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_Outras_Entradas_Funrural As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_Outras_Entradas_FunruralProdutos As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_Outras_Entradas_FunruralNatureza As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' The name segment after Relatorios groups the fields, but their declaration order has no
    ''' effect on how the menu is laid out.
    ''' </summary>
    Friend WithEvents mnu_Compras_Relatorios_ImpostosRetidos As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_Compras_SubGrupo As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_Compras_Impostos As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_Compras_ImpostosContaContabil As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' The Solicitacao, Cotacao and OrdemDeCompra groups repeat the same kind of per-criterion
    ''' items under different name segments.
    ''' </summary>
    Friend WithEvents mnu_Compras_Relatorios_Solicitacao_Produto As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_Solicitacao_DataEmissao As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_Solicitacao_Filial As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_Solicitacao_Grupo As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_Solicitacao_SubGrupo As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_Cotacao_Produto As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_Cotacao_DataDeEmissao As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_Cotacao_Fornecedor As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_Cotacao_Filial As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_Cotacao_Grupo As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_Cotacao_SubGrupo As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_OrdemDeCompra_Produto As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_OrdemDeCompra_DataDeEmissao As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_OrdemDeCompra_Fornecedor As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_OrdemDeCompra_Filial As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_OrdemDeCompra_Grupo As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnu_Compras_Relatorios_OrdemDeCompra_SubGrupo As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Like every field here, this one stays Nothing until it is assigned, so accessing its members
    ''' before then raises a NullReferenceException.
    ''' </summary>
    Friend WithEvents mnu_Compras_Relatorios_OrdemDeCompra_RecebimentoXPrevisao As System.Windows.Forms.ToolStripMenuItem

End Class
