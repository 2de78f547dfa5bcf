Partial Class frmAcertoFinanceiroPesquisaTitulosCheques
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_PrJuros_Mensal As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents txt_NrDias_Tolerancia As TextBox
    Friend WithEvents txt_DtBase_Juros As TextBox
    Friend WithEvents Label21 As Label

    Friend WithEvents lbl_Convenio_Empresa As Label
    Friend WithEvents btn_Convenio_Empresa As Button
    Friend WithEvents Label146 As Label
    Friend WithEvents txt_Convenio_Empresa As TextBox
    Friend WithEvents lbl_Carteira As Label
    Friend WithEvents btn_Carteira As Button
    Friend WithEvents Label17 As Label
    Friend WithEvents txt_Carteira As TextBox
    Friend WithEvents lbl_FrPagto As Label
    Friend WithEvents btn_FrPagto As Button
    Friend WithEvents txt_FrPagto As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents txt_Grupo As TextBox
    Friend WithEvents lab_Grupo As Label
    Friend WithEvents btn_Grupo As Button
    Friend WithEvents lbl_Grupo As Label
    Friend WithEvents X_ADICIONAR_CHEQUE As DataGridViewCheckBoxColumn
    Friend WithEvents CD_LANCAMENTO_CHEQUE As DataGridViewTextBoxColumn
    Friend WithEvents CD_FILIAL_CHEQUE As DataGridViewTextBoxColumn
    Friend WithEvents DS_ABREVIACAO_CARTEIRA_CHEQUE As DataGridViewTextBoxColumn
    Friend WithEvents DS_CARTEIRA_CHEQUE As DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO_CHEQUE As DataGridViewTextBoxColumn
    Friend WithEvents DT_BOMPARA As DataGridViewTextBoxColumn
    Friend WithEvents NR_DIAS_ATRASO_CHEQUE As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO_CHEQUE As DataGridViewTextBoxColumn
    Friend WithEvents CD_CLIENTE_CHEQUE As DataGridViewTextBoxColumn
    Friend WithEvents DS_CLIENTE_CHEQUE As DataGridViewTextBoxColumn
    Friend WithEvents DS_FANTASIA_CHEQUE As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS_CHEQUE As DataGridViewTextBoxColumn
    Friend WithEvents DS_SITUACAO_CHEQUE As DataGridViewTextBoxColumn
    Friend WithEvents VL_CHEQUE As DataGridViewTextBoxColumn
    Friend WithEvents VL_JUROS_MENSAL_CHEQUE As DataGridViewTextBoxColumn
    Friend WithEvents VL_MULTA_MENSAL_CHEQUE As DataGridViewTextBoxColumn
    Friend WithEvents VL_SALDO_JUROS_CHEQUE As DataGridViewTextBoxColumn
    Friend WithEvents X_ADICIONAR_TITULO As DataGridViewCheckBoxColumn
    Friend WithEvents CD_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_FILIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_ABREVIACAO_CARTEIRA As DataGridViewTextBoxColumn
    Friend WithEvents DS_CARTEIRA As DataGridViewTextBoxColumn
    Friend WithEvents DS_CARTEIRA_PARCELA As DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMA_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_ESPECIE As DataGridViewTextBoxColumn
    Friend WithEvents DS_GEROU_REMESSA As DataGridViewTextBoxColumn
    Friend WithEvents CD_CONVENIO_PARCELA As DataGridViewTextBoxColumn
End Class
