' Holds the state of a Windows Forms window: its grid columns, toolbar delete menu and lookup
' controls, three ADODB recordsets, current-row indexes, a default warehouse, decimal-place
' settings and before/after data arrays. The constructor builds the controls, and Dispose releases
' the component container before the base form cleans up.
Imports dalroLor.Empresarial
Imports dalroLor.Empresarial.Exceptions


Imports dalroLor.Empresarial.Enums
Imports dalroLor.Empresarial.Selecoes

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Ordem_Producao_Terceiros_Consumo
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents VL_CUSTO_TOTAL_QUANTIDADE_APONTADA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lbl_Cod_Produto_Producao As System.Windows.Forms.Label
    Friend WithEvents CD_ITEM_PRODUZIR As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_PRODUZIR As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_PRODUZIR As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_PRODUZIDA As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_CUSTO_CONSUMO As DataGridViewTextBoxColumn
    Friend WithEvents btn_Excluir As ToolStripDropDownButton
    Friend WithEvents btn_Excluir_Item As ToolStripMenuItem
    Friend WithEvents btn_Excluir_Multiplos As ToolStripMenuItem
    Friend WithEvents lbl_Produto_Substituto As Label
    Friend WithEvents txt_Produto_Substituto As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents btn_Produto_Substituto As Button

    'Recordset Principais da tela
    Private TbOrdemProducao_Consumo As New ADODB.Recordset
    ''' <summary>
    ''' Each recordset is created along with the form, so it exists but is not yet open when the
    ''' constructor returns.
    ''' </summary>
    Private TbOrdemProducao_Total As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset


    'Armazenar objetos para alteracao
    Private Linha_Atual As Integer

    'Armazenar objetos para alteracao da Produzido
    Private Linha_Atual_Produzido As Integer


    ''' <summary>
    ''' The warehouse code and description start as empty strings rather than Nothing, so string
    ''' operations on them work before any value is loaded.
    ''' </summary>
    Private Cod_Almoxarifado_Padrao As String = ""
    Private Ds_Almoxarifado_Padrao As String = ""

    ''' <summary>
    ''' Starts True, so access is allowed until code sets it to False.
    ''' </summary>
    Private X_Permitir_Usuario_Almoxarifado As Boolean = True

    'Controle das quantidades
    Private Numero_Casas_Decimais_Quantidade As Integer
    Private Numero_Casas_Decimais_Vl_Unitario As Integer

    Private X_Unidade_Inteira As Boolean
    Private X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False

    'Controle de alteracoes
    Private Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Both arrays start with one element (index 0) and must be resized before they can hold more
    ''' values.
    ''' </summary>
    Private Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' The control fields stay Nothing until InitializeComponent has run, so it must come before
    ''' any use of them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is released only on an explicit Dispose (disposing True) and only if
            ' it was created; Finally makes sure the base form is disposed even if this throws.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
