' Declares, as one part of a partial Windows Forms class, the controls and form-level state for a
' screen holding a parcel number, parcel value, due date, payment intervals and a carteira field,
' with status-bar labels for creation and update data. The constructor builds the controls through
' InitializeComponent, and Dispose frees the designer's component container before the base form's
' cleanup runs.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Notas_Faturamento_Parcelas
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any handler in the class that uses Handles on these fields attach
    ''' automatically once the designer assigns the control; each field stays Nothing until
    ''' InitializeComponent runs.
    ''' </summary>
    Friend WithEvents txt_VlParcela As System.Windows.Forms.TextBox
    Friend WithEvents ed_NrParcela As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btn_Duplicata As System.Windows.Forms.ToolStripButton
    Friend WithEvents ed_VlLancamento As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents dtp_Vencimento As System.Windows.Forms.DateTimePicker
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txt_Intervalos_Pagamento As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Carteira As System.Windows.Forms.Label
    Friend WithEvents btn_Carteira As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_Carteira As System.Windows.Forms.TextBox
    Friend WithEvents btn_Excluir_Multiplo As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Each form instance creates its own three ADODB recordset objects at field initialization;
    ''' nothing here opens them.
    ''' </summary>
    Dim TbNotaFaturamentoParcelas As New ADODB.Recordset                             'Tabela da NOTAS DE FATURAMENTO_PARCELAS
    Dim TbNotaFaturamento_Total As New ADODB.Recordset                               'Tabela das NOTAS DE FATURAMENTO TOTAL
    Dim TbPermissoes As New ADODB.Recordset                                          'Tabela das Permissões de Alterações de Dados
    ''' <summary>
    ''' Starts at 0 until code sets it.
    ''' </summary>
    Dim Linha_Atual As Integer                                                       'Linha do Grid do Detalhamento
    Dim Vl_Parcela_Localizada As String                                              'Valor da Parcela Acertada
    Dim X_Validar_Melhor_Forma_Pagamento As Boolean = False                          'Vai Validar qual é o Melhor Forma de Pagamento

    Dim frm_Detalhamento As String = ""
    Dim Dados_Cabecalho As New Dados_Cabecalho

    ''' <summary>
    ''' Both arrays are Strings declared with upper bound 0, so each holds exactly one slot (index
    ''' 0) that is Nothing at first; holding more values needs ReDim.
    ''' </summary>
    Dim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' InitializeComponent must run before any control field is touched, otherwise those fields are
    ''' still Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components can be Nothing when the designer created no container, so it is checked
            ' first.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally, the base form's Dispose still runs even if components.Dispose
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
