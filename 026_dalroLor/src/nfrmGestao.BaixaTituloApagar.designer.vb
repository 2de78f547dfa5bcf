Partial Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lbl_Conta_Corrente As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Corrente As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Corrente As System.Windows.Forms.TextBox
    Friend WithEvents grb_Visualizar As System.Windows.Forms.GroupBox
    Friend WithEvents X_Todos As System.Windows.Forms.RadioButton
    Friend WithEvents X_Baixados As System.Windows.Forms.RadioButton
    Friend WithEvents X_Vencidos As System.Windows.Forms.RadioButton
    Friend WithEvents X_AVencer As System.Windows.Forms.RadioButton
    Friend WithEvents gb_BaixaColetiva As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_Moeda As System.Windows.Forms.Label
    Friend WithEvents btn_Moeda As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txt_Moeda As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtRecebimento As System.Windows.Forms.TextBox
    Friend WithEvents lab_DtColetiva As System.Windows.Forms.Label
    Friend WithEvents lbl_Historico As System.Windows.Forms.Label
    Friend WithEvents btn_Historico As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_Historico As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_Corrente_Baixa As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Corrente_Baixa As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Corrente_Baixa As System.Windows.Forms.TextBox
    Friend WithEvents cmd_Executa_Baixa As System.Windows.Forms.Button
    Friend WithEvents cmd_Cancelar_Baixa As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_NrCheque As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Gerar_Cheques_Unico As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txt_FrPagto As System.Windows.Forms.TextBox
    Friend WithEvents btn_FrPagto As System.Windows.Forms.Button
    Friend WithEvents lbl_FrPagto As System.Windows.Forms.Label
    Friend WithEvents txt_Carteira As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents btn_Carteira As System.Windows.Forms.Button
    Friend WithEvents lbl_Carteira As System.Windows.Forms.Label
    Friend WithEvents btn_GeraCP_Agrupado As ToolStripButton
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents grbAtualizarSituacaoTitulos As GroupBox
End Class
