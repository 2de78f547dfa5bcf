' The layout of frm_Pre_Venda_Itens, whose designer is not in the files: Designer_Simples builds it from the declared controls.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_Pre_Venda_Itens
    ' Controls the code uses that no piece declares.
    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents btn_Novo As ToolStripButton
    Friend WithEvents btn_Editar As ToolStripButton
    Friend WithEvents btn_Imprimir As ToolStripButton
    Friend WithEvents btn_Cancelar As ToolStripButton
    Friend WithEvents btn_Ajuda As ToolStripButton
    Friend WithEvents btn_Informacao As ToolStripButton
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents ed_DtCadastro As ToolStripStatusLabel
    Friend WithEvents lbl_Produto As Label
    Friend WithEvents lbl_Unidade As Label
    Friend WithEvents lbl_Fornecedor As Label
    Friend WithEvents lab_VlDesconto As Label
    Friend WithEvents lab_PrDesconto As Label
    Friend WithEvents ed_TotalQuantidade As TextBox
    Friend WithEvents ed_TotalVl_Desconto As TextBox

    Private Sub InitializeComponent()
        Montar_Tela(Me, "Itens da Pré-Venda")
    End Sub

End Class
