Partial Class frm_Materiais_Etiquetas
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Marca As System.Windows.Forms.TextBox
    Friend WithEvents txt_Classificacao As System.Windows.Forms.TextBox
    Friend WithEvents lab_Classificacao As System.Windows.Forms.Label
    Friend WithEvents btn_Classificacao As System.Windows.Forms.Button
    Friend WithEvents lbl_NFEntrada As Label
    Friend WithEvents btn_NFEntrada As Button
    Friend WithEvents lab_NF_Entrada As Label
    Friend WithEvents txt_NFEntrada As TextBox
    Friend WithEvents lab_NF_Venda As Label
    Friend WithEvents txt_NFVenda As TextBox
    Friend WithEvents pnl_Lote As Panel
    Friend WithEvents lab_lote As Label
    Friend WithEvents txt_Lote As TextBox
    Friend WithEvents btn_Lote As Button
    Friend WithEvents lbl_Lote As Label
    Friend WithEvents lbl_NFOutras As Label
    Friend WithEvents btn_NFOutras As Button
    Friend WithEvents lbl_NFVenda As Label
    Friend WithEvents btn_NFVenda As Button
    Friend WithEvents lab_NF_Outras As Label
    Friend WithEvents lbl_Classificacao As Label
    Friend WithEvents pnl_Tabela_Preco As Panel
    Friend WithEvents lbl_Tabela_Preco As Label
    Friend WithEvents btn_Tabela_Preco As Button
    Friend WithEvents lab_Tabela_Preco As Label
    Friend WithEvents txt_Tabela_Preco As TextBox
    Friend WithEvents lab_Pedido As Label
    Friend WithEvents txt_Pedido As TextBox
    Friend WithEvents pnl_Localizacao_Estoque As Panel
    Friend WithEvents txt_Localizacao_Estoque As TextBox
    Friend WithEvents lab_Localizacao_Estoque As Label
    Friend WithEvents lbl_Pedido As Label
    Friend WithEvents btn_Pedido As Button
    Friend WithEvents pnl_ImprimirEtiquetasEstoqueZerado As Panel
    Friend WithEvents pnl_Produtos_Com_Alteracao_Preco As Panel
    Friend WithEvents cmb_Somente_Produtos_Alteracao_VlVenda As ComboBox
    Friend WithEvents lab_Produtos_Com_Alteracao_Preco As Label
    Friend WithEvents lab_A_Codigo_Produto As Label
    Friend WithEvents lab_Nr_Estiquetas As Label
    Friend WithEvents pnl_Modelo_Etiqueta As Panel
    Friend WithEvents cmb_ModeloEtiqueta As ComboBox
    Friend WithEvents lab_Modelo_Etiqueta As Label
    Friend WithEvents txt_NrEtiquetas As TextBox
    Friend WithEvents txt_NFOutras As TextBox
End Class
