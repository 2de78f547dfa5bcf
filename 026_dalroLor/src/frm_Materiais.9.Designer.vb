Partial Class frm_Materiais
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Genero As System.Windows.Forms.TextBox
    Friend WithEvents txt_CodBarras As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txt_EX As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txt_CodIdentificacao As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txt_NrEstoque_Maximo As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txt_NrEstoque_Minimo As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txt_PrMargem_ST As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txt_NrPeso_Liquido As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrPeso_Bruto As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txt_NrDias_Reposicao As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txt_PrComissao As System.Windows.Forms.TextBox
    Friend WithEvents label_VlVendaMinimo As System.Windows.Forms.Label
    Friend WithEvents txt_VlVenda_Minimo As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txt_VlVenda As System.Windows.Forms.TextBox
    Friend WithEvents label_VlReposicao As System.Windows.Forms.Label
    Friend WithEvents txt_VlReposicao As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txt_PrFunrural As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txt_PrICMS_DUF As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txt_PrIPI As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents txt_PrRed_ICMS As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
End Class
