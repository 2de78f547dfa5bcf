' Declares the form's controls, grid columns and per-instance state, and wires construction and
' disposal for a Windows Forms form. Construction runs InitializeComponent first. Disposal
' releases the component container before the base form cleans up.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Empresa_Configuracao_Imposto_Retido_CP
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base class dispose its own resources even if disposing the
        ' container throws.
        Try
            ' The container is released only on an explicit Dispose call, not during finalization,
            ' and is skipped when it was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txt_Conta_CTB As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents cmb_Tipo_Imposto As ComboBox
    Friend WithEvents txt_NrDia_Vencimento As TextBox
    Friend WithEvents Label54 As Label
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents DS_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents CD_CARTEIRA As DataGridViewTextBoxColumn
    Friend WithEvents DS_CARTEIRA As DataGridViewTextBoxColumn
    Friend WithEvents CD_FORMA_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMA_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_CONTA_CONTABIL_BAIXA As DataGridViewTextBoxColumn
    Friend WithEvents DS_CONTA_CONTABIL_BAIXA As DataGridViewTextBoxColumn
    Friend WithEvents NR_DIA_VENCIMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_TIPO_IMPOSTO_RETIDO As DataGridViewTextBoxColumn
    Friend WithEvents Label4 As Label
    Friend WithEvents txt_Variacao_Imposto As TextBox
    Friend WithEvents btn_Variacao_Imposto As Button
    Friend WithEvents txt_Codigo_Imposto As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cmbTipoData As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents cmbCalculoVencimento As ComboBox

    ''' <summary>
    ''' Both recordsets are created as each form instance is constructed, so every open form has its
    ''' own.
    ''' </summary>
    Private TbFluxograma As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset

    Private Linha_Atual As Integer
    ''' <summary>
    ''' VB bounds are inclusive, so each array starts with exactly one element at index 0 and must
    ''' be resized to hold more values.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Starts as False for every new form instance.
    ''' </summary>
    Private validarFiliaisCarteiraPagamento As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
