<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Busca_Pedidos_Pendentes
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

    Friend WithEvents Nav_Bar As System.Windows.Forms.BindingNavigator
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgv_Detalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents pnl_Itens As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Faturar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Refresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Atualiza_Status As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Gerar_Nota_Fiscal As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Voltar_Status As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_HistoricoResumido_Cliente As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_AbrirCadastroDaEntidadeSelecionada As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Analise_Credito As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Historico_Cliente As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_ImprimirPedido As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_ImprimirPedido_Modelo2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_ImprimirPedido_Modelo3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_ImprimirRomaneio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnl_filtro As System.Windows.Forms.GroupBox
    Friend WithEvents dgv_Pesquisa As System.Windows.Forms.DataGridView
    Friend WithEvents txt_DataEmissaoAte As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_DataEmissaoDe As System.Windows.Forms.TextBox
    Friend WithEvents lab_DtInicial As System.Windows.Forms.Label
    Friend WithEvents txt_DataEntregaAte As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_DataEntregaDe As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_ValorAte As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_ValorDe As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lbl_Entidade As System.Windows.Forms.Label
    Friend WithEvents txt_Vendedor As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lbl_Vendedor As System.Windows.Forms.Label
    Friend WithEvents lbl_Status As System.Windows.Forms.Label
    Friend WithEvents txt_Status As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btn_entidade As System.Windows.Forms.Button
    Friend WithEvents btn_vendedor As System.Windows.Forms.Button
    Friend WithEvents btn_status As System.Windows.Forms.Button
    Friend WithEvents btn_pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_IDENTIFICACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_FATURADA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_SALDO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_ATUAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_LIQUIDO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pnl_Pesquisa As System.Windows.Forms.Panel
    Friend WithEvents btnObra As Button
    Friend WithEvents lblObra As Label
    Friend WithEvents txtObra As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents PanelDataEmissao As Panel
    Friend WithEvents PanelEntidade As Panel
    Friend WithEvents PanelValor As Panel
    Friend WithEvents PanelDataEntrega As Panel
    Friend WithEvents PanelObra As Panel
    Friend WithEvents PanelVendedor As Panel
    Friend WithEvents PanelStatus As Panel
    Friend WithEvents Panel_Filtro_Busca As Panel
    Friend WithEvents btnPermirDesconto As ToolStripButton
    Friend WithEvents pnlPendentesDesconto As Panel
    Friend WithEvents ckPendentesDesconto As CheckBox
    Friend WithEvents CD_PEDIDO As DataGridViewTextBoxColumn
    Friend WithEvents CD_FILIAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_STATUS As DataGridViewTextBoxColumn
    Friend WithEvents DS_STATUS As DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents DT_ENTREGA As DataGridViewTextBoxColumn
    Friend WithEvents CD_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents CD_TRANSPORTADOR As DataGridViewTextBoxColumn
    Friend WithEvents DS_TRANSPORTADOR As DataGridViewTextBoxColumn
    Friend WithEvents DS_CIDADE_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents DS_UF_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents CD_OBRA As DataGridViewTextBoxColumn
    Friend WithEvents DS_VENDEDOR As DataGridViewTextBoxColumn
    Friend WithEvents DS_CLASSIFICACAO As DataGridViewTextBoxColumn
    Friend WithEvents NR_ORDEM_COMPRA As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS_INTERNA As DataGridViewTextBoxColumn
    Friend WithEvents DS_ORIGEM As DataGridViewTextBoxColumn
    Friend WithEvents DS_CARTEIRA As DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMA_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_PEDIDO_MOBILE As DataGridViewTextBoxColumn
    Friend WithEvents CD_FORMA_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_USUARIO_AUTORIZOU_CREDITO As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_PEDIDO As DataGridViewTextBoxColumn
    Friend WithEvents NR_DESTINO_GERAR_NF As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS As DataGridViewTextBoxColumn
    Friend WithEvents CD_VENDEDOR As DataGridViewTextBoxColumn
End Class
