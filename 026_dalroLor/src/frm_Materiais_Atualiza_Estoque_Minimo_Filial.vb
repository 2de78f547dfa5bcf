' Declares the controls and per-instance state of a Windows Forms screen. The screen has start and
' end date text boxes, option combo boxes, type lookup buttons with labels, and a grid with one
' check box per row beside company, branch, material, average, index and quantity columns. ADODB
' recordsets, a DataSet with its BindingSource and two string arrays are fields shared by the
' class's methods. The constructor builds the controls, and Dispose releases the designer
' container before the base form.
Imports System.Data.SqlClient
Imports dalroLor.Base_Dados
Imports System.ComponentModel
Imports dalroLor.Funcoes
Imports dalroLor.Biblioteca
Imports Mivorio.Empresarial.Bibliotecas

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Materiais_Atualiza_Estoque_Minimo_Filial
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txt_DtFim As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_DtInicio As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Todos As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Nenhum As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txt_Tipo_Orcamento As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Tipo_Orcamento As System.Windows.Forms.Label
    Friend WithEvents btn_Tipo_Orcamento As System.Windows.Forms.Button
    Friend WithEvents Label39 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents cmb_Agrupar_Filial As ComboBox
    Friend WithEvents Label87 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents cmb_ValidarOutrasNF As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txt_TipoDoc As TextBox
    Friend WithEvents lbl_TipoDoc As Label
    Friend WithEvents btn_TipoDoc As Button
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    ''' <summary>
    ''' X_GERAR is the only check box column in the grid; every other grid column is a text column.
    ''' </summary>
    Friend WithEvents X_GERAR As DataGridViewCheckBoxColumn
    Friend WithEvents CD_EMPRESA As DataGridViewTextBoxColumn
    Friend WithEvents CD_FILIAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO As DataGridViewTextBoxColumn
    Friend WithEvents NR_INDICE_CALCULAR_ESTOQUE_MAXIMO As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_VENDA As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_MINIMA As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_MAXIMA As DataGridViewTextBoxColumn
    Friend WithEvents Label8 As Label
    Friend WithEvents cmb_Valida_Saida_Requisicoes As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents cmb_Valida_Produtos_Consumidos_Ordem_Producao As ComboBox
    Friend WithEvents Label10 As Label
    Friend WithEvents cmb_Exibir_Saidas_Fracionamento As ComboBox

    ''' <summary>
    ''' Field initializers give each form instance its own recordset objects, created during
    ''' construction before InitializeComponent runs.
    ''' </summary>
    Dim TbEstoque_Minimo As ADODB.Recordset = New ADODB.RecordsetClass
    Dim TbPermissoes As ADODB.Recordset = New ADODB.RecordsetClass

    Dim Linha_Atual As Integer
    Dim Nr_Indice_Calcular_Maximo As String = ""

    Dim frm_Detalhamento As String

    ''' <summary>
    ''' Created once per form, so the same DataSet and BindingSource objects stay in place for the
    ''' life of the form.
    ''' </summary>
    Dim Ds_Pesquisa As New DataSet
    Dim Bs_Pesquisa As New BindingSource

    Dim Nr_Media As Long = 0

    ''' <summary>
    ''' Dim x(0) makes one-element arrays (upper bound 0), so only index 0 is valid until ReDim
    ''' changes the size.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' WithEvents fields hold Nothing until assigned, so handlers touching the controls depend on
    ''' this call having run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base form is disposed even if disposing the container throws.
        Try
            ' disposing is False on the finalizer path, where managed objects must not be touched,
            ' and components stays Nothing when no container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
