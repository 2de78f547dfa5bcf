Partial Class frm_Financeiro_Renegociacao
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbl_Entidade As Label
    Friend WithEvents btn_Entidade As Button
    Friend WithEvents Label22 As Label
    Friend WithEvents txt_Entidade As TextBox
    Friend WithEvents lbl_Filial As Label
    Friend WithEvents btn_Filial As Button
    Friend WithEvents Label23 As Label
    Friend WithEvents txt_Filial As TextBox
    Friend WithEvents lbl_Empresa As Label
    Friend WithEvents btn_Empresa As Button
    Friend WithEvents Label25 As Label
    Friend WithEvents txt_Empresa As TextBox
    Friend WithEvents txt_VlInicial As TextBox
    Friend WithEvents txt_VlFinal As TextBox
    Friend WithEvents Label26 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents txt_DtInicial As TextBox
    Friend WithEvents txt_DtFinal As TextBox
    Friend WithEvents Label28 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents btn_Abrir As ToolStripDropDownButton
    Friend WithEvents btn_Abrir_LancamentoSelecionado As ToolStripMenuItem
    Friend WithEvents btn_brirCadastroDaEntidadeSelecionada As ToolStripMenuItem
    Friend WithEvents lbl_Moeda As Label
    Friend WithEvents btn_Moeda As Button
    Friend WithEvents Label39 As Label
    Friend WithEvents txt_Moeda As TextBox
    Friend WithEvents txt_PrMulta_Mensal As TextBox
    Friend WithEvents lab_PrMulta_Mensal As Label
    Friend WithEvents txt_NrDias_Tolerancia As TextBox
    Friend WithEvents txt_PrJuros_Mensal As TextBox
    Friend WithEvents lab_PrJuros_Mensal As Label
    Friend WithEvents txt_DtBase_Juros As TextBox
    Friend WithEvents lab_DtBase_Juros As Label
    Friend WithEvents pnl_Principal As Panel
    Friend WithEvents dgv_Pesquisa As DataGridView
    Friend WithEvents txt_Nova_Data_Vencimento As TextBox
    Friend WithEvents Label1 As Label
End Class
