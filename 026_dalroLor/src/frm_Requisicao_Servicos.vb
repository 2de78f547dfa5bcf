' Declares the controls and per-instance state of a Windows Forms screen for service requisitions,
' and handles its construction and disposal. The controls include a toolbar of actions, header
' fields, an item-entry area, a detail grid, a totals group with tax figures and status strips.
' Alongside them sit three ADODB recordsets, decimal-place counts, row-position integers, two
' flags and two string arrays. New builds the control tree through InitializeComponent. Dispose
' releases the designer's component container before the base form's cleanup.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Resources
Imports ADODB
Imports Mivorio.Empresarial.Entities.Entidades.Estoque.Comercial
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.UI.Orientacao_Tela
Imports Mivorio.Empresarial.UI.View.Estoque.Comercial

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Requisicao_Servicos
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The toolbar buttons are declared WithEvents, so Handles clauses can attach to their Click
    ''' events; separators only group them visually.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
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
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lbl_Cliente As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ed_Fornecedor As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ed_DtEmissao As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ed_Item As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_NrQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Servico As System.Windows.Forms.Label
    Friend WithEvents btn_Produto As System.Windows.Forms.Button
    Friend WithEvents txt_Servico As System.Windows.Forms.TextBox
    Friend WithEvents ed_VlTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_VlUnitario As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The totals group holds read-only style summary boxes for quantity, service value, ISS base,
    ''' ISS, ISS withheld, IRRF and INSS, separate from the per-item value boxes above.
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
    Friend WithEvents ed_Requisicao As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents ed_Usuario As System.Windows.Forms.TextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Status As ToolStripStatusLabel
    Friend WithEvents Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    ''' <summary>
    ''' The grid's six text columns are declared as fields so code can address them by name, such as
    ''' CD_ITEM or VL_TOTAL, rather than by index.
    ''' </summary>
    Friend WithEvents dgv_Detalhamento As DataGridView
    Friend WithEvents lbl_Unidade As Label
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_SERVICO As DataGridViewTextBoxColumn
    Friend WithEvents DS_SERVICO As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents lkb_Servico As LinkLabel
    ''' <summary>
    ''' This second status strip shows creation and last-update dates and users, each as a label and
    ''' value pair of ToolStripStatusLabel items.
    ''' </summary>
    Friend WithEvents stb_Usuarios As StatusStrip
    Friend WithEvents ed_DtCadastro As ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As ToolStripStatusLabel
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
    Friend WithEvents txt_Hora_Inicio As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents txt_HrFim As TextBox
    Friend WithEvents Label38 As Label
    Friend WithEvents lkb_Tecnico As LinkLabel
    Friend WithEvents lbl_Tecnico As Label
    Friend WithEvents btn_Tecnico As Button
    Friend WithEvents txt_Tecnico As TextBox
    Friend WithEvents txt_OBS As TextBox
    Friend WithEvents Label24 As Label
    ''' <summary>
    ''' Delete is a drop-down rather than a plain button, offering removal of a single item or of
    ''' several items as separate menu entries.
    ''' </summary>
    Friend WithEvents btn_Excluir As ToolStripDropDownButton
    Friend WithEvents btn_Excluir_Item As ToolStripMenuItem
    Friend WithEvents btn_Excluir_Multiplos As ToolStripMenuItem

    ''' <summary>
    ''' Each recordset is created by a field initializer, which runs before the constructor body, so
    ''' the objects exist before InitializeComponent; none is opened or bound to a connection here.
    ''' </summary>
    Dim TbRequisicaoServicos As Recordset = New Recordset
    Dim TbRequisicao_Total As Recordset = New Recordset
    Dim TbPermissoes As Recordset = New Recordset
    ''' <summary>
    ''' Both decimal-place counts start at 0 until assigned, so any formatting based on them would
    ''' show whole numbers until then.
    ''' </summary>
    Dim Numero_Casas_Decimais_Quantidade As Integer
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    ''' <summary>
    ''' Linha_Atual and iTopRow are plain integers starting at 0, meant to hold a grid row position
    ''' and a top visible row.
    ''' </summary>
    Dim Linha_Atual As Integer
    Dim iTopRow As Integer
    ''' <summary>
    ''' X_Calculou_Horas starts False and X_Altera_Requisicao_Parcial starts True, so any code
    ''' reading them before assignment sees these defaults.
    ''' </summary>
    Dim X_Calculou_Horas As Boolean = False
    Dim X_Altera_Requisicao_Parcial As Boolean = True
    ''' <summary>
    ''' Declared with upper bound 0, each array starts with exactly one element, index 0, holding
    ''' Nothing; storing more needs ReDim or a new array.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' InitializeComponent must run first so every control field above is created and wired before
    ''' any other code touches it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees MyBase.Dispose runs even if disposing the component container
        ' throws.
        Try
            ' Managed components are released only when disposing is True, the explicit Dispose
            ' path; the check for Nothing covers forms whose designer created no container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base form then releases its own handle and child controls, with the same
            ' disposing flag passed through.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
