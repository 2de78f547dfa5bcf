Partial Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    Friend WithEvents DS_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_FANTASIA As DataGridViewTextBoxColumn
    Friend WithEvents _CD_PORTADOR As DataGridViewTextBoxColumn
    Friend WithEvents DS_PORTADOR As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS_BAIXA_CR As DataGridViewTextBoxColumn
    Friend WithEvents DS_REFERENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_SITUACAO As DataGridViewTextBoxColumn
    Friend WithEvents _X_AUTORIZADO_EXTENSO As DataGridViewTextBoxColumn
    Friend WithEvents _VL_JUROS_CALCULADO_BAIXA_TITULOS As DataGridViewTextBoxColumn
    Friend WithEvents VL_RECEBIDO As DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_JURO As DataGridViewTextBoxColumn
    Friend WithEvents VL_MULTA_REC As DataGridViewTextBoxColumn
    Friend WithEvents DT_PAGAMENTO_CR As DataGridViewTextBoxColumn
    Friend WithEvents VL_SALDO As DataGridViewTextBoxColumn
    Friend WithEvents CD_NOTA_FATURAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents _X_MOVIMENTA_LIMITE_CREDITO As DataGridViewTextBoxColumn
    Friend WithEvents _CD_MOEDA As DataGridViewTextBoxColumn
    Friend WithEvents _VL_COTACAO As DataGridViewTextBoxColumn
    Friend WithEvents _VL_JUROS_MENSAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_MULTA_MENSAL As DataGridViewTextBoxColumn
    Friend WithEvents _VL_SALDO_JUROS As DataGridViewTextBoxColumn
    Friend WithEvents _X_CHEQUE As DataGridViewTextBoxColumn
    Friend WithEvents _CD_CONVENIO_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents _PR_DESCONTO_CONVENIO_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents _CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents _CD_ID_BAIXA As DataGridViewTextBoxColumn
    Friend WithEvents CD_NOTA_EMITIDA_CR As DataGridViewTextBoxColumn
    Friend WithEvents DS_CODIGO_BARRA_LINHA_DIGITAVEL_ARECEBER As DataGridViewTextBoxColumn
    Friend WithEvents VL_OUTROS_ACRESCIMOS_CR As DataGridViewTextBoxColumn
    Friend WithEvents VL_OUTRAS_DEDUCOES_CR As DataGridViewTextBoxColumn
    Friend WithEvents X_BAIXAR_CP As DataGridViewCheckBoxColumn
    Friend WithEvents _CD_LANCAMENTO_CP As DataGridViewTextBoxColumn
    Friend WithEvents CD_DOCUMENTO_CP As DataGridViewTextBoxColumn
End Class
