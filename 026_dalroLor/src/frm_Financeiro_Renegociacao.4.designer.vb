Partial Class frm_Financeiro_Renegociacao
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_PrDesconto As System.Windows.Forms.TextBox
    Friend WithEvents lab_PrDesconto As System.Windows.Forms.Label
    Friend WithEvents cmbAgrupamentoTitulos As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtAcrescimoParcela As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtAcrescimoTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grbConfiguracoes As System.Windows.Forms.GroupBox
    Friend WithEvents grbFiltros As System.Windows.Forms.GroupBox
    Friend WithEvents X_ATUALIZAR As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CD_LANCAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_VENCIMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_PARCELA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ENTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_ENTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_PARCELA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_SALDO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_JUROS_MENSAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_MULTA_MENSAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_SALDO_JUROS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_RECEBIDO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CARTEIRA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_FORMA_PAGAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grbBoletos As System.Windows.Forms.GroupBox
    Friend WithEvents txtDataVencimento As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtNrCopias As System.Windows.Forms.TextBox
    Friend WithEvents txtEmissaoBoleto As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtCarteiraBoleto As System.Windows.Forms.TextBox
    Friend WithEvents lblCarteiraBoleto As System.Windows.Forms.Label
    Friend WithEvents btnCarteiraBoleto As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtFormaPagamentoBoleto As System.Windows.Forms.TextBox
    Friend WithEvents lblFormaBoleto As System.Windows.Forms.Label
    Friend WithEvents btnFormaPagamentoBoleto As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtNossoNumero As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Convenio As System.Windows.Forms.Label
    Friend WithEvents btn_Convenio As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_Convenio As System.Windows.Forms.TextBox

End Class
