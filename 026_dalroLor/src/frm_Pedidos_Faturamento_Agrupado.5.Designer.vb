Partial Class frm_Pedidos_Faturamento_Agrupado
    Inherits System.Windows.Forms.Form

    Friend WithEvents NR_CHAVE_NFE As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_NOTA As DataGridViewTextBoxColumn
    Friend WithEvents DS_ORIGEM_NF As DataGridViewTextBoxColumn
    Friend WithEvents BTN_VISUALIZAR_FALHA_VALIDACAO As DataGridViewButtonColumn
    Friend WithEvents DS_ERRO_VALIDACAO As DataGridViewTextBoxColumn
    Friend WithEvents txt_NrDocumento_Inicial As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txt_NrDocumento_Final As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents btn_Selecionar As ToolStripDropDownButton
    Friend WithEvents btn_Todos As ToolStripMenuItem
    Friend WithEvents btn_NF_Venda_Pendentes As ToolStripMenuItem
    Friend WithEvents btn_NF_Venda_Autorizadas As ToolStripMenuItem
    Friend WithEvents btn_Desmarcar As ToolStripDropDownButton
    Friend WithEvents btn_Nenhum As ToolStripMenuItem
    Friend WithEvents btn_Nenhum_NF_Venda_Autorizadas As ToolStripMenuItem
    Friend WithEvents btn_Nenhum_NF_Venda_Pendente As ToolStripMenuItem
    Friend WithEvents pnlDadosAgruparPedidos As Panel
    Friend WithEvents Label20 As Label
    Friend WithEvents cmbFormaCarteiraDaEntidade As ComboBox
    Friend WithEvents lblFormaPagamentoGerarNF As Label
    Friend WithEvents btnCarteiraGerarNF As Button
    Friend WithEvents Label14 As Label
    Friend WithEvents btnFormaPagamentoGerarNF As Button
    Friend WithEvents txtCarteiraGerarNF As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents lblCarteiraGerarNF As Label
    Friend WithEvents txtFormaPagamentoGerarNF As TextBox
    Friend WithEvents txt_Status As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents btn_Status As Button
    Friend WithEvents lbl_Status As Label
    Friend WithEvents txt_tipoPedido As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents btn_tipoPedido As Button
    Friend WithEvents lbl_tipoPedido As Label
    Friend WithEvents txt_Vendedor As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents btn_Vendedor As Button
    Friend WithEvents lbl_Vendedor As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txt_Filial As TextBox
End Class
