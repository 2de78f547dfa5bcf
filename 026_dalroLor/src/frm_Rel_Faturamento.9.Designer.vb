Partial Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Tipo_Item As System.Windows.Forms.TextBox
    Friend WithEvents lab_Tipo_Item As System.Windows.Forms.Label
    Friend WithEvents btn_Tipo_Item As System.Windows.Forms.Button
    Friend WithEvents lbl_Tipo_Item As System.Windows.Forms.Label
    Friend WithEvents pnl_Tipo As System.Windows.Forms.Panel
    Friend WithEvents txt_Tipo As System.Windows.Forms.TextBox
    Friend WithEvents lab_Tipo As System.Windows.Forms.Label
    Friend WithEvents btn_Tipo As System.Windows.Forms.Button
    Friend WithEvents lbl_Tipo As System.Windows.Forms.Label
    Friend WithEvents pnl_Tipo_Entidade As System.Windows.Forms.Panel
    Friend WithEvents txt_Tipo_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents lab_Tipo_Entidade As System.Windows.Forms.Label
    Friend WithEvents btn_Tipo_Entidade As System.Windows.Forms.Button
    Friend WithEvents lbl_Tipo_Entidade As System.Windows.Forms.Label
    Friend WithEvents pnl_Status_Situacao As System.Windows.Forms.Panel
    Friend WithEvents txt_Status_Situacao As System.Windows.Forms.TextBox
    Friend WithEvents lab_Status_Situacao As System.Windows.Forms.Label
    Friend WithEvents lbl_Status_Situacao As System.Windows.Forms.Label
    Friend WithEvents btn_Status_Situacao As System.Windows.Forms.Button
    Friend WithEvents pnl_Tipo_Embalagem As System.Windows.Forms.Panel
    Friend WithEvents txt_Tipo_Embalagem As System.Windows.Forms.TextBox
    Friend WithEvents lab_Tipo_Embalagem As System.Windows.Forms.Label
    Friend WithEvents lbl_Tipo_Embalagem As System.Windows.Forms.Label
    Friend WithEvents btn_Tipo_Embalagem As System.Windows.Forms.Button
    Friend WithEvents pnl_Frete As System.Windows.Forms.Panel
    Friend WithEvents txt_Frete As System.Windows.Forms.TextBox
    Friend WithEvents lab_Frete As System.Windows.Forms.Label
    Friend WithEvents btn_Frete As System.Windows.Forms.Button
    Friend WithEvents lbl_Frete As System.Windows.Forms.Label
    Friend WithEvents pnl_Classificacao As System.Windows.Forms.Panel
    Friend WithEvents txt_Classificacao As System.Windows.Forms.TextBox
    Friend WithEvents lab_Classificacao As System.Windows.Forms.Label
    Friend WithEvents btn_Classificacao As System.Windows.Forms.Button
    Friend WithEvents lbl_Classificacao As System.Windows.Forms.Label
    Friend WithEvents pnl_Vendedor_Indicador_Venda As System.Windows.Forms.Panel
    Friend WithEvents txt_Vendedor_Indicador_Venda As System.Windows.Forms.TextBox
    Friend WithEvents lab_Vendedor_Indicador_Venda As System.Windows.Forms.Label
    Friend WithEvents btn_Vendedor_Indicador_Venda As System.Windows.Forms.Button
    Friend WithEvents lbl_Vendedor_Indicador_Venda As System.Windows.Forms.Label
    Friend WithEvents pnl_NrOrdemCarregamento As System.Windows.Forms.Panel
    Friend WithEvents txt_NrOrdemCarregamento As System.Windows.Forms.TextBox
    Friend WithEvents lab_NrOrdemCarregamento As System.Windows.Forms.Label
    Friend WithEvents pnl_CFOP As System.Windows.Forms.Panel
End Class
