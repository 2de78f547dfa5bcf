' Declares part of a Windows Forms window: the grid columns and controls whose events it can
' handle, the query state it keeps between calls (a recordset, a dataset with a binding source and
' an OleDb adapter), and three Boolean options. The constructor only runs the designer's
' InitializeComponent, and Dispose releases the designer's component container before the base
' form cleans up.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Design.ViewModels.ComissaoMan
Imports Mivorio.Empresarial.UI.Helpers
Imports Mivorio.Empresarial.Utilitarios
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Tab

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Comissao_Manutencao
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in any part of this partial class attach to these columns'
    ''' and controls' events.
    ''' </summary>
    Friend WithEvents X_ATUALIZAR As DataGridViewCheckBoxColumn
    Friend WithEvents DS_ORIGEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_VENDEDOR As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents PR_COMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents VL_COMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents CD_ID_ORIGEM As DataGridViewTextBoxColumn
    Friend WithEvents PR_COMISSAO_ANTERIOR As DataGridViewTextBoxColumn
    Friend WithEvents VL_COMISSAO_ANTERIOR As DataGridViewTextBoxColumn
    Friend WithEvents CD_VENDEDOR_ANTERIOR As DataGridViewTextBoxColumn
    Friend WithEvents lbl_Servico As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents btn_Servico As Button
    Friend WithEvents txt_Servico As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Created together with the form rather than on demand, so it is not Nothing when first used.
    ''' </summary>
    Dim TbPermissoes As ADODB.Recordset = New ADODB.Recordset

    Dim Ds_Pesquisa As New DataSet
    Dim Bs_Pesquisa As New BindingSource
    ''' <summary>
    ''' Declared without New, so it stays Nothing until something assigns an adapter.
    ''' </summary>
    Dim Dt_Adapter As OleDb.OleDbDataAdapter

    Dim btn_sender = New Object
    Dim Tipo_Dados As String

    ''' <summary>
    ''' All three options start False and nothing in this part changes them.
    ''' </summary>
    Dim X_Atualizar_Valor_Tabela_Preco As Boolean = False
    Dim X_Informar_Motivo_Alteracao_Preco_Venda As Boolean = False
    Dim X_Motivo_Todos As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The disposing check keeps managed parts from being touched during finalization, and
            ' the Nothing check covers a form with no container-owned parts.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is still disposed if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
