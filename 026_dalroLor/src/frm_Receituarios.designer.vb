<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_Receituarios
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents gb_Receituario As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    Friend WithEvents txt_Observacoes As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_Toxidade As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_Carrencia As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_Quantidade As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_AreaTratar As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_Fitoxidade As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_Equipamento As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_Epoca_Aplicacao As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_Dosagem As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_Produto As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_Diagnostico As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_Cultura As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label
    Friend WithEvents lbl_Lancamento As System.Windows.Forms.Label
    Friend WithEvents txt_Nr_Receita As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Imprimir_ModeloTexto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Imprimir_ModeloGraficoA4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dgv_Detalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents txt_RespTecnico As System.Windows.Forms.TextBox
    Friend WithEvents lbl_RespTecnico As System.Windows.Forms.Label
    Friend WithEvents btn_RespTecnico As System.Windows.Forms.Button
    Friend WithEvents Label15 As Label
    Friend WithEvents txt_DosagemProduto As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents txt_Calda_Agua As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents txtModalidade As System.Windows.Forms.TextBox
    Friend WithEvents lbModalidadeAplicacao As System.Windows.Forms.Label
    Friend WithEvents btnModalidadeAplicacao As System.Windows.Forms.Button
    Friend WithEvents lbDescricaoModalidadeAplicacao As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents txt_mip_mep As TextBox
    Friend WithEvents txtNomePropriedade As TextBox
    Friend WithEvents lbNomePropriedade As Label
    Friend WithEvents lblTipoLogradouro As Label
    Friend WithEvents btnTipoLogradouro As Button
    Friend WithEvents txtTipoLogradouro As TextBox
    Friend WithEvents lbTipoLogradouro As Label
    Friend WithEvents lblLocalidade As Label
    Friend WithEvents btnLocalidade As Button
    Friend WithEvents txtLocalidade As TextBox
    Friend WithEvents lbLocalidade As Label
    Friend WithEvents CD_RECEITUARIO As DataGridViewTextBoxColumn
    Friend WithEvents DS_CULTURA As DataGridViewTextBoxColumn
    Friend WithEvents DS_DIAGNOSTICO As DataGridViewTextBoxColumn
    Friend WithEvents DS_PRODUTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_DOSAGEM As DataGridViewTextBoxColumn
    Friend WithEvents DS_EPOCA_APLICAR As DataGridViewTextBoxColumn
    Friend WithEvents DS_EQUIPAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_FITOXIDADE As DataGridViewTextBoxColumn
    Friend WithEvents DS_AREA_TRATAR As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents DS_CARRENCIA As DataGridViewTextBoxColumn
    Friend WithEvents DS_TOXIDADE As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBSERVACOES As DataGridViewTextBoxColumn
End Class
