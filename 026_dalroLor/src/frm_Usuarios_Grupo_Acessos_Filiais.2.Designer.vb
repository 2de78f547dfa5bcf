Partial Class frm_Usuarios_Grupo_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    Private Ds_Faturamento As DataSet = New DataSet
    Private Ds_Financeiro As DataSet = New DataSet
    Private Ds_Estoque As DataSet = New DataSet
    Private Ds_Compras As DataSet = New DataSet
    Private Ds_Gerenciador As DataSet = New DataSet
    Private Ds_Contabilidade As DataSet = New DataSet
    Private Ds_NFE As DataSet = New DataSet
    Private Ds_Administracao As DataSet = New DataSet
    Private Ds_Exportacao As DataSet = New DataSet
    Private Ds_CTE As DataSet = New DataSet
    Private Ds_Empresas As DataSet = New DataSet
    Private Ds_Filiais As DataSet = New DataSet
    Private Ds_Agricola As DataSet = New DataSet
    Private Ds_Ajuda As DataSet = New DataSet
    Private Bs_Faturamento As BindingSource = New BindingSource
    Private Bs_Financeiro As BindingSource = New BindingSource
    Private Bs_Estoque As BindingSource = New BindingSource
    Private Bs_Compras As BindingSource = New BindingSource
    Private Bs_Gerenciador As BindingSource = New BindingSource
    Private Bs_Contabilidade As BindingSource = New BindingSource
    Private Bs_NFE As BindingSource = New BindingSource
    Private Bs_Administracao As BindingSource = New BindingSource
    Private Bs_Exportacao As BindingSource = New BindingSource
    Private Bs_CTE As BindingSource = New BindingSource
    Private Bs_Empresas As BindingSource = New BindingSource
    Private Bs_Filiais As BindingSource = New BindingSource
    Private Bs_Agricola As BindingSource = New BindingSource
    Private Bs_Ajuda As BindingSource = New BindingSource
End Class
