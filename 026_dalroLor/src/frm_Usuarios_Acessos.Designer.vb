Partial Class frm_Usuarios_Acessos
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

    Private Ds_Faturamento As New System.Data.DataSet
    Private Ds_Financeiro As New System.Data.DataSet
    Private Ds_Estoque As New System.Data.DataSet
    Private Ds_Compras As New System.Data.DataSet
    Private Ds_Gerenciador As New System.Data.DataSet
    Private Ds_Contabilidade As New System.Data.DataSet
    Private Ds_NFE As New System.Data.DataSet
    Private Ds_Administracao As New System.Data.DataSet
    Private Ds_Exportacao As New System.Data.DataSet
    Private Ds_CTE As New System.Data.DataSet
    Private Ds_Empresas As New System.Data.DataSet
    Private Ds_Filiais As New System.Data.DataSet
    Private Ds_Agricola As New System.Data.DataSet
    Private Ds_Ajuda As New System.Data.DataSet


    Private Bs_Faturamento As New System.Windows.Forms.BindingSource
    Private Bs_Financeiro As New System.Windows.Forms.BindingSource
    Private Bs_Estoque As New System.Windows.Forms.BindingSource
    Private Bs_Compras As New System.Windows.Forms.BindingSource
    Private Bs_Gerenciador As New System.Windows.Forms.BindingSource
    Private Bs_Contabilidade As New System.Windows.Forms.BindingSource
    Private Bs_NFE As New System.Windows.Forms.BindingSource
    Private Bs_Administracao As New System.Windows.Forms.BindingSource
    Private Bs_Exportacao As New System.Windows.Forms.BindingSource
    Private Bs_CTE As New System.Windows.Forms.BindingSource
    Private Bs_Empresas As New System.Windows.Forms.BindingSource
    Private Bs_Filiais As New System.Windows.Forms.BindingSource
    Private Bs_Agricola As New System.Windows.Forms.BindingSource
    Private Bs_Ajuda As New System.Windows.Forms.BindingSource
End Class
