' Holds the designer half of a Windows Forms form: WithEvents fields for a label, two buttons and
' eight grid text columns, plus private data fields for an ADODB recordset, a DataSet, a
' BindingSource and an OLE DB adapter. The constructor runs InitializeComponent, and Dispose
' releases the component container before the base form cleans up.
Imports ADODB
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Materiais_Conferencia_Estoque
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lab_Inconsistencias As System.Windows.Forms.Label
    Friend WithEvents btn_Copiar_Inconsistencia As System.Windows.Forms.Button
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE As DataGridViewTextBoxColumn
    Friend WithEvents DS_MARCA As DataGridViewTextBoxColumn
    Friend WithEvents VL_CUSTO_REPOSICAO As DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_POSICAO As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_COLETOR As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_DIFERENCA As DataGridViewTextBoxColumn
    Friend WithEvents btn_Salvar_Inconsistencias As System.Windows.Forms.Button

    ''' <summary>
    ''' Created with the form, but nothing shown here opens it.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    Private Ds_Pesquisa As New DataSet
    Private Bs_Pesquisa As New BindingSource
    ''' <summary>
    ''' Stays Nothing until assigned, so any code that fills or updates through it must set it
    ''' first.
    ''' </summary>
    Private Dt_Adapter As OleDbDataAdapter

    ''' <summary>
    ''' Both flags start False for every new form instance.
    ''' </summary>
    Private X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    Private X_Informa_Qtde_Manual As Boolean = False

    Private Tipo_Dados As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the container throws.
        Try
            ' When disposing is False (the finalizer path), managed components are left alone; a
            ' Nothing container is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
