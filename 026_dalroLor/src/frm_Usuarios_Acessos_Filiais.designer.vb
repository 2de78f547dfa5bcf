Partial Class frm_Usuarios_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private Ds_Faturamento As DataSet = New DataSet 'Faturamento
    Private Ds_Financeiro As DataSet = New DataSet 'Financeiro
    Private Ds_Estoque As DataSet = New DataSet 'Estoque
    Private Ds_Compras As DataSet = New DataSet 'Compras
    Private Ds_Gerenciador As DataSet = New DataSet 'Gerenciador
    Private Ds_Contabilidade As DataSet = New DataSet 'Contabilidade
    Private Ds_NFE As DataSet = New DataSet 'NFE
    Private Ds_Administracao As DataSet = New DataSet 'Administração
    Private Ds_Exportacao As DataSet = New DataSet 'Exportação
    Private Ds_CTE As DataSet = New DataSet 'CTE
    Private Ds_Empresas As DataSet = New DataSet 'Empresas
    Private Ds_Filiais As DataSet = New DataSet 'Filiais
    Private Ds_Agricola As DataSet = New DataSet 'Agricola
    Private Ds_Ajuda As DataSet = New DataSet 'Ajuda

    Private Bs_Faturamento As BindingSource = New BindingSource 'Faturamento
    Private Bs_Financeiro As BindingSource = New BindingSource 'Financeiro
    Private Bs_Estoque As BindingSource = New BindingSource 'Estoque
    Private Bs_Compras As BindingSource = New BindingSource 'Compras
    Private Bs_Gerenciador As BindingSource = New BindingSource 'Gerenciador
    Private Bs_Contabilidade As BindingSource = New BindingSource 'Contabilidade
    Private Bs_NFE As BindingSource = New BindingSource 'NFE
    Private Bs_Administracao As BindingSource = New BindingSource 'Administração
    Private Bs_Exportacao As BindingSource = New BindingSource 'Exportação
    Private Bs_CTE As BindingSource = New BindingSource 'CTE
    Private Bs_Empresas As BindingSource = New BindingSource 'Empresas
    Private Bs_Filiais As BindingSource = New BindingSource 'Filiais
    Private Bs_Agricola As BindingSource = New BindingSource 'Agricola
    Private Bs_Ajuda As BindingSource = New BindingSource 'Ajuda

End Class
