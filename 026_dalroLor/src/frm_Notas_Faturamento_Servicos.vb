' Declares the controls and per-instance state of a Windows Forms form, marked as
' designer-generated. Every control field is Friend WithEvents, so any code in the assembly can
' reach it, and handlers can bind to its events through Handles clauses. Assigning a new instance
' to such a field moves those handlers to the new object. The plain fields at the end hold
' settings, flags and references to repository, business-service and database-context objects. All
' of them keep their type defaults until something assigns them.
Imports System.Windows
Imports ADODB
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Utilitarios

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Notas_Faturamento_Servicos
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The toolbar and its buttons, with ToolStripSeparator fields between them. Their order on
    ''' screen depends on how they are added to the strip's Items collection, not on the order of
    ''' these declarations.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' The group box, the labels and the entry text boxes are separate fields. A control only shows
    ''' inside the group once it is added to that group's Controls collection.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ed_Documento As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cliente As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ed_Cliente As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ed_Item As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_NrQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_CME As System.Windows.Forms.Label
    Friend WithEvents btn_CME As System.Windows.Forms.Button
    Friend WithEvents txt_CME As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Servico As System.Windows.Forms.Label
    Friend WithEvents btn_Produto As System.Windows.Forms.Button
    Friend WithEvents txt_Servico As System.Windows.Forms.TextBox
    Friend WithEvents ed_VlTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_VlUnitario As System.Windows.Forms.TextBox
    ''' <summary>
    ''' These text boxes pair with labels for per-tax totals. As TextBox controls they hold text, so
    ''' any numeric total must be parsed from and formatted into their Text property.
    ''' </summary>
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVlBase_ISS As System.Windows.Forms.TextBox
    Friend WithEvents ed_TotalQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVl_Servicos As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVl_IRRF As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVl_INSS As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVl_ISS As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVl_ISSRetido As System.Windows.Forms.TextBox
    Friend WithEvents ed_Lancamento As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    ''' <summary>
    ''' The status strip hosts a status label, a separator and the Loading item. The
    ''' ToolStripStatusLabel is the part whose Text can be changed to show messages.
    ''' </summary>
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' This type comes from an external control library rather than System.Windows.Forms, so the
    ''' project needs a reference to that library to build.
    ''' </summary>
    Friend WithEvents Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    Friend WithEvents lbl_Vendedor As System.Windows.Forms.Label
    ''' <summary>
    ''' From here on the control types are written unqualified. This file imports System.Windows but
    ''' not System.Windows.Forms, so these names must resolve through a project-level import.
    ''' </summary>
    Friend WithEvents txtOutrasRetencoes As TextBox
    Friend WithEvents lbOutrasRetencoes As Label
    Friend WithEvents btnCustos As ToolStripButton
    Friend WithEvents Label17 As Label
    Friend WithEvents txtValorMateriais As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtValorAssistenciaMedica As TextBox
    Friend WithEvents ComissaoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label38 As Label
    Friend WithEvents ed_ValorImpostoSeletivo As TextBox
    Friend WithEvents Label39 As Label
    Friend WithEvents ed_ValorBaseImpostoSeletivo As TextBox
    Friend WithEvents Label40 As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents Label42 As Label
    Friend WithEvents ed_ValorCbs As TextBox
    Friend WithEvents ed_ValorIbsEstadual As TextBox
    Friend WithEvents ed_ValorIbsMunicipal As TextBox
    Friend WithEvents ed_ValorBaseIbsCbs As TextBox
    Friend WithEvents Label43 As Label
    ''' <summary>
    ''' The grid columns are kept as fields so code can refer to a column by object rather than by
    ''' index or name string. A column only appears in a grid once it is added to that grid's
    ''' Columns collection.
    ''' </summary>
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_SERVICO As DataGridViewTextBoxColumn
    Friend WithEvents DS_SERVICO As DataGridViewTextBoxColumn
    Friend WithEvents CD_CME As DataGridViewTextBoxColumn
    Friend WithEvents DS_CME As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_BASE_IMPOSTO_SELETIVO As DataGridViewTextBoxColumn
    Friend WithEvents VL_IMPOSTO_SELETIVO As DataGridViewTextBoxColumn
    Friend WithEvents AL_IMPOSTO_SELETIVO As DataGridViewTextBoxColumn
    Friend WithEvents VL_BASE_CBS As DataGridViewTextBoxColumn
    Friend WithEvents VL_CBS As DataGridViewTextBoxColumn
    Friend WithEvents AL_CBS As DataGridViewTextBoxColumn
    Friend WithEvents AL_REDUCAO_CBS As DataGridViewTextBoxColumn
    Friend WithEvents AL_EFETIVA_CBS As DataGridViewTextBoxColumn
    Friend WithEvents VL_IBS_ESTADUAL As DataGridViewTextBoxColumn
    Friend WithEvents AL_IBS_ESTADUAL As DataGridViewTextBoxColumn
    Friend WithEvents AL_REDUCAO_IBS_ESTADUAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_BASE_IBS_ESTADUAL As DataGridViewTextBoxColumn
    Friend WithEvents AL_EFETIVA_IBS_ESTADUAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_IBS_MUNICIPAL As DataGridViewTextBoxColumn
    Friend WithEvents AL_IBS_MUNICIPAL As DataGridViewTextBoxColumn
    Friend WithEvents AL_REDUCAO_IBS_MUNICIPAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_BASE_IBS_MUNICIPAL As DataGridViewTextBoxColumn
    Friend WithEvents AL_EFETIVA_IBS_MUNICIPAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_CST_IBS_CBS As DataGridViewTextBoxColumn
    Friend WithEvents CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS As DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    ''' <summary>
    ''' The adjustment-type label and combo box are declared after the grid columns. A ComboBox
    ''' reports its choice through SelectedIndex or SelectedItem, which is -1 or Nothing when
    ''' nothing is selected.
    ''' </summary>
    Friend WithEvents lb_TipoAjuste As Label
    Friend WithEvents cmb_TipoAjuste As ComboBox

    ''' <summary>
    ''' Dim at class level declares a Private field. These integers start at 0 until assigned.
    ''' </summary>
    Dim Linha_Atual As Integer
    Dim iTopRow As Integer
    ''' <summary>
    ''' Declared as Byte rather than Boolean, so it holds 0 to 255 and starts at 0. Assigning a
    ''' value outside that range raises an OverflowException.
    ''' </summary>
    Dim Usa_Controle_Natureza_Estoque As Byte
    ''' <summary>
    ''' These are counts of decimal places, both 0 until set. With 0, rounding or formatting to this
    ''' many places drops the fraction, so 2.5 formats as "3" under standard round-half-away
    ''' formatting.
    ''' </summary>
    Dim Numero_Casas_Decimais_Quantidade As Integer
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer

    ''' <summary>
    ''' These Boolean flags start False, so any behaviour gated on them stays off until they are
    ''' explicitly set.
    ''' </summary>
    Dim X_Altera_ICMS As Boolean
    Dim X_Altera_CME As Boolean
    Dim X_Comissao_NF As Boolean
    Dim X_Permite_Alterar_Vendedor As Boolean
    ''' <summary>
    ''' Kept as a String and not a number, so it starts as Nothing. Any arithmetic on it needs a
    ''' conversion, which fails if the text is not numeric.
    ''' </summary>
    Private Vl_Ultima_Cotacao As String
    Private NumeroRegimeApuracaoCusto As Integer
    ''' <summary>
    ''' The enum field starts at the enum's zero value until assigned.
    ''' </summary>
    Private _codigoTipoAjuste As Mivorio.Empresarial.Utilitarios.Enums.Faturamento.ENFSeTipoAjusteBaseCalculo

    ''' <summary>
    ''' Starts as Nothing until assigned.
    ''' </summary>
    Private descricaoNfse As String

    ''' <summary>
    ''' These service and repository references are Nothing until assigned. Calling a member on one
    ''' before that raises a NullReferenceException.
    ''' </summary>
    Private _lancamentoServico As Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico
    Private _faturamentoRepositorio As Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoRepositorio
    Private _faturamentoServicoBusca As Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoServicoBusca
    Private _reformaTributariaServico As Mivorio.Empresarial.Negocios.ReformaTributaria.ReformaTributariaServico
    Private _classificacaoTributariaServico As Mivorio.Empresarial.Negocios.Contabilidade.ClassificacaoTributariaServico
    Private _entidadeServico As Mivorio.Empresarial.Negocios.Cadastros.BuscaEntidadeServico
    ''' <summary>
    ''' The database context is held as one field of the form instance, so every use through this
    ''' field within the form shares the same context object.
    ''' </summary>
    Private _contexto As Mivorio.Empresarial.BD.BancoContexto
End Class
