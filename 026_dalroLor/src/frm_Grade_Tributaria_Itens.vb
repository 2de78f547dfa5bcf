' Declares the controls of a Windows Forms form: labels, text boxes for PIS, COFINS and
' complementary ICMS rates, and a detail grid whose columns hold codes, descriptions, rates,
' margins and a price value. Alongside them it keeps form-level ADODB recordsets, a current-row
' index, a top-row index and two string arrays, and it releases the component container when the
' form is disposed.
Imports ADODB

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Grade_Tributaria_Itens
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label16 As Label
    Friend WithEvents txt_Aliquota_PIS As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents txt_Aliquota_COFINS As TextBox
    Friend WithEvents dgv_Detalhamento As DataGridView
    Friend WithEvents Label17 As Label
    Friend WithEvents txtIcmsComplementar As TextBox
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    Friend WithEvents DS_UF As DataGridViewTextBoxColumn
    Friend WithEvents CD_FILIAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_CME_SAIDA As DataGridViewTextBoxColumn
    Friend WithEvents DS_CME_SAIDA As DataGridViewTextBoxColumn
    Friend WithEvents CD_CME_ENTRADA As DataGridViewTextBoxColumn
    Friend WithEvents DS_CME_ENTRADA As DataGridViewTextBoxColumn
    Friend WithEvents CD_CLASSIFICACAO As DataGridViewTextBoxColumn
    Friend WithEvents DS_CLASSIFICACAO As DataGridViewTextBoxColumn
    Friend WithEvents AL_ICMS As DataGridViewTextBoxColumn
    Friend WithEvents AL_COFINS As DataGridViewTextBoxColumn
    Friend WithEvents AL_PIS As DataGridViewTextBoxColumn
    Friend WithEvents AL_ICMS_SUBST As DataGridViewTextBoxColumn
    Friend WithEvents NR_PERCENTUAL_RED_ICMS As DataGridViewTextBoxColumn
    Friend WithEvents NR_MARGEM_SITUACAO_TRIBUTARIA As DataGridViewTextBoxColumn
    Friend WithEvents AL_ICMS_MARGEM_LUCRO As DataGridViewTextBoxColumn
    Friend WithEvents NR_MARGEM_LUCRO As DataGridViewTextBoxColumn
    Friend WithEvents VL_PAUTA As DataGridViewTextBoxColumn
    Friend WithEvents NR_PERCENTUAL_ICMS_COMPLEMENTAR As DataGridViewTextBoxColumn

    ''' <summary>
    ''' The three recordsets are created together with the form; Dispose below does not close them.
    ''' </summary>
    Dim TbValorPautaItens As New ADODB.Recordset
    Dim TbValorPauta_Total As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset
    Dim Linha_Atual As Integer
    Dim iTopRow As Integer
    ''' <summary>
    ''' VB array bounds are upper bounds, so each array starts with one element at index 0 and needs
    ''' ReDim to hold more.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the components throws.
        Try
            ' When disposing is False, managed objects are skipped, and components is checked
            ' because it may be Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
