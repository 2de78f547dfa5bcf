<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Financeiro_Conciliacao_Extrato_Manual
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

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

    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents nav_Bar As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Limpar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Conciliar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents gb_Filtro As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_Entidade As System.Windows.Forms.Label
    Friend WithEvents btn_Entidade As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_Filial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Empresa As System.Windows.Forms.Label
    Friend WithEvents btn_Empresa As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_Empresa As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtInicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lbl_Conta_Corrente As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Corrente As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Corrente As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtConciliacao As System.Windows.Forms.TextBox
    Friend WithEvents lab_DtColetiva As System.Windows.Forms.Label
    Private TbPermissoes As New ADODB.Recordset
    Private Ds_Lancamentos As DataSet = New DataSet
    Private Bs_Lancamentos As BindingSource = New BindingSource
    Private Dt_Adapter As System.Data.OleDb.OleDbDataAdapter
    Private Usa_Controle_Conta_Corrente As Byte
    Private Ds_Lancamentos_Extrato As DataSet = New DataSet
    Private Bs_Lancamentos_Extrato As BindingSource = New BindingSource
    Private Dt_Adapter_Extrato As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents btn_Todos As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lbl_Grupo As System.Windows.Forms.Label
    Friend WithEvents btn_Grupo As System.Windows.Forms.Button
    Friend WithEvents lab_Grupo As System.Windows.Forms.Label
    Friend WithEvents txt_Grupo As System.Windows.Forms.TextBox
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Desconciliar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Nenhum As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents cmb_Filtro As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents pnl_Titulos As System.Windows.Forms.Panel
    Friend WithEvents tab_Titulos As System.Windows.Forms.TabControl
    Friend WithEvents tab_Titulos_Baixados As System.Windows.Forms.TabPage
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents lbl_VlExtrato As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lbl_VlConciliar_Restante As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lbl_VlConciliado As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lbl_VlConciliar As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbl_NrDocumentos As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lbl_VlSaldo As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lbl_VlPesquisado As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_VlConciliar_Extrato As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl_VlDiferenca_VlConciliar_Extrato As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lbl_NrExtratos As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lbl_VlExtrato_Pesquisado As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents dgv_Lancamentos As System.Windows.Forms.DataGridView
    Friend WithEvents dgv_Extrato As System.Windows.Forms.DataGridView
    Friend WithEvents gb_Filto_Extrato As System.Windows.Forms.GroupBox
    Friend WithEvents x_Debitos_Extrato As System.Windows.Forms.CheckBox
    Friend WithEvents x_Creditos_Extrato As System.Windows.Forms.CheckBox
    Friend WithEvents x_Tudo_Extrato As System.Windows.Forms.CheckBox
    Friend WithEvents grb_Filtro_Lancamentos As System.Windows.Forms.GroupBox
    Friend WithEvents X_Transferencia_CR As System.Windows.Forms.CheckBox
    Friend WithEvents X_Transferencia_DB As System.Windows.Forms.CheckBox
    Friend WithEvents X_Titulos_CP As System.Windows.Forms.CheckBox
    Friend WithEvents X_LancDiario_Entrada As System.Windows.Forms.CheckBox
    Friend WithEvents X_LancDiario_Saida As System.Windows.Forms.CheckBox
    Friend WithEvents X_Titulos_CR As System.Windows.Forms.CheckBox
    Friend WithEvents X_Tudo As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_NrCheque As System.Windows.Forms.TextBox
    Friend WithEvents X_Cheques As System.Windows.Forms.CheckBox
    Friend WithEvents mnu_Extrato As ContextMenuStrip
    Friend WithEvents mnu_Marcar_Todos_Extratos As ToolStripMenuItem
    Friend WithEvents mnu_Desmarcar_Todos_Extratos As ToolStripMenuItem
    Friend WithEvents X_CONCILIAR_EXTRATO As DataGridViewCheckBoxColumn
    Friend WithEvents CD_EXTRATO_BANCARIO As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO_EXTRATO As DataGridViewTextBoxColumn
    Friend WithEvents DT_LANCAMENTO_EXTRATO As DataGridViewTextBoxColumn
    Friend WithEvents VL_LANCAMENTO_EXTRATO As DataGridViewTextBoxColumn
    Friend WithEvents DS_BANCARIA As DataGridViewTextBoxColumn
    Friend WithEvents DS_CONCILIADO_EXTRATO As DataGridViewTextBoxColumn
    Friend WithEvents X_CONCILIAR As DataGridViewCheckBoxColumn
    Friend WithEvents DS_ORIGEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_PARCELA As DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents DT_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_VARIACAO As DataGridViewTextBoxColumn
    Friend WithEvents VL_RECIBO As DataGridViewTextBoxColumn
    Friend WithEvents NR_CHEQUE As DataGridViewTextBoxColumn
    Friend WithEvents DT_CONCILIACAO As DataGridViewTextBoxColumn
    Friend WithEvents DS_USUARIO_CONCILIACAO As DataGridViewTextBoxColumn
    Friend WithEvents CD_CONTA_CONTABIL As DataGridViewTextBoxColumn
    Friend WithEvents DS_CONTA_CONTABIL As DataGridViewTextBoxColumn
    Friend WithEvents DS_CONCILIADO As DataGridViewTextBoxColumn
End Class
