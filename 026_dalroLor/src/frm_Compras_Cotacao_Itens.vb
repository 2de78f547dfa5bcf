' Declares one part of a partial Windows Forms class: its designer-generated controls and the
' private fields the form keeps. The controls include text boxes, labels, link labels, buttons,
' grid columns and toolbar and menu items. The fields hold ADODB recordsets, row and position
' counters, string values, decimal-place counts, flags, string arrays and repository and service
' references. Only declarations appear here, so every field starts at its type's default value.
Imports ADODB
Imports dalroLor.Funcoes18
Imports dalroLor.Funcoes
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.BD
Imports dalroLor.Npgsql
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios.Compras

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Compras_Cotacao_Itens
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets procedures in this class handle these controls' events through Handles
    ''' clauses. Each field is Nothing until it is assigned.
    ''' </summary>
    Friend WithEvents ed_VlCofins_Frete As TextBox
    Friend WithEvents txt_AliquotaICMS_ST As TextBox
    Friend WithEvents Label35 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents ed_TotalVlBase_ICMSSubst As TextBox
    Friend WithEvents txt_Conta_Gerencial As TextBox
    Friend WithEvents btn_Conta_Gerencial As Button
    Friend WithEvents lbl_Conta_Gerencial As Label
    Friend WithEvents lkb_Conta_Gerencial As LinkLabel
    Friend WithEvents txt_Centro_Custo As TextBox
    Friend WithEvents lbl_Centro_Custo As Label
    Friend WithEvents lkb_Centro_Custo As LinkLabel
    Friend WithEvents btn_Centro_Custo As Button
    ''' <summary>
    ''' These are text columns for a DataGridView, and each one is a separate field.
    ''' </summary>
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO_MOEDA As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_MOEDA As DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    ''' <summary>
    ''' This drop-down button carries the two menu items declared on the next lines.
    ''' </summary>
    Friend WithEvents btn_Excluir As ToolStripDropDownButton
    Friend WithEvents btn_Excluir_Item As ToolStripMenuItem
    Friend WithEvents btn_Excluir_Multiplos As ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents txt_Ordem_Servico As TextBox
    Friend WithEvents lbl_Ordem_Servico As Label
    Friend WithEvents btn_Ordem_Servico As Button
    Friend WithEvents Label42 As Label
    Friend WithEvents btn_Importar_Contacao As ToolStripDropDownButton
    Friend WithEvents ImportarArquivoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lblEstoque As Label

#Region "Variáveis"

    ''' <summary>
    ''' ADODB Recordset is a COM object, so these fields are Nothing until a recordset is assigned.
    ''' </summary>
    Private TbCotacaoItens As Recordset
    Private TbCotacao_Total As Recordset
    Private TbPermissoes As Recordset


    Private Linha_Atual As Integer
    Private iTopRow As Integer
    ''' <summary>
    ''' These values are held as String, so any arithmetic on them needs a conversion first.
    ''' </summary>
    Private Vl_Ultima_Cotacao As String
    Private Pr_Pis As String
    Private Pr_Cofins As String

    ''' <summary>
    ''' Both counts start at 0 until they are set.
    ''' </summary>
    Private Numero_Casas_Decimais_Quantidade As Integer
    Private Numero_Casas_Decimais_Vl_Unitario As Integer

    Private X_Unidade_Inteira As Boolean
    Private X_Pesquisa_Cod_Identificacao_Vinculado As Boolean

    ''' <summary>
    ''' Arrays declared without bounds are Nothing, so indexing them before assignment throws
    ''' NullReferenceException.
    ''' </summary>
    Private Vetor_Dados_Atual() As String
    Private Vetor_Dados_Anterior() As String

    Private materialRepositorio As MaterialRepositorio

    Private _contextoIoc As BancoContexto
    Private _compraConfiguracaoServico As CompraConfiguracaoServico
#End Region
End Class
