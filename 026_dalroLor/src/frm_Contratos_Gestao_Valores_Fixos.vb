' Partial Windows Forms class for managing a contract's fixed values; the DesignerGenerated
' attribute marks it as designer-maintained. It declares the form's controls, including a grid
' whose columns hold a fixed-value code, adjustment date, service, start and end dates, quantity,
' value and notes. It also declares ADODB recordsets and fields for row position and search state.
' The constructor builds the controls through InitializeComponent, and Dispose releases the
' designer's components before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Contratos_Gestao_Valores_Fixos
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Status-strip labels: the lbl_ fields carry captions and the ed_ fields carry the matching
    ''' values for who registered or last updated the record and when.
    ''' </summary>
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents dgv_Detalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Servico As System.Windows.Forms.Label
    Friend WithEvents btn_Servico As System.Windows.Forms.Button
    Friend WithEvents txt_Servico As System.Windows.Forms.TextBox
    Friend WithEvents btn_Marca_Periodicidade As System.Windows.Forms.Button
    ''' <summary>
    ''' Text-box grid column fields; their names match the data fields they hold.
    ''' </summary>
    Friend WithEvents CD_VALOR_FIXO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_REAJUSTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_INICIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_FIM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_VALOR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Imprimir_Normal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Imprimir_Todos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Imprimir_Selecionados As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Vendedor As System.Windows.Forms.Button
    Friend WithEvents lbl_Vendedor As System.Windows.Forms.Label
    Friend WithEvents txt_Vendedor As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_Codigo_Auxiliar As System.Windows.Forms.TextBox
    Friend WithEvents lkb_Servico As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Vendedor As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Contrato As System.Windows.Forms.LinkLabel
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents DescontoBonificaçãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtValorConvertido As Windows.Forms.TextBox
    Friend WithEvents Label10 As Windows.Forms.Label
    Friend WithEvents Label11 As Windows.Forms.Label
    Friend WithEvents Label12 As Windows.Forms.Label
    Friend WithEvents txtVlTotalServico As Windows.Forms.TextBox

    ''' <summary>
    ''' Each recordset is created by its field initializer, so both exist as soon as the form is
    ''' constructed, before any data is loaded.
    ''' </summary>
    Private TbContratos_Gestao_Valores_Variaveis As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset

    Private Linha_Atual As Integer
    Private frm_Chamou_Local As String

    Private validaDigitacao As Boolean = False

    ''' <summary>
    ''' Declared without As, so the field is typed Object, because type inference does not apply to
    ''' fields; it is filled once per instance when the form is constructed.
    ''' </summary>
    Private numeroCasasDecimais = Funcoes.ObterNumeroCasasDecimaisValorUnitario()
    Private valorSalvo As Decimal = 0

    Private estaPesquisando As Boolean = False

    ''' <summary>
    ''' An upper bound of 0 gives each array exactly one element, index 0, which starts as Nothing.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    Private _contratosServico As Mivorio.Empresarial.Negocios.Faturamento.Contratos.ContratosServico

    ''' <summary>
    ''' Field initializers run before this body, so recordsets and the decimal-places value exist
    ''' before InitializeComponent creates the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the components throws.
        Try
            ' The disposing flag limits this to explicit disposal, and the Nothing check covers a
            ' form whose designer created no container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
