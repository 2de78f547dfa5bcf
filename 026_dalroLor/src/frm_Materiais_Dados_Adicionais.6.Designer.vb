Partial Class frm_Materiais_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_ObsPeso_Oito As System.Windows.Forms.TextBox
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents txt_ObsQtde_Quatorze As System.Windows.Forms.TextBox
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents txt_ObsQtde_Treze As System.Windows.Forms.TextBox
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents txt_ObsQtde_Doze As System.Windows.Forms.TextBox
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents txt_ObsQtde_Onze As System.Windows.Forms.TextBox
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents txt_ObsQtde_Seis As System.Windows.Forms.TextBox
    Friend WithEvents txt_ObsQtde_Cinco As System.Windows.Forms.TextBox
    Friend WithEvents txt_ObsQtde_Dois As System.Windows.Forms.TextBox
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents txt_ObsQtde_Quatro As System.Windows.Forms.TextBox
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents txt_ObsQtde_Tres As System.Windows.Forms.TextBox
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents txt_ObsQtde_Um As System.Windows.Forms.TextBox
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents txt_ObsQtde_Dez As System.Windows.Forms.TextBox
    Friend WithEvents txt_ObsQtde_Sete As System.Windows.Forms.TextBox
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents txt_ObsQtde_Nove As System.Windows.Forms.TextBox
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents txt_ObsQtde_Oito As System.Windows.Forms.TextBox
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents txt_Conversao_Unidade_ISIMP As System.Windows.Forms.TextBox
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents gbCombustiveis As System.Windows.Forms.GroupBox
    Friend WithEvents txt_Codigo_ANP As System.Windows.Forms.TextBox
    Friend WithEvents lab_Codigo_ANP As System.Windows.Forms.Label
    Friend WithEvents btn_Codigo_ANP As System.Windows.Forms.Button
    Friend WithEvents txtPercentualGLPDerivadoPetroleo As System.Windows.Forms.TextBox
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents txtDescricaoANP As System.Windows.Forms.TextBox
    Friend WithEvents txtValorPartida As System.Windows.Forms.TextBox

End Class
