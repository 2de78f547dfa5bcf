Partial Class frm_Contratos_Gestao_Gerar_Nota_Fiscal
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    Friend WithEvents btn_Frete As System.Windows.Forms.Button
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txt_Frete As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtEmissao As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_Servico As System.Windows.Forms.TextBox
    Friend WithEvents btn_Produto As System.Windows.Forms.Button
    Friend WithEvents lbl_Servico As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_CME As System.Windows.Forms.TextBox
    Friend WithEvents btn_CME As System.Windows.Forms.Button
    Friend WithEvents lbl_CME As System.Windows.Forms.Label
    Friend WithEvents txt_Vendedor As System.Windows.Forms.TextBox
    Friend WithEvents btn_Vendedor As System.Windows.Forms.Button
    Friend WithEvents lbl_Vendedor As System.Windows.Forms.Label
    Friend WithEvents lab_DtFiltro As Label
    Friend WithEvents lab_DtSeparador_Data As Label
    Friend WithEvents txt_DtInicial_Emissao As TextBox
    Friend WithEvents txt_DtFinal_Emissao As TextBox
    Friend WithEvents lbl_Contrato As Label
    Friend WithEvents btn_Contrato As Button
    Friend WithEvents lab_Contrato As Label
    Friend WithEvents txt_Contrato As TextBox
    Friend WithEvents gb_Filtros As GroupBox
    Friend WithEvents lbl_Grupo As Label
    Friend WithEvents btn_Grupo As Button
    Friend WithEvents Label61 As Label
    Friend WithEvents txt_Grupo As TextBox
    Friend WithEvents txt_NrMelhor_Dia As TextBox
    Friend WithEvents Label54 As Label
    Friend WithEvents lbl_Origem As Label
    Friend WithEvents btn_Origem As Button
    Friend WithEvents Label20 As Label
    Friend WithEvents txt_Origem As TextBox
    Friend WithEvents Label37 As Label
    Friend WithEvents txt_OBS As TextBox
    Friend WithEvents X_Gravar_Codigo_Contrato_Obs As CheckBox
    Friend WithEvents X_Natureza_Estoque_Servico As CheckBox
    Friend WithEvents lbl_FrPagto_Entidade As Label
    Friend WithEvents btn_FrPagto_Entidade As Button

#End Region

End Class
