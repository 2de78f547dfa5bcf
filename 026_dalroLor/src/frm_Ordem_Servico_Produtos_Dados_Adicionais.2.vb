' Declares the form's private data holders and its constructor and disposal; field initializers
' create the recordsets, DataSet and BindingSource before InitializeComponent runs.
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.BD.clsBancoDeDados
Imports System.Windows.Forms
Imports Mivorio.Empresarial.Bibliotecas.clsRotina
Imports Mivorio.Empresarial.Bibliotecas.clsFormatacao
Imports Mivorio.Empresarial.UI.clsGrid
Imports Mivorio.Empresarial.Bibliotecas.clsTrata_Erro
Imports SummaryDataGrid

Partial Public Class frm_Ordem_Servico_Produtos_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    ' *****  VARIÁVEIS PRIVADAS  *****
    Private Tb_DadosAdicionais As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset
    Private Ds_Pesquisa As New DataSet
    Private Bs_Pesquisa As New BindingSource
    ''' <summary>
    ''' Declared with upper bound 0, so each array starts with one element that is Nothing.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit Dispose (disposing True) and
            ' only when the container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call sits in Finally so the form is still disposed if releasing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
