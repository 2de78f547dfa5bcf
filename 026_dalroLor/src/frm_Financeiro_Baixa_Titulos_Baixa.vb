' Declares the fields of a Windows Forms class split across partial files: its toolbar, labels,
' text boxes, panels and grid columns, plus form-level state such as an OLE DB adapter, numeric
' codes and permission flags. No method here reads or writes these fields. Each field is therefore
' Nothing, zero or False until code in another part of the class assigns it. This import lets the
' adapter field use the short name OleDbDataAdapter.
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Financeiro_Baixa_Titulos_Baixa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds a container for the form's non-visual components; with no initializer it stays Nothing
    ''' until code assigns one.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets Handles clauses anywhere in the class bind to these controls.
    ''' Assigning a new instance to one of these fields moves those handlers from the old control to
    ''' the new one.
    ''' </summary>
    Friend WithEvents nav_Bar As System.Windows.Forms.BindingNavigator
    Friend WithEvents txt_UltimaPosicao As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txt_Posicao As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents ed_Lancamento As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ed_DtEmissao As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ed_Especie As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ed_Documento As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Entidade As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ed_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_DtRecebimento As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_VlDesconto As System.Windows.Forms.TextBox
    Friend WithEvents lab_VlDesconto As System.Windows.Forms.Label
    Friend WithEvents txt_VlVariacao As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_VlRecebido As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_VlJuros As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_NrCheque As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Historico As System.Windows.Forms.Label
    Friend WithEvents btn_Historico As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    ''' <summary>
    ''' From here on the control types use short names such as Panel and TextBox. Because this file
    ''' imports only System.Data.OleDb, those names resolve through a project-level import of
    ''' System.Windows.Forms.
    ''' </summary>
    Friend WithEvents pnl_Entidade_Cheque As Panel
    Friend WithEvents txt_Entidade_Cheque As TextBox
    Friend WithEvents Label32 As Label
    Friend WithEvents pnl_Bacen_Cheque As Panel
    Friend WithEvents txt_Nr_Bacen_Cheque As TextBox
    Friend WithEvents Label33 As Label
    Friend WithEvents btn_Detalhamento As ToolStripDropDownButton
    Friend WithEvents mnu_Consulta_Lancamentos_Contabeis As ToolStripMenuItem
    Friend WithEvents lbl_OrigemDados As Label
    Friend WithEvents pnl_TabelaContabil As Panel
    Friend WithEvents txt_TabelaContabil As TextBox
    Friend WithEvents Label34 As Label
    Friend WithEvents btn_TabelaContabil As Button
    Friend WithEvents lbl_TabelaContabil As Label
    Friend WithEvents lbl_Info_Cotacao As Label
    ''' <summary>
    ''' Grid column objects kept as fields so code can refer to each column directly instead of
    ''' looking it up by name or index.
    ''' </summary>
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents NR_CHEQUE As DataGridViewTextBoxColumn
    Friend WithEvents DT_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_JURO As DataGridViewTextBoxColumn
    Friend WithEvents VL_MULTA As DataGridViewTextBoxColumn
    Friend WithEvents VL_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_CONTA_CORRENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_CONTA_CORRENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS_CABECALHO As DataGridViewTextBoxColumn
    Friend WithEvents VL_PARCELA As DataGridViewTextBoxColumn
    Friend WithEvents VL_SALDO As DataGridViewTextBoxColumn
    Friend WithEvents DT_VENCIMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    Friend WithEvents VL_OUTRAS_DEDUCOES_CR As DataGridViewTextBoxColumn
    Friend WithEvents VL_OUTROS_ACRESCIMOS_CR As DataGridViewTextBoxColumn
    Friend WithEvents PanelCaixa As Panel
    Friend WithEvents txtCaixa As TextBox
    Friend WithEvents LabelCaixa As Label
    Friend WithEvents btnCaixa As Button
    Friend WithEvents lblCaixa As Label
    Friend WithEvents pnl_Valores As Panel
    Friend WithEvents lblDescricaoSaldo As Label

    ''' <summary>
    ''' Both service fields are private and start as Nothing, so any code that uses them must assign
    ''' them first.
    ''' </summary>
    Private _contextoIoC As Mivorio.Empresarial.BD.BancoContexto
    Private _adequacaoRamoAtividadeServico As Mivorio.Empresarial.Negocios.Empresas.AdequacaoRamoAtividade.AdequacaoRamoAtividadeServico

    ''' <summary>
    ''' A Dim at class level is Private. The adapter starts as Nothing and is the only member here
    ''' that needs the OleDb import.
    ''' </summary>
    Dim Dt_Adapter As OleDbDataAdapter

    ''' <summary>
    ''' Starts at 0 until assigned.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Starts as False until code assigns it, so reading it earlier gives False.
    ''' </summary>
    Dim X_Gravou As Boolean
    ''' <summary>
    ''' Typed as Byte rather than Boolean, so it holds a small number from 0 to 255 and starts at 0.
    ''' </summary>
    Dim Usa_Controle_Conta_Corrente As Byte
    Dim X_Autoriza_Desconto_Financeiro As Boolean
    Dim X_Fornecedor_Despesa As Boolean
    ''' <summary>
    ''' Integer field that starts at 0.
    ''' </summary>
    Dim Nr_Regime_Apuracao_Custo As Integer

    ''' <summary>
    ''' Private service reference that is Nothing until assigned.
    ''' </summary>
    Dim integracaoPagarMeServico As Mivorio.Empresarial.Negocios.Integracoes.PagarMe.IntegracaoPagarMeServico
    ''' <summary>
    ''' Double field that starts at 0.0 until something stores a balance in it.
    ''' </summary>
    Dim vlSaldoContaAdiantamento As Double
    ''' <summary>
    ''' Integer that starts at 0 until assigned.
    ''' </summary>
    Dim casasDecimaisValorUnitario As Integer

    ''' <summary>
    ''' These integer codes all start at 0, so 0 is what code sees for any of them not yet set.
    ''' </summary>
    Dim cdVendedor As Integer
    Dim cdVendedorComisionado As Integer
    Dim codigoVenda As Integer
    Dim codigoDevolucao As Integer
    ''' <summary>
    ''' Starts at 0.0, so any product computed from it before assignment is also 0.
    ''' </summary>
    Dim percentualComissao As Double
    ''' <summary>
    ''' The list variable is Nothing until a List instance is assigned, so calling Add or Count on
    ''' it before then throws NullReferenceException.
    ''' </summary>
    Dim comissaoPesquisa As List(Of Mivorio.Empresarial.BD.Tabelas.Finaceiro.Comissao)

    ''' <summary>
    ''' Both permission flags default to False, so until they are set they read as not allowing the
    ''' change.
    ''' </summary>
    Dim xPermiteAlterarDataBaixa As Boolean
    Dim xPermiteAlterarJurosMulta As Boolean
End Class
