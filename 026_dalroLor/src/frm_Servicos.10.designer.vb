Partial Class frm_Servicos
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbl_Conta_Gerencial_Cofins_Retido As Label
    Friend WithEvents btn_Conta_Gerencial_Cofins_Retido As Button
    Friend WithEvents Label56 As Label
    Friend WithEvents txt_Conta_Gerencial_Cofins_Retido As TextBox
    Friend WithEvents lbl_Centro_Custo_Pis_Retido As Label
    Friend WithEvents btn_Centro_Custo_Pis_Retido As Button
    Friend WithEvents Label57 As Label
    Friend WithEvents txt_Centro_Custo_Pis_Retido As TextBox
    Friend WithEvents lbl_Conta_Gerencial_Pis_Retido As Label
    Friend WithEvents btn_Conta_Gerencial_Pis_Retido As Button
    Friend WithEvents Label58 As Label
    Friend WithEvents txt_Conta_Gerencial_Pis_Retido As TextBox
    Friend WithEvents pnl_Cabecalho As Panel
    Friend WithEvents stb_Usuarios As StatusStrip
    Friend WithEvents ed_DtCadastro As ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As ToolStripStatusLabel
    Friend WithEvents pnl_Principal As Panel
    Friend WithEvents btn_Aliquota_ISS_Filial As ToolStripMenuItem
    Friend WithEvents Label59 As Label
    Friend WithEvents cmd_Atualiza_Custos_Materia_Prima_OS As ComboBox
    Friend WithEvents gb_Tributos_NF As GroupBox
    Friend WithEvents txt_NrAliquota_Tributo_NF As TextBox
    Friend WithEvents Label109 As Label
    Friend WithEvents txt_NrAliquota_Tributo_NF_Importacao As TextBox
    Friend WithEvents Label110 As Label
    Friend WithEvents lbl_NBS As Label
    Friend WithEvents Label60 As Label
    Friend WithEvents txt_NBS As TextBox
    Friend WithEvents btn_NBS As Button
    Friend WithEvents Label112 As Label
    Friend WithEvents btn_Regra_Valor_Cofins_Retido As Button
    Friend WithEvents txt_Regra_Valor_Cofins_Retido As TextBox
    Friend WithEvents Label111 As Label
    Friend WithEvents btn_Regra_Valor_Pis_Retido As Button
    Friend WithEvents txt_Regra_Valor_Pis_Retido As TextBox
    Friend WithEvents Label63 As Label
    Friend WithEvents btn_Regra_Valor_IRRF_Retido As Button
End Class
