Partial Class frm_Materiais
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Conta_Ctb_APrazo As TextBox
    Friend WithEvents Label61 As Label
    Friend WithEvents btn_ContaCtb_APrazo As Button
    Friend WithEvents lbl_Conta_Ctb_APrazo As Label
    Friend WithEvents txt_Finame As TextBox
    Friend WithEvents Label46 As Label
    Friend WithEvents txt_Tipo As TextBox
    Friend WithEvents Label63 As Label
    Friend WithEvents btn_Tipo As Button
    Friend WithEvents lbl_Tipo As Label
    Friend WithEvents txt_Forma As TextBox
    Friend WithEvents Label56 As Label
    Friend WithEvents btn_Forma As Button
    Friend WithEvents lbl_Forma As Label
    Friend WithEvents btn_EntidadesEspecificas As ToolStripMenuItem
    Friend WithEvents label_VlCusto_Gerencial As Label
    Friend WithEvents txt_VlCusto_Gerencial As TextBox
    Friend WithEvents label_VlVendaDois As Label
    Friend WithEvents txt_VlVenda_Dois As TextBox
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
    Friend WithEvents Label64 As Label
    Friend WithEvents txt_PrMargem_ST_Emp_Simples As TextBox
    Friend WithEvents txt_Lucro_Estimado As TextBox
    Friend WithEvents Label65 As Label
    Friend WithEvents txt_Lucro_Minimo_Estimado As TextBox
    Friend WithEvents Label66 As Label
    Friend WithEvents Label67 As Label
    Friend WithEvents cmb_Exibir_PDV As ComboBox
    Friend WithEvents txt_Fornecedor As TextBox
    Friend WithEvents Label68 As Label
    Friend WithEvents btn_Fornecedor As Button
    Friend WithEvents lbl_Fornecedor As Label
    Friend WithEvents txt_Tipo_Embalagem As TextBox
    Friend WithEvents btn_Tipo_Embalagem As Button
    Friend WithEvents lbl_Tipo_Embalagem As Label
    Friend WithEvents lab_Tipo_Embalagem As Label
    Friend WithEvents txt_Grade_Tributaria As TextBox
    Friend WithEvents btn_Grade_Tributaria As Button
    Friend WithEvents lbl_Grade_Tributaria As Label
End Class
