<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Financeiro_Manutencao
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Executar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Nenhum As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Todos As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Limpar As System.Windows.Forms.ToolStripButton
    Friend WithEvents gb_Filtro As System.Windows.Forms.GroupBox
    Friend WithEvents txt_Para As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmb_Campos As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_DtEmissao_Inicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtEmissao_Final As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lab_Situacao As System.Windows.Forms.Label
    Friend WithEvents cmb_Situacao_Filtro As System.Windows.Forms.ComboBox
    Friend WithEvents txt_Carteira As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents btn_Carteira As System.Windows.Forms.Button
    Friend WithEvents lbl_Carteira As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txt_FrPagto As System.Windows.Forms.TextBox
    Friend WithEvents btn_FrPagto As System.Windows.Forms.Button
    Friend WithEvents lbl_FrPagto As System.Windows.Forms.Label
    Friend WithEvents lbl_Grupo As System.Windows.Forms.Label
    Friend WithEvents btn_Grupo As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_Grupo As System.Windows.Forms.TextBox
    Friend WithEvents grb_Visualizar As System.Windows.Forms.GroupBox
    Friend WithEvents X_EmAberto As System.Windows.Forms.RadioButton
    Friend WithEvents X_Todos As System.Windows.Forms.RadioButton
    Friend WithEvents X_Baixados As System.Windows.Forms.RadioButton
    Friend WithEvents X_Vencidos As System.Windows.Forms.RadioButton
    Friend WithEvents X_AVencer As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_Conta_Corrente As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Corrente As System.Windows.Forms.Button
    Friend WithEvents Lab_Conta_Corrente As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Corrente As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrDocumento_Inicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrDocumento_Final As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lbl_Entidade As System.Windows.Forms.Label
    Friend WithEvents btn_Entidade As System.Windows.Forms.Button
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txt_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents ed_Filial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Empresa As System.Windows.Forms.Label
    Friend WithEvents btn_Empresa As System.Windows.Forms.Button
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ed_Empresa As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlInicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txt_DtInicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents cmb_Exibir As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmb_Mostrar_Parcelas As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Abrir As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Abrir_LancamentoSelecionado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_brirCadastroDaEntidadeSelecionada As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbl_Moeda As System.Windows.Forms.Label
    Friend WithEvents btn_Moeda As System.Windows.Forms.Button
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txt_Moeda As System.Windows.Forms.TextBox
    Friend WithEvents pnl_Valores As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl_VlSaldo_Total_Selecionado As System.Windows.Forms.Label
    Friend WithEvents txtDtBaixaInicial As System.Windows.Forms.TextBox
    Friend WithEvents txtDtBaixaFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents pnlDataBaixa As System.Windows.Forms.Panel
    Friend WithEvents btnConfigurarColunasGrid As ToolStripButton
    Friend WithEvents dgv_Pesquisa As DataGridView
    Friend WithEvents CD_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents DT_VENCIMENTO As DataGridViewTextBoxColumn
    Friend WithEvents _DT_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_PARCELA As DataGridViewTextBoxColumn
    Friend WithEvents CD_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents DS_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents VL_PARCELA As DataGridViewTextBoxColumn
    Friend WithEvents VL_SALDO As DataGridViewTextBoxColumn
    Friend WithEvents _VL_TITULO As DataGridViewTextBoxColumn
    Friend WithEvents _CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents X_ATUALIZAR As DataGridViewCheckBoxColumn
    Friend WithEvents pnl_Portador As Panel
    Friend WithEvents lbl_Portador As Label
    Friend WithEvents btn_Portador As Button
    Friend WithEvents LabelPortador As Label
    Friend WithEvents txt_Portador As TextBox
End Class
