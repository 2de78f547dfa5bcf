Partial Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Almoxarifado As System.Windows.Forms.Button
    Friend WithEvents lbl_Almoxarifado As System.Windows.Forms.Label
    Friend WithEvents txt_Lote As System.Windows.Forms.TextBox
    Friend WithEvents btn_Lote As System.Windows.Forms.Button
    Friend WithEvents lbl_Lote As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ed_VlICMS_Subst As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents ed_VlBase_ICMS_Subst As System.Windows.Forms.TextBox
    Friend WithEvents btn_Rastramento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txt_Tabela_Preco As System.Windows.Forms.TextBox
    Friend WithEvents btn_Tabela_Preco As System.Windows.Forms.Button
    Friend WithEvents lbl_Tabela_Preco_Cabecalho As System.Windows.Forms.Label
    Friend WithEvents lkb_Almoxarifado As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Lote As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Tipo_Embalagem As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Moeda As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Vendedor As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Forma_Pagamento As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Carteira As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Transportador As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Obra As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Tipo_Pedido As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Tabela_Preco As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Indicador_Venda As System.Windows.Forms.LinkLabel
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Excluir_Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Excluir_Multiplos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lab_VlTotal_Moeda As System.Windows.Forms.Label
    Friend WithEvents ed_VlTotal_Moeda As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlUnitario_Moeda As System.Windows.Forms.TextBox
    Friend WithEvents lab_VlUnitario_Moeda As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_VlCotacao As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrPeso_Liquido As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents txt_NrPeso_Bruto As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents lbl_Desconto_especial As Label
    Friend WithEvents btnClassificarLotes As ToolStripButton
End Class
