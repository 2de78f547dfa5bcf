Partial Class frm_Materiais
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_NrReferencia As System.Windows.Forms.TextBox
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents txt_DtUltima_Compra As System.Windows.Forms.TextBox
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents txt_DtUltima_Venda As System.Windows.Forms.TextBox
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents txt_Dacon_AlCofinsEntrada As System.Windows.Forms.TextBox
    Friend WithEvents txt_Dacon_AlPISEntrada As System.Windows.Forms.TextBox
    Friend WithEvents btn_Descontos_Quantidade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents cmb_Estado_Produto As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Tipo_Garantia As System.Windows.Forms.Label
    Friend WithEvents btn_Tipo_Garantia As System.Windows.Forms.Button
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents txt_Tipo_Garantia As System.Windows.Forms.TextBox
    Friend WithEvents cmb_Lembrete_OBS As System.Windows.Forms.ComboBox
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents cmb_IndPropriedade As System.Windows.Forms.ComboBox
    Friend WithEvents btn_Itens_Troca As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents btn_PesqRegra_Custo_Final As System.Windows.Forms.Button
    Friend WithEvents txt_Regra_Custo_Final As System.Windows.Forms.TextBox
    Friend WithEvents gb_Configuracoes_Markup As System.Windows.Forms.GroupBox
    Friend WithEvents txt_PrDespesa_Alocada_Markup As System.Windows.Forms.TextBox
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents txt_PrCusto_Alocado_Markup As System.Windows.Forms.TextBox
    Friend WithEvents gb_Tributos_NF As System.Windows.Forms.GroupBox
    Friend WithEvents txt_NrAliquota_Tributo_NF As System.Windows.Forms.TextBox
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents txt_NrAliquota_Tributo_NF_Importacao As System.Windows.Forms.TextBox
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents txt_Tamanho As System.Windows.Forms.TextBox
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents txt_Cor As System.Windows.Forms.TextBox
    Friend WithEvents btn_Veiculos_Novos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Historico_Atualizacao_Ficha_Tecnica As ToolStripMenuItem
End Class
