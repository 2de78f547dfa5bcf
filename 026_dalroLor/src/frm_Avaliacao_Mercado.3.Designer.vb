Partial Class frm_Avaliacao_Mercado
    Inherits System.Windows.Forms.Form

    Friend WithEvents lkb_Concorrente1 As System.Windows.Forms.LinkLabel
    Friend WithEvents txt_CdConcorrente2 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Concorrente2 As System.Windows.Forms.Label
    Friend WithEvents btn_Concorrente2 As System.Windows.Forms.Button
    Friend WithEvents lkb_Concorrente2 As System.Windows.Forms.LinkLabel
    Friend WithEvents txt_CdConcorrente3 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Concorrente3 As System.Windows.Forms.Label
    Friend WithEvents btn_Concorrente3 As System.Windows.Forms.Button
    Friend WithEvents lkb_Concorrente3 As System.Windows.Forms.LinkLabel
    Friend WithEvents txt_CdConcorrente4 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Concorrente4 As System.Windows.Forms.Label
    Friend WithEvents btn_Concorrente4 As System.Windows.Forms.Button
    Friend WithEvents lkb_Concorrente4 As System.Windows.Forms.LinkLabel
    Friend WithEvents txt_CdConcorrente5 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Concorrente5 As System.Windows.Forms.Label
    Friend WithEvents btn_Concorrente5 As System.Windows.Forms.Button
    Friend WithEvents lkb_Concorrente5 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_VlUnit_Concorrente1 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_VlUnit_Concorrente2 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_VlUnit_Concorrente3 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_VlUnit_Concorrente4 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_VlUnit_Concorrente5 As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtAvaliacao As System.Windows.Forms.TextBox
    Friend WithEvents grb_Concorrentes As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_Result_Conc_5 As System.Windows.Forms.Label
    Friend WithEvents lbl_Result_Conc_4 As System.Windows.Forms.Label
    Friend WithEvents lbl_Result_Conc_3 As System.Windows.Forms.Label
    Friend WithEvents lbl_Result_Conc_2 As System.Windows.Forms.Label
    Friend WithEvents lbl_Result_Conc_1 As System.Windows.Forms.Label
    Friend WithEvents lbl_Vl_Custo_Medio_Medio As System.Windows.Forms.Label
    Friend WithEvents lbl_Vl_Custo_Medio_Maior As System.Windows.Forms.Label
    Friend WithEvents lbl_Vl_Custo_Medio_Menor As System.Windows.Forms.Label
    Friend WithEvents lbl_Posicao As System.Windows.Forms.Label
    Friend WithEvents lbl_Vl_Medio_Mercado As System.Windows.Forms.Label
End Class
