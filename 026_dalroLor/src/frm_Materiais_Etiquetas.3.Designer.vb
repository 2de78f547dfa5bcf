Partial Class frm_Materiais_Etiquetas
    Inherits System.Windows.Forms.Form

    Friend WithEvents pnl_Nr_Etiquetas As System.Windows.Forms.Panel
    Friend WithEvents btn_Atualizar_Qtde_Etiquetas As System.Windows.Forms.Button
    Friend WithEvents lab_Marca As System.Windows.Forms.Label
    Friend WithEvents txt_CodProduto_Inicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_CodProduto_Final As System.Windows.Forms.TextBox
    Friend WithEvents lab_Codigo_Produto As System.Windows.Forms.Label
    Friend WithEvents txt_CodBarras As System.Windows.Forms.TextBox
    Friend WithEvents lab_Codigo_Barras As System.Windows.Forms.Label
    Friend WithEvents txt_CodIdentificacao As System.Windows.Forms.TextBox
    Friend WithEvents lab_Codigo_Identificacao As System.Windows.Forms.Label
    Friend WithEvents txt_NrCod_Inteligente As System.Windows.Forms.TextBox
    Friend WithEvents lab_Codigo_Inteligente As System.Windows.Forms.Label
    Friend WithEvents txt_DtAlteracao_Fim As System.Windows.Forms.TextBox
    Friend WithEvents lab_Ate_Alterados As System.Windows.Forms.Label
    Friend WithEvents lab_Alterados As System.Windows.Forms.Label
    Friend WithEvents txt_DtAlteracao_Inicio As System.Windows.Forms.TextBox
    Friend WithEvents lab_Nr_Etiquetas_Branco As System.Windows.Forms.Label
    Friend WithEvents lab_Produto As System.Windows.Forms.Label
    Friend WithEvents txt_NrEtiquetas_Branco As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Produto As System.Windows.Forms.Label
    Friend WithEvents btn_Produto As System.Windows.Forms.Button
    Friend WithEvents lbl_SubGrupo As System.Windows.Forms.Label
    Friend WithEvents btn_SubGrupo As System.Windows.Forms.Button
    Friend WithEvents lab_SubGrupo As System.Windows.Forms.Label
    Friend WithEvents txt_SubGrupo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Grupo As System.Windows.Forms.Label
    Friend WithEvents btn_Grupo As System.Windows.Forms.Button
    Friend WithEvents lab_Grupo As System.Windows.Forms.Label
    Friend WithEvents txt_Grupo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Marca As System.Windows.Forms.Label
    Friend WithEvents pnl_Filtro_Promocao As System.Windows.Forms.Panel
    Friend WithEvents gb_Promocao As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_Apenas_UltimaPromocao As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Ultima_Promocao As System.Windows.Forms.Label
    Friend WithEvents cmb_Buscar_Produtos_Promocao As System.Windows.Forms.ComboBox
    Friend WithEvents btn_Promocao As System.Windows.Forms.Button
    Friend WithEvents lab_Produtos_Em_Promocao As System.Windows.Forms.Label
    Friend WithEvents txt_Promocao As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Promocao As System.Windows.Forms.Label
    Friend WithEvents txt_DtFim As System.Windows.Forms.TextBox
    Friend WithEvents lab_Codigo_Promocao As System.Windows.Forms.Label
    Friend WithEvents lab_Ate_Filtro_Promocao As Label
    Friend WithEvents lab_Data_De As Label
End Class
