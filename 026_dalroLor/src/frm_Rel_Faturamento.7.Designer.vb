Partial Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Transportador As System.Windows.Forms.Button
    Friend WithEvents lbl_Transportador As System.Windows.Forms.Label
    Friend WithEvents pnl_Vendedor As System.Windows.Forms.Panel
    Friend WithEvents txt_Vendedor As System.Windows.Forms.TextBox
    Friend WithEvents lab_Vendedor As System.Windows.Forms.Label
    Friend WithEvents btn_Vendedor As System.Windows.Forms.Button
    Friend WithEvents lbl_Vendedor As System.Windows.Forms.Label
    Friend WithEvents pnl_Regiao As System.Windows.Forms.Panel
    Friend WithEvents txt_Regiao As System.Windows.Forms.TextBox
    Friend WithEvents lab_Regiao As System.Windows.Forms.Label
    Friend WithEvents btn_Regiao As System.Windows.Forms.Button
    Friend WithEvents lbl_Regiao As System.Windows.Forms.Label
    Friend WithEvents pnl_Produto As System.Windows.Forms.Panel
    Friend WithEvents txt_Produto As System.Windows.Forms.TextBox
    Friend WithEvents lab_Produto As System.Windows.Forms.Label
    Friend WithEvents btn_Produto As System.Windows.Forms.Button
    Friend WithEvents lbl_Produto As System.Windows.Forms.Label
    Friend WithEvents pnl_Servico As System.Windows.Forms.Panel
    Friend WithEvents txt_Servico As System.Windows.Forms.TextBox
    Friend WithEvents lab_Servico As System.Windows.Forms.Label
    Friend WithEvents btn_Servico As System.Windows.Forms.Button
    Friend WithEvents lbl_Servico As System.Windows.Forms.Label
    Friend WithEvents txt_SubGrupo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_SubGrupo As System.Windows.Forms.Label
    Friend WithEvents btn_SubGrupo As System.Windows.Forms.Button
    Friend WithEvents lab_SubGrupo As System.Windows.Forms.Label
    Friend WithEvents pnl_Cidade As System.Windows.Forms.Panel
    Friend WithEvents txt_Cidade As System.Windows.Forms.TextBox
    Friend WithEvents lab_Cidade As System.Windows.Forms.Label
    Friend WithEvents btn_Cidade As System.Windows.Forms.Button
    Friend WithEvents lbl_Cidade As System.Windows.Forms.Label
    Friend WithEvents pnl_Cidade_Prestacao_Servico As System.Windows.Forms.Panel
    Friend WithEvents txt_Cidade_Prestacao_Servico As System.Windows.Forms.TextBox
    Friend WithEvents lab_Cidade_Prestacao_Servico As System.Windows.Forms.Label
    Friend WithEvents btn_Cidade_Prestacao_Servico As System.Windows.Forms.Button
    Friend WithEvents lbl_Cidade_Prestacao_Servico As System.Windows.Forms.Label
    Friend WithEvents pnl_Grupo As System.Windows.Forms.Panel
    Friend WithEvents txt_Grupo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Grupo As System.Windows.Forms.Label
    Friend WithEvents btn_Grupo As System.Windows.Forms.Button
    Friend WithEvents lab_Grupo As System.Windows.Forms.Label
    Friend WithEvents pnl_Marca As System.Windows.Forms.Panel
    Friend WithEvents txt_Marca As System.Windows.Forms.TextBox
    Friend WithEvents lab_Marca As System.Windows.Forms.Label
End Class
