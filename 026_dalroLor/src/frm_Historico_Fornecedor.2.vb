' Holds the form's per-instance state: a permissions recordset, eleven DataSet objects and eleven
' BindingSource objects named after areas such as receivables, payables, transfers, invoices,
' quotes and production orders, plus a search flag. All of these fields are created by
' initializers, which run before the constructor body builds the designer controls.
Imports ADODB
Partial Public Class frm_Historico_Fornecedor
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Private TbPermissoes As New ADODB.Recordset

    '----------------------------------------------------------------
    'CONTAS A RECEBER / CUSTOS
    '----------------------------------------------------------------
    Private Ds_Contas_AReceber As New DataSet
    Private Ds_Contas_APagar As New DataSet
    Private Ds_Transferencias As New DataSet
    Private Ds_NotasFaturamento As New DataSet
    Private Ds_NotasEmitidas As New DataSet
    Private Ds_Orcamentos As New DataSet
    Private Ds_Produtos_Ult_Vendas As New DataSet
    Private Ds_Solicitacao As New DataSet
    Private Ds_Cotacao As New DataSet
    Private Ds_Ordem_Producao As New DataSet
    Private Ds_Adiantamentos As New DataSet

    Private Bs_Contas_AReceber As New BindingSource
    Private Bs_Contas_APagar As New BindingSource
    Private Bs_Transferencias As New BindingSource
    Private Bs_NotasFaturamento As New BindingSource
    Private Bs_NotasEmitidas As New BindingSource
    Private Bs_Orcamentos As New BindingSource
    Private Bs_Produtos_Ult_Vendas As New BindingSource
    Private Bs_Solicitacao As New BindingSource
    Private Bs_Cotacao As New BindingSource
    Private Bs_Ordem_Producao As New BindingSource
    Private Bs_Adiantamentos As New BindingSource
    ''' <summary>
    ''' The flag starts False for each new form instance.
    ''' </summary>
    Private X_Abrir_Pesquisa As Boolean = False

    ''' <summary>
    ''' The designer controls exist only after InitializeComponent has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if releasing the components throws.
        Try
            ' When disposing is False, managed components are left alone, and components can be
            ' Nothing if the designer created none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
