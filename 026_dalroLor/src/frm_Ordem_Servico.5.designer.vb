Partial Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Porto_Origem_Carga As TextBox
    Friend WithEvents pnl_Pais_Origem_Carga As Panel
    Friend WithEvents label_Pais_Origem_Carga As Label
    Friend WithEvents txt_Pais_Origem_Carga As TextBox
    Friend WithEvents btn_Pais_Origem_Carga As Button
    Friend WithEvents lbl_Pais_Origem_Carga As Label
    Friend WithEvents pnl_Moeda As Panel
    Friend WithEvents txt_Moeda As TextBox
    Friend WithEvents btn_Moeda As Button
    Friend WithEvents lbl_Moeda As Label
    Friend WithEvents label_Moeda As Label
    Friend WithEvents btn_Atualizar_Valor_Ultima_Cotacao As ToolStripMenuItem
    Friend WithEvents pnlCotacao As Panel
    Friend WithEvents txt_VlCotacao As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Panel23 As Panel
    Friend WithEvents lkb_Indicador_Venda As LinkLabel
    Friend WithEvents txt_Vendedor_Indicador_Venda As TextBox
    Friend WithEvents btn_Indicador_Venda As Button
    Friend WithEvents lbl_Vendedor_Indicador_Venda As Label
    Friend WithEvents gb_Objetos As GroupBox
    Friend WithEvents pnlNumeroSerie As Panel
    Friend WithEvents txt_NrSerie As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents pnlModelo As Panel
    Friend WithEvents lkb_Modelo As LinkLabel
    Friend WithEvents txt_Modelo As TextBox
    Friend WithEvents lbl_Modelo As Label
    Friend WithEvents btn_Modelo As Button
    Friend WithEvents pnlMarca As Panel
    Friend WithEvents lkb_Marca As LinkLabel
    Friend WithEvents txt_Marca As TextBox
    Friend WithEvents lbl_Marca As Label
    Friend WithEvents btn_Marca As Button
    Friend WithEvents pnlVeiculo As Panel
    Friend WithEvents pnlEquipamento As Panel
    Friend WithEvents lkb_Equipamento As LinkLabel
    Friend WithEvents lbl_Equipamento As TextBox
    Friend WithEvents txt_Equipamento As TextBox
    Friend WithEvents btn_Equipamento As Button
End Class
