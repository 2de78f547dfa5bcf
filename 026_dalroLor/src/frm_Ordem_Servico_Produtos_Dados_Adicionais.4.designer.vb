Partial Class frm_Ordem_Servico_Produtos_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Manchao_Dois_Conserto As TextBox
    Friend WithEvents txt_Manchao_Hum_Conserto As TextBox
    Friend WithEvents Label40 As Label
    Friend WithEvents txt_Quadrante_Quatro_Conserto As TextBox
    Friend WithEvents txt_Quadrante_Tres_Conserto As TextBox
    Friend WithEvents txt_Quadrante_Dois_Conserto As TextBox
    Friend WithEvents txt_Quadrante_Hum_Conserto As TextBox
    Friend WithEvents Label39 As Label
    Friend WithEvents txt_DtSaida_Conserto As TextBox
    Friend WithEvents txt_HrSaida_Conserto As TextBox
    Friend WithEvents Label35 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents txt_Operador_Conserto As TextBox
    Friend WithEvents btn_Operador_Conserto As Button
    Friend WithEvents lbl_Operador_Conserto As Label
    Friend WithEvents Label78 As Label
    Friend WithEvents txt_NrCiclo_Vulcanizacao As TextBox
    Friend WithEvents Label77 As Label
    Friend WithEvents txt_NrBico_Vulcanizacao As TextBox
    Friend WithEvents txt_Obs_Vulcanizacao As TextBox
    Friend WithEvents Label63 As Label
    Friend WithEvents txt_DtSaida_Vulcanizacao As TextBox
    Friend WithEvents Label64 As Label
    Friend WithEvents Label65 As Label
    Friend WithEvents Label66 As Label
    Friend WithEvents txt_Operador_Vulcanizacao As TextBox
    Friend WithEvents btn_Operador_Vulcanizacao As Button
    Friend WithEvents lbl_Operador_Vulcanizacao As Label
    Friend WithEvents txt_Obs_Montagem As TextBox
    Friend WithEvents Label57 As Label
    Friend WithEvents txt_DtSaida_Montagem As TextBox
    Friend WithEvents Label58 As Label
    Friend WithEvents Label59 As Label
    Friend WithEvents Label60 As Label
End Class
