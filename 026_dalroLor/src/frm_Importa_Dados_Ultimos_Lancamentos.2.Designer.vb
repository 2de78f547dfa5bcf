Partial Class frm_Importa_Dados_Ultimos_Lancamentos
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel2 As Panel
    Friend WithEvents sta_Info As StatusStrip
    Friend WithEvents st_Pesquisa As ToolStripStatusLabel
    Friend WithEvents gb_Filtro As GroupBox
    Friend WithEvents txt_Produto As TextBox
    Friend WithEvents lbl_Produto As Label
    Friend WithEvents txt_Entidade As TextBox
    Friend WithEvents btn_Produto As Button
    Friend WithEvents lab_Entidade As Label
    Friend WithEvents lab_Produto As Label
    Friend WithEvents btn_Entidade As Button
    Friend WithEvents lbl_Entidade As Label
    Friend WithEvents lbl_Vendedor As Label
    Friend WithEvents txt_Carteira As TextBox
    Friend WithEvents btn_Vendedor As Button
    Friend WithEvents lab_Carteira As Label
    Friend WithEvents lab_Vendedor As Label
    Friend WithEvents btn_Carteira As Button
    Friend WithEvents txt_Vendedor As TextBox
    Friend WithEvents lbl_Carteira As Label
    Friend WithEvents lbl_Transportador As Label
    Friend WithEvents txt_FrPagto As TextBox
    Friend WithEvents btn_Transportador As Button
    Friend WithEvents lab_FrPagto As Label
    Friend WithEvents lab_Transportador As Label
    Friend WithEvents btn_FrPagto As Button
    Friend WithEvents txt_Transportador As TextBox
    Friend WithEvents lbl_FrPagto As Label
    Friend WithEvents gb_Filtro_Gerar As GroupBox
    Friend WithEvents txt_Entidade_Gerar As TextBox
    Friend WithEvents lab_Entidade_Gerar As Label
    Friend WithEvents btn_Entidade_Gerar As Button
    Friend WithEvents lbl_Entidade_Gerar As Label
    Friend WithEvents lbl_Vendedor_Gerar As Label
    Friend WithEvents txt_Carteira_Gerar As TextBox
    Friend WithEvents btn_Vendedor_Gerar As Button
    Friend WithEvents lab_Carteira_Gerar As Label
    Friend WithEvents lab_Vendedor_Gerar As Label
    Friend WithEvents btn_Carteira_Gerar As Button
    Friend WithEvents txt_Vendedor_Gerar As TextBox
    Friend WithEvents lbl_Carteira_Gerar As Label
    Friend WithEvents lbl_Transportador_Gerar As Label
End Class
