' Declares the fields of a Windows Forms window for grouping invoice titles. These include text
' boxes for an interest base date, a monthly interest rate and tolerance days, grid columns for
' selecting and describing titles, and form-level state. Ds_Titulos and Bs_Titulos are created
' here, ready to be filled and bound, while Dt_Adapter is only declared. The flag and default-rate
' fields hold their initial values until other code assigns them. The constructor builds the
' controls first, and Dispose releases the component container before the base form.
Imports System.Data.OleDb

Imports ADODB
Imports DataTable = System.Data.DataTable

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Financeiro_Agrupamento_Fatura
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txt_DtBase_Juros As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_PrJuros_Mensal As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrDias_Tolerancia As System.Windows.Forms.TextBox
    ''' <summary>
    ''' X_AGRUPAR is the only check-box column among the grid columns declared here; every other one
    ''' is a text column.
    ''' </summary>
    Friend WithEvents X_AGRUPAR As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CD_ORIGEM_DADOS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_LANCAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CEDENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_PARCELA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CARTEIRA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_VENCIMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ATRASO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_SACADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_SACADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_VENDEDOR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_VENDEDOR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_FORMA_PAGAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMA_PAGAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CONVENIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CONVENIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_NOSSO_NUMERO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_SALDO_CALCULADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_JUROS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_MULTA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_SALDO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_VENDEDOR_SACADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_MELHOR_DIA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_MELHOR_DIA_FORMA_PAGAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_NUMERO_NFSE As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' A new ADODB Recordset starts closed, so TbPermissoes must be opened before its fields can be
    ''' read.
    ''' </summary>
    Dim TbPermissoes As ADODB.Recordset = New ADODB.Recordset

    Dim Ds_Titulos As System.Data.DataSet = New System.Data.DataSet

    Dim Bs_Titulos As System.Windows.Forms.BindingSource = New System.Windows.Forms.BindingSource

    ''' <summary>
    ''' Unlike the dataset and binding source, Dt_Adapter has no initializer and stays Nothing until
    ''' assigned, so any use before then raises a NullReferenceException.
    ''' </summary>
    Dim Dt_Adapter As System.Data.OleDb.OleDbDataAdapter

    Dim Linha_Atual As Integer

    Dim X_Bloquear_Nosso_Numero As Boolean = False

    ''' <summary>
    ''' The Integer literal 0 is converted implicitly to the String "0"; Pr_Multa_Padrao below gets
    ''' the same treatment.
    ''' </summary>
    Dim Pr_Juro_Padrao As String = 0

    Dim Pr_Multa_Padrao As String = 0

    Dim X_Controlar_Vendedor As Boolean = False

    Dim X_Altera_Opcoes As Boolean = True

    Dim X_Permite_Agrupar_Fatura_Ja_Agrupada As Boolean = False

    Dim X_Utiliza_FrPagto As Boolean = True

    Dim Nr_Metodo_Agrupamento As Long = 0

    Dim X_Permite_Agrupar_Meses_Diferentes As Boolean = True

    Dim X_Permite_Agrupar_Meses_Emissao_Diferentes As Boolean = True

    Dim X_Validar_Melhor_Forma_Pagamento As Boolean = False

    Dim X_Numero_NFSe_Agrupamento_Fatura As Boolean = False

    Dim X_Permitir_Agrupar_Fatura_Vencida As Boolean = True

    Dim validarFiliaisCarteiraPagamento As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base form still releases its own resources even if
        ' disposing the components throws.
        Try
            ' components remains Nothing when no container-owned components were created, so it is
            ' checked first, and only an explicit Dispose call (disposing True) touches it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
