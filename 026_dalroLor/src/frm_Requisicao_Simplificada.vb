' Partial Windows Forms class holding the form's designer-declared controls and its private state
' fields. The controls come in groups of text box, button and labels for Carteira, FrPagto, Obra
' and TabelaContabil, alongside two grid columns, an operation combo box and stock labels.
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Bibliotecas.UI
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Bibliotecas

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Requisicao_Simplificada
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets handlers in this class attach to these grid columns and controls
    ''' through Handles clauses.
    ''' </summary>
    Friend WithEvents VL_TOTAL_LIQUIDO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BTN_EXCLUIR_PRODUTO As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Carteira, FrPagto, Obra and TabelaContabil each get a text box, a button and a name label,
    ''' with a numbered caption label beside the first three.
    ''' </summary>
    Friend WithEvents txt_Carteira As System.Windows.Forms.TextBox
    Friend WithEvents Label251 As System.Windows.Forms.Label
    Friend WithEvents btn_Carteira As System.Windows.Forms.Button
    Friend WithEvents lbl_Carteira As System.Windows.Forms.Label
    Friend WithEvents txt_FrPagto As System.Windows.Forms.TextBox
    Friend WithEvents Label252 As System.Windows.Forms.Label
    Friend WithEvents btn_FrPagto As System.Windows.Forms.Button
    Friend WithEvents lbl_FrPagto As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lbl_Obra As System.Windows.Forms.Label
    Friend WithEvents txt_Obra As System.Windows.Forms.TextBox
    Friend WithEvents btn_Obra As System.Windows.Forms.Button
    Friend WithEvents cmb_Operacao As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbl_Estoque As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lbl_TabelaContabil As System.Windows.Forms.Label
    Friend WithEvents txt_TabelaContabil As System.Windows.Forms.TextBox
    Friend WithEvents btn_TabelaContabil As System.Windows.Forms.Button

    Private X_Alterou_Valores As Boolean        'Variável de controle para verificar se os valores foram alterados

    ''' <summary>
    ''' Both integers start at 0 until code assigns them, so a read before assignment yields row 0.
    ''' </summary>
    Private Linha_Atual As Integer
    Private iTopRow As Integer
    ''' <summary>
    ''' These decimal-place counts also start at 0 until set.
    ''' </summary>
    Private Numero_Casas_Decimais_Quantidade As Integer
    Private Numero_Casas_Decimais_Vl_Unitario As Integer

    ''' <summary>
    ''' Every flag here starts False, so each behaviour it switches is off until code sets it.
    ''' </summary>
    Private X_Usa_Valor_Custo As Boolean
    Private X_Unidade_Inteira As Boolean
    Private X_Valida_Estoque As Boolean
    Private X_Altera_Valor_Requisicao As Boolean
    Private X_Produto_Promocao As Boolean
    ''' <summary>
    ''' Promocao and Ds_Mensagem_Promocao start as Nothing until assigned.
    ''' </summary>
    Private Promocao As Promocao
    Private Ds_Mensagem_Promocao As String

    'Vetores de Controle do Log.

    Public X_Retornou_Pesquisa_Produto As Boolean

End Class
