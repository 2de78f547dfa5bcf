Partial Class frm_Pedidos_Faturamento_Agrupado
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents lbl_NrDanfe_Impressas As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents X_FATURAR As DataGridViewCheckBoxColumn
    Friend WithEvents CD_PEDIDO As DataGridViewTextBoxColumn
    Friend WithEvents DS_CARTEIRA As DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMA_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents CD_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_INADIMPLENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_TIPO_PEDIDO As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_CARTEIRA As DataGridViewTextBoxColumn
    Friend WithEvents CD_FORMA_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_FRETE As DataGridViewTextBoxColumn
    Friend WithEvents CD_TRANSPORTADOR As DataGridViewTextBoxColumn
    Friend WithEvents CD_VENDEDOR As DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_OUTRAS As DataGridViewTextBoxColumn
    Friend WithEvents VL_FRETE As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS As DataGridViewTextBoxColumn
    Friend WithEvents X_FATURAMENTO_BLOQUEADO_APRAZO As DataGridViewTextBoxColumn
    Friend WithEvents DS_EMAIL_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_UF_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents CD_VEICULO As DataGridViewTextBoxColumn
    Friend WithEvents DS_DESTINO_GERAR As DataGridViewTextBoxColumn
    Friend WithEvents CD_TIPO_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_SERIE_NF As DataGridViewTextBoxColumn
    Friend WithEvents PR_DESCONTO_FINANCEIRO As DataGridViewTextBoxColumn
    Friend WithEvents X_UTILIZA_GRADE_TRIBUTARIA_TIPO_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_OPERACAO_TIPO_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_CME_TIPO_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_CME_TIPO_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_USUARIO_AUTORIZOU_CREDITO As DataGridViewTextBoxColumn
    Friend WithEvents DS_FANTASIA_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents NR_PESO_LIQUIDO As DataGridViewTextBoxColumn
    Friend WithEvents NR_PESO_BRUTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_DESTINO_GERAR_NF As DataGridViewTextBoxColumn

    Friend WithEvents CD_TIPO_PEDIDO As DataGridViewTextBoxColumn
	Friend WithEvents CD_TRANSPORTADOR_REDESPACHO As DataGridViewTextBoxColumn
    Friend WithEvents VL_FCP_ST As DataGridViewTextBoxColumn
    Friend WithEvents CD_OBRA As DataGridViewTextBoxColumn
End Class
