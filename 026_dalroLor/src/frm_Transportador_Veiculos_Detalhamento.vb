' Partial form, paired with its designer-built layout, for detailing a carrier's vehicles. It
' holds text boxes for mileage, serial number, model and manufacture years and RENAVAM, plus
' entity and CNPJ fields. A grid with code, description and plate columns and status strips for
' registration and update user and date complete the layout. ADODB recordsets and two string
' arrays sit alongside the controls as state shared by the form's code.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Transportador_Veiculos_Detalhamento
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block runs MyBase.Dispose even if disposing the component container throws,
        ' so the form's own handle and child controls are still released.
        Try
            ' The container is disposed only on an explicit Dispose call, not from finalization,
            ' and only when it exists, since it stays Nothing if no components were ever added.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_Quilometragem As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txt_NrSerie As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txt_Ano_Modelo As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_Ano_Fabricacao As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_RENAVAM As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents ed_NrCNPJ As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl_Entidade As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ed_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents dgv_Detalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents CD_VEICULO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_VEICULO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_PLACA As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Both recordsets are created as the form is constructed but start unopened, so they hold no
    ''' rows until the form's code opens them.
    ''' </summary>
    Dim TbVeiculos As New ADODB.Recordset      'Contem a tabela TRANSPORTADOR_VEICULOS
    Dim TbPermissoes As New ADODB.Recordset    'Contem a tabela PERMISSOES
    ''' <summary>
    ''' As an Integer it starts at 0, the grid's first row index, until set otherwise.
    ''' </summary>
    Dim Linha_Atual As Integer                 'Para controlar a linha do Grid aberta para Edição

    ''' <summary>
    ''' Both arrays are declared with upper bound 0, so each starts with exactly one element at
    ''' index 0.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String      'Vetor para alimentar o vetor de LOG
    Dim Vetor_Dados_Anterior(0) As String   'Vetor para alimentar o log
End Class
