' Declares a Windows Forms form and its fields. The constructor builds the designer-defined
' controls, and Dispose releases the component container before the base form. The fields hold
' text boxes, labels and buttons for a branch (filial) and a UF, a drop-down button with two
' duplication menu items, and the grid's column objects. Private data fields at the end hold the
' list and the current grade object, a recordset, a DataSet with its BindingSource, and an
' adapter.
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.BD
Imports AutoMapper

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Grade_Tributaria_Manutencao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent creates the controls, so every WithEvents control field below stays
    ''' Nothing until this constructor has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base form is still disposed even if disposing the
        ' container throws.
        Try
            ' The container is disposed only on an explicit Dispose call, and only when the
            ' designer created one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txt_Filial As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Duplicar_Grade As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Duplicar_Dados_Pesquisados_Outra_Filial As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Duplicar_Dados_Pesquisados_Outra_UF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_UF As System.Windows.Forms.TextBox
    Friend WithEvents Lab_UF As System.Windows.Forms.Label
    Friend WithEvents btn_UF As System.Windows.Forms.Button
    Friend WithEvents lbl_UF As System.Windows.Forms.Label
    ''' <summary>
    ''' Grid columns, one per shown field: X_ATUALIZAR is a check box column and every other column
    ''' holds text.
    ''' </summary>
    Friend WithEvents X_ATUALIZAR As DataGridViewCheckBoxColumn
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    Friend WithEvents DS_UF As DataGridViewTextBoxColumn
    Friend WithEvents CD_FILIAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_GRADE As DataGridViewTextBoxColumn
    Friend WithEvents DS_GRADE As DataGridViewTextBoxColumn
    Friend WithEvents CD_CME_ENTRADA As DataGridViewTextBoxColumn
    Friend WithEvents DS_CME_ENTRADA As DataGridViewTextBoxColumn
    Friend WithEvents CD_CME_SAIDA As DataGridViewTextBoxColumn
    Friend WithEvents DS_CME_SAIDA As DataGridViewTextBoxColumn
    Friend WithEvents AL_ICMS As DataGridViewTextBoxColumn
    Friend WithEvents AL_ICMS_SUBST As DataGridViewTextBoxColumn
    Friend WithEvents NR_MARGEM_SITUACAO_TRIBUTARIA As DataGridViewTextBoxColumn
    Friend WithEvents NR_PERCENTUAL_RED_ICMS As DataGridViewTextBoxColumn
    Friend WithEvents AL_ICMS_MARGEM_LUCRO As DataGridViewTextBoxColumn
    Friend WithEvents NR_MARGEM_LUCRO As DataGridViewTextBoxColumn
    Friend WithEvents VL_PAUTA As DataGridViewTextBoxColumn
    Friend WithEvents CD_CLASSIFICACAO As DataGridViewTextBoxColumn
    Friend WithEvents CD_TIPODOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_GERAR_GNRE_ST As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBSERVACOES As DataGridViewTextBoxColumn

    ''' <summary>
    ''' Both objects are created with the form, so neither starts as Nothing.
    ''' </summary>
    Private Lista_De_Campos As New List(Of Grade_Tributaria_Manutencao)
    Private Grade_Atual As New Grade_Tributaria_Manutencao
    ''' <summary>
    ''' The recordset, DataSet and BindingSource are created eagerly, while Dt_Adapter starts as
    ''' Nothing and must be assigned before use.
    ''' </summary>
    Private TbPermissoes As ADODB.Recordset = New ADODB.RecordsetClass
    Private Ds_Pesquisa As New DataSet
    Private Bs_Pesquisa As New BindingSource
    Private Dt_Adapter As System.Data.OleDb.OleDbDataAdapter
    Private Tipo_Dados As String
    ''' <summary>
    ''' The flag starts False when the form is created.
    ''' </summary>
    Private X_Atualizar_Valor_Tabela_Preco As Boolean = False
End Class
