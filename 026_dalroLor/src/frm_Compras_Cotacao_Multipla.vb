' Holds the controls and state of a form that shows materials in a grid and lets the user pick a
' supplier, a request and an NCM code. Two DataSet, BindingSource and OleDb adapter sets keep
' their results apart: one for general searches and one for suppliers. Each set can be bound and
' refilled without touching the other. Mail host, port, SSL flag, password, sender and recipient
' fields, together with an email service reference, hold what is needed to send messages.
Imports System.Data
Imports System.Data.OleDB
Imports System.Data.SqlClient
Imports System.Windows.Forms.DataVisualization.Charting
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial.Negocios.Interfaces
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Repositorio.DapperRepositorio
Imports Mivorio.Empresarial.Repositorio.Interfaces

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Compras_Cotacao_Multipla
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Text columns for the material grid, ending with a checkbox column that can be ticked row by
    ''' row.
    ''' </summary>
    Friend WithEvents CD_MATERIAL_FORNECEDOR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_MINIMO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_MAXIMO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_DISPONIVEL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_ATUALIZAR As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents gb_Gerar_Cotação_Fornecedor As System.Windows.Forms.GroupBox
    Friend WithEvents txt_Fornecedor As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lbl_Fornecedor As System.Windows.Forms.Label
    Friend WithEvents btn_Fornecedor As System.Windows.Forms.Button
    Friend WithEvents txt_Solicitacao As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Solicitacao As System.Windows.Forms.Label
    Friend WithEvents btn_Solicitacao As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txt_NCM As System.Windows.Forms.TextBox
    Friend WithEvents btn_NCM As System.Windows.Forms.Button
    Friend WithEvents lbl_NCM As System.Windows.Forms.Label

    ''' <summary>
    ''' Created together with the form, so it is never Nothing when first read.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    Private Ds_Pesquisa As New DataSet
    Private Bs_Pesquisa As New BindingSource
    ''' <summary>
    ''' Stays Nothing until assigned, unlike the data set and binding source beside it, which are
    ''' created with the form.
    ''' </summary>
    Private Dt_Adapter As OleDbDataAdapter
    Private Ds_Pesquisa_Fornecedor As New DataSet
    Private Bs_Pesquisa_Fornecedor As New BindingSource
    Private Dt_Adapter_Fornecedor As OleDbDataAdapter
    ''' <summary>
    ''' Defaults to False until code sets it.
    ''' </summary>
    Private X_Gravar_Enviar_Email As Boolean = False
    Private Cd_NCM As String
    Private Ds_Remetente As String
    Private Ds_Email_Destinatario As String
    Private Ds_Destinatario As String
    Private Cod_Fornecedor As String
    Private Ds_Smtp As String
    Private Ds_Senha As String
    ''' <summary>
    ''' Nr_Porta starts at 0 and X_SSL at False until assigned.
    ''' </summary>
    Private Nr_Porta As Integer
    Private X_SSL As Boolean
    Private _envioEmailServico As IEnvioEmailServico

    ''' <summary>
    ''' InitializeComponent runs first, so the controls exist before any later code uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if releasing the components
        ' throws.
        Try
            ' components is Nothing when the designer added none, and disposing is False on
            ' finalizer calls, where managed objects must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
