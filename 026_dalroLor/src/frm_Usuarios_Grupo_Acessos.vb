' Windows form that calls InitializeComponent on construction and holds fourteen empty DataSet
' fields, each paired by name with a BindingSource field; disposal releases the components
' container, then the base form.
Partial Public Class frm_Usuarios_Grupo_Acessos
    Inherits System.Windows.Forms.Form

#Region "GER.FATURAMENTO"

    ''' <summary>
    ''' Field initializers run before the constructor body, so each DataSet exists, empty, from
    ''' construction and is never Nothing.
    ''' </summary>
    Private Ds_Faturamento As New DataSet
    Private Ds_Financeiro As New DataSet
    Private Ds_Estoque As New DataSet
    Private Ds_Compras As New DataSet
    Private Ds_Gerenciador As New DataSet
    Private Ds_Contabilidade As New DataSet
    Private Ds_NFE As New DataSet
    Private Ds_Administracao As New DataSet
    Private Ds_Exportacao As New DataSet
    Private Ds_CTE As New DataSet
    Private Ds_Empresas As New DataSet
    Private Ds_Filiais As New DataSet
    Private Ds_Agricola As New DataSet
    Private Ds_Ajuda As New DataSet

    ''' <summary>
    ''' Each BindingSource is likewise created unbound at construction.
    ''' </summary>
    Private Bs_Faturamento As New BindingSource
    Private Bs_Financeiro As New BindingSource
    Private Bs_Estoque As New BindingSource
    Private Bs_Compras As New BindingSource
    Private Bs_Gerenciador As New BindingSource
    Private Bs_Contabilidade As New BindingSource
    Private Bs_NFE As New BindingSource
    Private Bs_Administracao As New BindingSource
    Private Bs_Exportacao As New BindingSource
    Private Bs_CTE As New BindingSource
    Private Bs_Empresas As New BindingSource
    Private Bs_Filiais As New BindingSource
    Private Bs_Agricola As New BindingSource
    Private Bs_Ajuda As New BindingSource

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is disposed only on explicit disposal and only if it exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally, so the base form is disposed even if releasing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer

End Class
