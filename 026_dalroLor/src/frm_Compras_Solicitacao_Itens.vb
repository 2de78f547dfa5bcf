' A Windows Forms window that declares its controls (text boxes, labels, link labels, buttons,
' toolbar delete menu items and grid columns) along with its working state: ADODB recordsets,
' row-position integers, a flag, tax-rate fields and two string arrays. The constructor builds the
' controls, and Dispose releases the component container before the base form cleans up.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Compras_Solicitacao_Itens
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers attach to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents txt_DtEnvio As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_IDENTIFICACAO As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_VENDIDA As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ENVIADA As DataGridViewTextBoxColumn
    Friend WithEvents DT_ENVIO As DataGridViewTextBoxColumn
    Friend WithEvents Label24 As Label
    Friend WithEvents txt_OBS As TextBox
    Friend WithEvents txt_Centro_Custo As TextBox
    Friend WithEvents lbl_Centro_Custo As Label
    Friend WithEvents lkb_Centro_Custo As LinkLabel
    Friend WithEvents btn_Centro_Custo As Button
    Friend WithEvents txt_Conta_Gerencial As TextBox
    Friend WithEvents btn_Conta_Gerencial As Button
    Friend WithEvents lbl_Conta_Gerencial As Label
    Friend WithEvents lkb_Conta_Gerencial As LinkLabel
    Friend WithEvents btn_Excluir As ToolStripDropDownButton
    Friend WithEvents btn_Excluir_Item As ToolStripMenuItem
    Friend WithEvents btn_Excluir_Multiplos As ToolStripMenuItem
    Friend WithEvents txt_Ordem_Servico As TextBox
    Friend WithEvents lbl_Ordem_Servico As Label
    Friend WithEvents btn_Ordem_Servico As Button
    Friend WithEvents Label42 As Label

#Region "Variaveis Start"
    ''' <summary>
    ''' Created by New when the field initializers run, so these recordset objects exist before the
    ''' constructor body runs.
    ''' </summary>
    Dim TbSolicitacaoItens As New ADODB.Recordset
    Dim TbSolicitacao_Total As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset
    Dim Linha_Atual As Integer
    Dim iTopRow As Integer
    Dim X_Unidade_Inteira As Boolean
    Private aliquotaIcms As Decimal
    Private percentualPis As String
    Private percentualCofins As String
    ''' <summary>
    ''' Upper bound 0, so each array starts with one element holding Nothing.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String
    Dim materialRepositorio As Mivorio.Empresarial.Repositorio.Materiais.MaterialRepositorio
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' A False disposing skips managed cleanup, and the Nothing check covers forms whose
            ' container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is still disposed if releasing the container
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
