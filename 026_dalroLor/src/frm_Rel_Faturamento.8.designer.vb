Partial Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Marca As System.Windows.Forms.Button
    Friend WithEvents lbl_Marca As System.Windows.Forms.Label
    Friend WithEvents pnl_Marca_Equipamento As System.Windows.Forms.Panel
    Friend WithEvents txt_Marca_Equipamento As System.Windows.Forms.TextBox
    Friend WithEvents lab_Marca_Equipamento As System.Windows.Forms.Label
    Friend WithEvents lbl_Marca_Equipamento As System.Windows.Forms.Label
    Friend WithEvents btn_Marca_Equipamento As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents pnl_Grupo_Entidade As System.Windows.Forms.Panel
    Friend WithEvents txt_Grupo_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Grupo_Entidade As System.Windows.Forms.Label
    Friend WithEvents btn_Grupo_Entidade As System.Windows.Forms.Button
    Friend WithEvents lab_Grupo_Entidade As System.Windows.Forms.Label
    Friend WithEvents pnl_Veiculo As System.Windows.Forms.Panel
    Friend WithEvents txt_Veiculo As System.Windows.Forms.TextBox
    Friend WithEvents lab_Veiculo As System.Windows.Forms.Label
    Friend WithEvents btn_Veiculo As System.Windows.Forms.Button
    Friend WithEvents lbl_Veiculo As System.Windows.Forms.Label
    Friend WithEvents pnl_Status As System.Windows.Forms.Panel
    Friend WithEvents txt_Status As System.Windows.Forms.TextBox
    Friend WithEvents lab_Status As System.Windows.Forms.Label
    Friend WithEvents btn_Status As System.Windows.Forms.Button
    Friend WithEvents lbl_Status As System.Windows.Forms.Label
    Friend WithEvents pnl_Localizacao_Estoque_Cadastro As System.Windows.Forms.Panel
    Friend WithEvents txt_Localizacao_Estoque_Cadastro As System.Windows.Forms.TextBox
    Friend WithEvents lab_Localizacao_Estoque_Cadastro As System.Windows.Forms.Label
    Friend WithEvents btn_Localizacao_Estoque_Cadastro As System.Windows.Forms.Button
    Friend WithEvents lbl_Localizacao_Estoque_Cadastro As System.Windows.Forms.Label
    Friend WithEvents pnl_Impressora As System.Windows.Forms.Panel
    Friend WithEvents txt_Impressora As System.Windows.Forms.TextBox
    Friend WithEvents lab_Impressora As System.Windows.Forms.Label
    Friend WithEvents btn_Impressora As System.Windows.Forms.Button
    Friend WithEvents lbl_Impressora As System.Windows.Forms.Label
    Friend WithEvents pnl_Tecnico As System.Windows.Forms.Panel
    Friend WithEvents txt_Tecnico As System.Windows.Forms.TextBox
    Friend WithEvents lab_Tecnico As System.Windows.Forms.Label
    Friend WithEvents lbl_Tecnico As System.Windows.Forms.Label
    Friend WithEvents btn_Tecnico As System.Windows.Forms.Button
    Friend WithEvents pnl_Fornecedor_Principal As System.Windows.Forms.Panel
    Friend WithEvents txt_Fornecedor_Principal As System.Windows.Forms.TextBox
    Friend WithEvents lab_Fornecedor_Principal As System.Windows.Forms.Label
    Friend WithEvents btn_Fornecedor_Principal As System.Windows.Forms.Button
    Friend WithEvents lbl_Fornecedor_Principal As System.Windows.Forms.Label
    Friend WithEvents pnl_Tipo_Item As System.Windows.Forms.Panel
End Class
