' Holds the designer-side declarations of a Windows Forms form for service notes: toolbar buttons,
' header fields, item entry fields, a detail grid, tax total fields, and status strips showing who
' created and last updated a record. It also holds the form's own state: statuses from the
' Faturamento enums, four ADODB Recordsets, grid position counters, and two one-element string
' arrays. The constructor calls InitializeComponent before anything else, so the controls exist
' before other code touches them. Dispose releases the components container and then the base
' form.
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Outras_Notas_Servicos
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the component container throws,
        ' so the form's own handle and resources are still released.
        Try
            ' When disposing is False, the call comes from finalization and managed objects must
            ' not be touched, so the container is skipped. The container is also skipped when it
            ' is Nothing, which happens if no designer component needed one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers declared with Handles attach to these controls. Friend makes
    ''' each control reachable from other code in the same assembly.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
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
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ed_Especie As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ed_Documento As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Entidade As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ed_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ed_DtEmissao As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ed_Item As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_NrQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_CME As System.Windows.Forms.Label
    Friend WithEvents btn_CME As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_CME As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Servico As System.Windows.Forms.Label
    Friend WithEvents btn_Produto As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_Servico As System.Windows.Forms.TextBox
    Friend WithEvents ed_VlTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_VlUnitario As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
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
    Friend WithEvents ed_Nota As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents ed_Usuario As System.Windows.Forms.TextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Serie As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' This toolbar item comes from the MRG.Controls.UI library, not from Windows Forms, so the
    ''' project needs that library referenced.
    ''' </summary>
    Friend WithEvents Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    Friend WithEvents lbl_Vendedor As System.Windows.Forms.Label
    Friend WithEvents btn_Vendedor As System.Windows.Forms.Button
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txt_Vendedor As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The columns declared just below are plain text-box columns, so each cell holds the value as
    ''' entered and the grid does no type checking of its own.
    ''' </summary>
    Friend WithEvents dgv_Detalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents lbl_Unidade As System.Windows.Forms.Label
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Observation text box, declared outside the item group so it belongs to the note rather than
    ''' to a single line.
    ''' </summary>
    Friend WithEvents txt_OBS As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    ''' <summary>
    ''' Second status strip, separate from StatusStrip1, pairing label items with value items for
    ''' creation and update date and user.
    ''' </summary>
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Registro_Bloqueado_Edicao As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' A new form starts Indefinido, so any logic keyed on the launch status sees no valid state
    ''' until code assigns one.
    ''' </summary>
    Dim _statusLancamento As EStatusLancamento = EStatusLancamento.Indefinido
    ''' <summary>
    ''' A new form starts with its electronic invoice status as NaoEnviada.
    ''' </summary>
    Dim _statusNfe As EStatusNfe = EStatusNfe.NaoEnviada
    ''' <summary>
    ''' Each Recordset is created with New when the form is constructed, so the fields are never
    ''' Nothing. A new ADODB Recordset stays closed until something opens it, so reading fields
    ''' before Open fails.
    ''' </summary>
    Dim TbNotaEmitidaServicos As New Recordset
    Dim TbNotaEmitida_Total As New Recordset
    Dim TbPermissoes As New Recordset
    Dim TbNotaEmitidaCabecalho As New Recordset
    ''' <summary>
    ''' Both counters start at 0. By their names they track the current grid row and the top visible
    ''' row, but only the code that uses them can confirm this.
    ''' </summary>
    Dim Linha_Atual As Integer
    Dim iTopRow As Integer
    ''' <summary>
    ''' A Byte flag that starts at 0, so the feature it governs counts as off until set.
    ''' </summary>
    Dim Usa_Controle_Natureza_Estoque As Byte

    ''' <summary>
    ''' Dim with (0) creates an array with exactly one element, index 0. Storing more values needs
    ''' ReDim first, or an IndexOutOfRangeException follows. The same holds for the array below it.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' InitializeComponent must run before any control field is used, because every WithEvents
    ''' control above is Nothing until it creates the controls and adds them to the form.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
