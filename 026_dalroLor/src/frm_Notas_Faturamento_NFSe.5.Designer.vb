Partial Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_IntermediarioServico As System.Windows.Forms.TextBox
    Friend WithEvents btn_IntermediarioServico As System.Windows.Forms.Button
    Friend WithEvents lbl_IntermediarioServico As System.Windows.Forms.Label
    Friend WithEvents txt_DtCompetencia As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lkb_Cidade_Prestacao_Servico As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Carteira As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Forma_Pagamento As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Filial As System.Windows.Forms.LinkLabel
    Friend WithEvents txt_Cidade As System.Windows.Forms.TextBox
    Friend WithEvents btn_Cidade As System.Windows.Forms.Button
    Friend WithEvents lbl_Cidade As System.Windows.Forms.Label
    Friend WithEvents lbl_Orcamento As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Cliente As System.Windows.Forms.LinkLabel
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label
    Friend WithEvents txt_SerieNF As System.Windows.Forms.TextBox
    Friend WithEvents btn_SerieNF As System.Windows.Forms.Button
    Friend WithEvents lbl_SerieNF As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lbl_Cod_Modelo As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_DtEmissao As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Status As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents ed_Status As System.Windows.Forms.TextBox
    Friend WithEvents txt_Cliente As System.Windows.Forms.TextBox
    Friend WithEvents btn_Cliente As System.Windows.Forms.Button
    Friend WithEvents lbl_Cliente As System.Windows.Forms.Label
    Friend WithEvents ed_Filial As System.Windows.Forms.TextBox
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ed_Documento As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_Carteira As System.Windows.Forms.TextBox
    Friend WithEvents btn_Carteira As System.Windows.Forms.Button
    Friend WithEvents lbl_Carteira As System.Windows.Forms.Label
End Class
