' Declares the controls and grid columns of a Windows Forms maintenance screen, plus the ADODB
' recordset and the DataSet, BindingSource and OleDbDataAdapter fields the grid works through. The
' constructor only runs InitializeComponent, and Dispose releases the components container before
' the base form.
Imports ADODB
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Entidades_Manutencao
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txt_DtInicial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cidade As System.Windows.Forms.Label
    Friend WithEvents txt_Cidade As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btn_Cidade As System.Windows.Forms.Button
    ''' <summary>
    ''' This is the grid's only checkbox column, and every column declared after it is a text
    ''' column.
    ''' </summary>
    Friend WithEvents X_ATUALIZAR As DataGridViewCheckBoxColumn
    Friend WithEvents CD_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents DS_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents DS_CIDADE As DataGridViewTextBoxColumn
    Friend WithEvents DS_UF As DataGridViewTextBoxColumn
    Friend WithEvents DS_TIPO As DataGridViewTextBoxColumn
    Friend WithEvents DS_CLASSIFICACAO As DataGridViewTextBoxColumn
    Friend WithEvents DS_CARTEIRA As DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMA_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_FRETE As DataGridViewTextBoxColumn
    Friend WithEvents cmb_Faturamento_Bloqueado As ComboBox
    Friend WithEvents Label7 As Label

    Dim TbPermissoes As New ADODB.Recordset

    'Variáveis do Grid
    Dim Ds_Pesquisa As New DataSet
    Dim Bs_Pesquisa As New BindingSource
    ''' <summary>
    ''' Declared without New, so it stays Nothing until some code assigns an adapter.
    ''' </summary>
    Dim Dt_Adapter As OleDbDataAdapter
    Dim Tipo_Dados As String
    ''' <summary>
    ''' Starts as False on each new form instance.
    ''' </summary>
    Dim X_Atualizar_Valor_Tabela_Preco As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' This is skipped when disposing is False or when no components container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is disposed even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
