' Designer half of a Windows Forms window: it declares the window's controls (toolbar buttons, a
' context menu item, a combo box, panels, text boxes with buttons and grid text columns) and the
' private state the rest of the class works with. Field initializers create the return-file
' object, one object per bank class, a recordset, a dataset and a binding source before the
' constructor body runs. Dispose releases the designer's component container, then the base form.
Imports dalroLor_DDA.Arquivo.Banco
Imports ADODB
Imports Mivorio.Empresarial.Repositorio.Contabilidade
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports System.Data.OleDb
Imports Mivorio.Empresarial.Negocios.Operacional.Administracao
Imports Mivorio.Empresarial.Design.ViewModels.Cadastros
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Design.ViewModels.Operacional.Pedidos
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Design.ViewModels.Financeiro
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Design.ViewModels.Contabilidade
Imports Mivorio.Empresarial.Design.ViewModels.Fiscal
Imports Mivorio.Empresarial.Negocios.Fiscal.Documentos
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.Design

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Financeiro_DDA_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers in the partial class attach through Handles clauses, and
    ''' reassigning a field moves its handlers to the new control.
    ''' </summary>
    Friend WithEvents btn_Imprimir As ToolStripButton
    Friend WithEvents Menu As ContextMenuStrip
    Friend WithEvents mnu_Estornar_Baixa_Titulo_Selecionado As ToolStripMenuItem
    Friend WithEvents btn_Selecionar_Titulos_Estornar As ToolStripButton
    Friend WithEvents Label2 As Label
    Friend WithEvents Cmb_BuscarConfigContaFornecedor As ComboBox
    Friend WithEvents Pn_Conta_Contabil As Panel
    ''' <summary>
    ''' Each grid column is a field, so code can refer to it by name.
    ''' </summary>
    Friend WithEvents CD_RETORNO As DataGridViewTextBoxColumn
    Friend WithEvents CD_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_CPFCNPJ_FAVORECIDO As DataGridViewTextBoxColumn
    Friend WithEvents DS_NOME_FAVORECIDO As DataGridViewTextBoxColumn
    Friend WithEvents NR_PARCELA As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_NOSSO_NUMERO As DataGridViewTextBoxColumn
    Friend WithEvents DT_VENCIMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DT_CREDITO As DataGridViewTextBoxColumn
    Friend WithEvents VL_TITULO As DataGridViewTextBoxColumn
    Friend WithEvents VL_JURO As DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_PAGO As DataGridViewTextBoxColumn
    Friend WithEvents VL_SALDO As DataGridViewTextBoxColumn
    Friend WithEvents X_LOCALIZADO As DataGridViewTextBoxColumn
    Friend WithEvents DS_IDENTIFICACAO_OCORRENCIA As DataGridViewTextBoxColumn
    Friend WithEvents CD_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents X_DESCONTADO As DataGridViewTextBoxColumn
    Friend WithEvents pnlContaGerencialCentroCusto As Panel
    Friend WithEvents lbl_Centro_Custo As Label
    Friend WithEvents txt_Centro_Custo As TextBox
    Friend WithEvents btn_Centro_Custo As Button
    Friend WithEvents Label19 As Label
    Friend WithEvents lbl_Conta_Gerencial As Label
    Friend WithEvents txt_Conta_Gerencial As TextBox
    Friend WithEvents btn_Conta_Gerencial As Button
    Friend WithEvents Label17 As Label
    Friend WithEvents lblTabelaContabil As Label
    Friend WithEvents txtTabelaContabil As TextBox
    Friend WithEvents btnTabelaContabil As Button
    Friend WithEvents Label4 As Label

    ''' <summary>
    ''' Instance fields, so each open window gets its own parser and bank objects.
    ''' </summary>
    Private Retorno As New dalroLor_DDA.Arquivo.clsRetorno
    Private BcBrasil As New BancoDoBrasil
    Private BcBradesco As New BancoBradesco
    Private BcItau As New BancoItau
    Private BcHSBC As New BancoHSBC
    ''' <summary>
    ''' ADODB Recordset from the COM library, not ADO.NET; a new one starts closed.
    ''' </summary>
    Private TbPermissoes As New Recordset

    Private Ds_Titulos As New DataSet
    Private Bs_Titulos As New BindingSource

    ''' <summary>
    ''' Declared without New, so Dt_Adapter and Ds_Tabela stay Nothing until assigned.
    ''' </summary>
    Private Dt_Adapter As OleDbDataAdapter
    Private Ds_Tabela As DataTable

    ''' <summary>
    ''' These Boolean flags start False, except X_Lancar_Tarfica_Desconto, which starts True.
    ''' </summary>
    Private X_Custos_Parcelas As Boolean = False

    Private X_Lancar_Juros_Diferenca_Titulos_Agrupado As Boolean = False
    Private X_Boleto_Agrupado_CR As Long = 0

    ''' <summary>
    ''' A Byte holds only 0 to 255; assigning 256 or -1 raises OverflowException.
    ''' </summary>
    Private Usa_Controle_Conta_Corrente As Byte

    ''' <summary>
    ''' With no initializer, this starts at 0 and the String fields below start as Nothing.
    ''' </summary>
    Private Nr_Regime_Apuracao_Custo As Integer

    Private Cod_Conta_CTB_Juros_REC As String

    Private Cod_Historico_CTB_Juros_REC As String

    Private X_Lancar_Tarfica_Desconto As Boolean = True

    Private Ds_Configuracao_Financeira As New DataSet

    ''' <summary>
    ''' These service and repository fields are Nothing until assigned.
    ''' </summary>
    Private _buscaFilialServico As BuscaFilialServico
    Private _repositorioFinanceiro As FinanceiroRepositorio
    Private _contabilidadeRepositorio As ContabilidadeRepositorio

    ''' <summary>
    ''' Linha_Atual starts at 0.
    ''' </summary>
    Private Linha_Atual As Integer
    Private Cod_Banco_Arquivo As String

    ''' <summary>
    ''' Field initializers run before this body, so the bank and data objects exist before
    ''' InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the container throws; with
        ' disposing False, only the base call runs.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
