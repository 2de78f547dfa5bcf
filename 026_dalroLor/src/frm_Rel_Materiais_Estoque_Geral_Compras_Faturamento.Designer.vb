<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Rel_Materiais_Estoque_Geral_Compras_Faturamento
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lab_DtFinal As System.Windows.Forms.Label
    Friend WithEvents lab_DtInicial As System.Windows.Forms.Label
    Friend WithEvents cmb_Modelo As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmb_Layout As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmb_Relatorio As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Executar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Empresa As System.Windows.Forms.Label
    Friend WithEvents btn_Empresa As System.Windows.Forms.Button
    Friend WithEvents lab_Empresa As System.Windows.Forms.Label
    Friend WithEvents ed_Empresa As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents lab_Filial As System.Windows.Forms.Label
    Friend WithEvents ed_Filial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_SubGrupo As System.Windows.Forms.Label
    Friend WithEvents btn_SubGrupo As System.Windows.Forms.Button
    Friend WithEvents lab_SubGrupo As System.Windows.Forms.Label
    Friend WithEvents txt_SubGrupo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Grupo As System.Windows.Forms.Label
    Friend WithEvents btn_Grupo As System.Windows.Forms.Button
    Friend WithEvents lab_Grupo As System.Windows.Forms.Label
    Friend WithEvents txt_Grupo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Produto As System.Windows.Forms.Label
    Friend WithEvents btn_Produto As System.Windows.Forms.Button
    Friend WithEvents lab_Produto As System.Windows.Forms.Label
    Friend WithEvents txt_Produto As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtInicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtFinal As System.Windows.Forms.TextBox
    Friend WithEvents txt_Marca As System.Windows.Forms.TextBox
    Friend WithEvents lab_Marca As System.Windows.Forms.Label
    Friend WithEvents btn_Marca As System.Windows.Forms.Button
    Friend WithEvents lbl_Marca As System.Windows.Forms.Label
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_Classificacao As System.Windows.Forms.TextBox
    Friend WithEvents lab_Classificacao As System.Windows.Forms.Label
    Friend WithEvents btn_Classificacao As System.Windows.Forms.Button
    Friend WithEvents lbl_Classificacao As System.Windows.Forms.Label
    Friend WithEvents cmb_Modo_Impressao As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_Localizacao_Estoque_Cadastro As TextBox
    Friend WithEvents lab_Localizacao_Estoque_Cadastro As Label
    Friend WithEvents btn_Localizacao_Estoque_Cadastro As Button
    Friend WithEvents lbl_Localizacao_Estoque_Cadastro As Label
    Friend WithEvents txt_Tipo_Item As TextBox
    Friend WithEvents lab_Tipo_Item As Label
    Friend WithEvents btn_Tipo_Item As Button
    Friend WithEvents lbl_Tipo_Item As Label
    Friend WithEvents txt_Tipo As TextBox
    Friend WithEvents lab_Tipo As Label
    Friend WithEvents btn_Tipo As Button
    Friend WithEvents lbl_Tipo As Label
    Friend WithEvents txt_Fornecedor_Principal As TextBox
    Friend WithEvents lab_Fornecedor_Principal As Label
    Friend WithEvents btn_Fornecedor_Principal As Button
    Friend WithEvents lbl_Fornecedor_Principal As Label
    Friend WithEvents pnl_Principal As Panel
    Friend WithEvents lab_Status_Produto As Label
    Friend WithEvents cmb_Status_Produto As ComboBox
    Friend WithEvents txt_Localizacao_Estoque As TextBox
    Friend WithEvents lab_Localizacao_Estoque As Label
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents btn_Abrir_Programa As ToolStripButton
    Friend WithEvents pnl_Cabecalho As Panel
    Friend WithEvents pnl_Status_Produto As Panel
    Friend WithEvents pnl_Localizacao_Estoque As Panel
    Friend WithEvents pnl_Localizacao_Estoque_Cadastro As Panel
    Friend WithEvents pnl_Fornecedor_Principal As Panel
    Friend WithEvents pnl_Tipo As Panel
    Friend WithEvents pnl_Tipo_Item As Panel
    Friend WithEvents pnl_Classificacao As Panel
    Friend WithEvents pnl_Marca As Panel
    Friend WithEvents pnl_Grupo As Panel
    Friend WithEvents pnl_SubGrupo As Panel
    Friend WithEvents pnl_Produto As Panel
    Friend WithEvents pnl_Filial As Panel
    Friend WithEvents pnl_Empresa As Panel
    Friend WithEvents Label10 As Label
    Friend WithEvents pnl_DtFinal As Panel
    Friend WithEvents pnl_DtInicial As Panel
    Friend WithEvents pnl_Filtrar_Data As Panel
    Friend WithEvents cmb_Data_Filtrar As ComboBox
    Friend WithEvents lab_Data_Filtrar As Label
    Friend WithEvents pnl_DiasSemMovimento As Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_diasSemMovimento As TextBox
    Friend WithEvents pnlControleArmamento As Panel
    Friend WithEvents cmbControleArmamento As ComboBox
    Friend WithEvents Label12 As Label
End Class
