' Holds the state of a Windows form (an ADO recordset, a DataSet shown through a BindingSource, an
' OLE DB adapter and a few settings) and handles creating and disposing it. The constructor builds
' the designed controls, and disposal releases the component container before the base form.
Imports System.ComponentModel
Imports ADODB
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.Classes.Global
Imports Mivorio.Empresarial.Excecoes
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Produtos
Imports Mivorio.Empresarial.Repositorio.Produtos
Imports Mivorio.Empresarial.UI.Components.Form
Imports Mivorio.Enums

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Tabela_Precos_Manutencao

    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private TbPermissoes As New ADODB.Recordset
    Private Ds_Pesquisa As New DataSet
    Private Bs_Pesquisa As New BindingSource
    Private Dt_Adapter As OleDb.OleDbDataAdapter
    Private Numero_Casas_Decimais_Vl_Unitario As Integer
    ''' <summary>
    ''' Explicitly False when the form is constructed.
    ''' </summary>
    Private validarFiliaisCarteiraPagamento As Boolean = False

    Private Tipo_Dados As String

    ''' <summary>
    ''' The designed controls are created here, so nothing should touch them before
    ''' InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is released only on explicit disposal, not from the finalizer, and is
            ' skipped when it is Nothing.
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
