' Declares the controls of a Windows Forms screen and the private state its code works with, as a
' partial Form class marked as designer-generated. The toolbar buttons, text boxes, labels, link
' labels, combo box and grid column objects are held in Friend WithEvents fields. Alongside them
' are private fields for a row index, two Long codes, a string, an integer, a Decimal total,
' Boolean flags, and references to repository, database-context and service types. No field is
' initialised here, so every value starts at its type's default until code assigns it.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Custos_Desdobramentos
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means that assigning a new instance to one of these fields detaches any handlers
    ''' declared with Handles from the old control and attaches them to the new one; setting a field
    ''' to Nothing leaves those handlers unattached.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lbl_Entidade As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ed_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ed_DtEmissao As System.Windows.Forms.TextBox
    Friend WithEvents ed_Item As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_NrPercentual As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Centro_Custo As System.Windows.Forms.Label
    Friend WithEvents btn_Centro_Custo As System.Windows.Forms.Button
    Friend WithEvents txt_Centro_Custo As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_VlCusto As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVl_Desdobrado As System.Windows.Forms.TextBox
    Friend WithEvents ed_Lancamento As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents ed_Usuario As System.Windows.Forms.TextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' This item's type comes from the MRG.Controls.UI library rather than System.Windows.Forms, so
    ''' the form needs a reference to that assembly.
    ''' </summary>
    Friend WithEvents Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    Friend WithEvents txt_DtCompetencia As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_DtLancamento As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    ''' <summary>
    ''' A ToolStripDropDownButton shows only the items in its DropDownItems collection; the menu
    ''' item fields that follow appear under it only if they are added to that collection.
    ''' </summary>
    Friend WithEvents btn_Pesquisa_Lancamentos As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Pesq_NotasDeEntrada As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Pesq_NotasDeVenda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Pesq_ContasPagar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_GerarDesdobramentoOrigem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Desmarcar_Todos As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir_Multiplo As System.Windows.Forms.ToolStripButton
    Friend WithEvents lkb_Centro_Custo As System.Windows.Forms.LinkLabel
    Friend WithEvents labelContaGerencial As System.Windows.Forms.LinkLabel
    Friend WithEvents txt_Colaborador As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Colaborador As System.Windows.Forms.Label
    Friend WithEvents btnColaborador As System.Windows.Forms.Button
    Friend WithEvents lkbColaborador As System.Windows.Forms.LinkLabel
    Friend WithEvents btn_PesqArquivo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lkbFilial As System.Windows.Forms.LinkLabel
    Friend WithEvents txt_Filial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents pnlOperacao As System.Windows.Forms.Panel
    Friend WithEvents lab_Operacao As System.Windows.Forms.Label
    Friend WithEvents cmb_Operacao As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' These column types are written without the System.Windows.Forms qualifier used above, so
    ''' they resolve only through an import of that namespace in scope for this file or project.
    ''' </summary>
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_CENTRO_CUSTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_CENTRO_CUSTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents CD_CONTA_GERENCIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_CONTA_GERENCIAL As DataGridViewTextBoxColumn
    Friend WithEvents DT_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DT_COMPETENCIA As DataGridViewTextBoxColumn
    Friend WithEvents NR_PERCENTUAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_CUSTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    Friend WithEvents GerarDesdobramentoConformeOrigemSubGrupoToolStripMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' A public field that any code holding the form can read or overwrite; it starts as Nothing,
    ''' so readers must allow for a null string until it is set.
    ''' </summary>
    Public CodigoContaGerencial As String


    ''' <summary>
    ''' Starts at 0, which is also a valid row index, so 0 alone cannot show that no row has been
    ''' chosen.
    ''' </summary>
    Private Linha_Atual As Integer
    ''' <summary>
    ''' This Long code and the one below both start at 0 until they are assigned.
    ''' </summary>
    Private Cd_Origem As Long
    Private Cd_Lancamento As Long
    ''' <summary>
    ''' Starts as Nothing; Visual Basic's = operator treats Nothing as equal to an empty string, so
    ''' a comparison with an empty string is True before any value is set.
    ''' </summary>
    Private frm_Chamou_Custo As String
    Private Nr_Regime_Apuracao_Custo As Integer

    ''' <summary>
    ''' Decimal keeps base-10 precision: adding 0.1 ten times gives exactly 1.0, which a Double does
    ''' not guarantee, so sums of amounts compare exactly.
    ''' </summary>
    Private totalCalculado As Decimal

    ''' <summary>
    ''' Starts False, like the other Boolean flags in this class, until code sets it.
    ''' </summary>
    Private DistribuirCentroCustoPlanoContasGerencial As Boolean

    ''' <summary>
    ''' Starts as Nothing until assigned.
    ''' </summary>
    Private CodigoFilial As String

    Private ContaGerencialObrigatoria As Boolean

    ''' <summary>
    ''' These repository, context and service references start as Nothing, so calling a member
    ''' through one before it is assigned throws a NullReferenceException.
    ''' </summary>
    Private _notaVendaRepositorio As Mivorio.Empresarial.Repositorio.Faturamentos.NotaVenda.NotaVendaRepositorio
    Private _repositorioFinanceiro As Mivorio.Empresarial.Repositorio.Financeiro.FinanceiroRepositorio
    Private _faturamentoRepositorio As Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoRepositorio

    ''' <summary>
    ''' Typed as the base context class, so only members of that base type can be reached through
    ''' this field without a cast.
    ''' </summary>
    Private _contextoIoc As Mivorio.Empresarial.BD.BancoContextoBase

    Private _custosDesdobradosServico As Mivorio.Empresarial.Negocios.Contabilidade.OrcadoRealizado.BuscarCustoDesdobradoServico

    ''' <summary>
    ''' These are two independent flags, so any of the four on/off combinations can occur.
    ''' </summary>
    Private _buscaDesdobramentoOrigem As Boolean
    Private _gravaDesdobramentoOrigem As Boolean

    Private _entidadeServico As Mivorio.Empresarial.Negocios.Cadastros.BuscaEntidadeServico

    Private _buscarComprasServico As Mivorio.Empresarial.Repositorio.Compras.BuscarComprasServico

End Class
