' Declares the window's controls and its form-wide state as fields of a partial Form class, so
' every other declaration of the same class can reach them by name. The controls are held in
' WithEvents fields: a toolbar with buttons, a drop-down and a progress bar, text boxes and labels
' in group boxes and panels, a tab control with a grid, and two sets of grid columns. The
' remaining fields keep plain values between calls: precision counts, the last cost-centre code
' and text, tax-related text values, a DataSet, permission flags, two public lists and a
' configuration service object. None of them has an initializer, so each starts at its type's
' default until other code assigns it.
Imports ADODB
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Negocios.Fiscal
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Compras_Ordem_Compra_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Typed as the IContainer interface and with no initializer, so it is Nothing until assigned,
    ''' and any code that reads it must expect that.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control below is declared WithEvents, so a method whose Handles clause names one of
    ''' these fields is attached to whatever object the field holds, and assigning a new control to
    ''' the field moves that handler onto the new object.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_Fornecedor As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ed_Fornecedor As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ed_Item As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_NrQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Produto As System.Windows.Forms.Label
    Friend WithEvents btn_Produto As System.Windows.Forms.Button
    Friend WithEvents txt_Produto As System.Windows.Forms.TextBox
    Friend WithEvents txt_AliquotaIPI As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_AliquotaICMS As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ed_VlTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_VlUnitario As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVlBase_ICMS As System.Windows.Forms.TextBox
    Friend WithEvents ed_TotalQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVl_Produtos As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVl_Funrural As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVl_IPI As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVl_ICMSSubst As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVl_ICMS As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVlBase_ICMSSubst As System.Windows.Forms.TextBox
    Friend WithEvents ed_Ordem_Compra As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pnl_Vl_Total_Item As System.Windows.Forms.Panel
    Friend WithEvents pnl_Vl_Unitario As System.Windows.Forms.Panel
    Friend WithEvents pnl_Vl_Unitario_Moeda As System.Windows.Forms.Panel
    Friend WithEvents pnl_Quantidade As System.Windows.Forms.Panel
    Friend WithEvents tab_Detalhes As System.Windows.Forms.TabControl
    Friend WithEvents tab_UltimasCompras As System.Windows.Forms.TabPage
    Friend WithEvents dgv_UltimaCompra As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' These columns form a set distinct from the CD_ITEM through _CD_ID columns further down.
    ''' Suffixes such as ULTIMAS_COMPRAS keep the field names unique, because a class cannot declare
    ''' two fields with the same name, such as two called DS_MATERIAL.
    ''' </summary>
    Friend WithEvents CD_MATERIAL_OC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_ULTIMAS_COMPRAS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO_ULTIMAS_COMPRAS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ULTIMAS_COMPRAS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO_ULTIMAS_COMPRAS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btn_Custos As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Declared as a ToolStripDropDownButton rather than a plain ToolStripButton, so clicking it
    ''' opens a drop-down instead of acting directly; the two menu items declared next are separate
    ''' fields of their own.
    ''' </summary>
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Excluir_Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Excluir_Multiplos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnL_Ordem_Servico As System.Windows.Forms.Panel
    Friend WithEvents txt_Ordem_Servico As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Ordem_Servico As System.Windows.Forms.Label
    Friend WithEvents btn_Ordem_Servico As System.Windows.Forms.Button
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents btn_ImportarItens As System.Windows.Forms.ToolStripButton
    Friend WithEvents ProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_IDENTIFICACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO_MOEDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_MOEDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AL_ICMS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AL_IPI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_NCM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_INTELIGENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_NF As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_ENTREGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _CD_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txt_AliquotaFunrural As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label

    ''' <summary>
    ''' Public, so code outside the form can read or replace the list. It starts as Nothing, so a
    ''' caller must create or assign a list before adding items to it or iterating over it.
    ''' </summary>
    Public listaItensImportarArquivo As List(Of Mivorio.Empresarial.Entities.Compras.ItemOrdemCompraImportarArquivo)
    ''' <summary>
    ''' Holds only Integer values and, like the list above, is Nothing until something assigns it.
    ''' </summary>
    Public listaItensNaoImportadosArquivo As List(Of Integer)

    ''' <summary>
    ''' Both counters start at 0 and are form-wide, so their values persist from one event handler
    ''' to the next until code resets them.
    ''' </summary>
    Dim Linha_Atual As Integer
    Dim iTopRow As Integer
    ''' <summary>
    ''' The two precision counts start at 0 and are plain Integer fields, so no range is enforced
    ''' here; a negative value would be accepted as readily as a positive one.
    ''' </summary>
    Dim Numero_Casas_Decimais_Quantidade As Integer
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    ''' <summary>
    ''' The cost-centre code and its text are stored in two separate fields and nothing in these
    ''' declarations keeps them in step, so code that changes one should change the other at the
    ''' same time.
    ''' </summary>
    Dim Cd_Ultimo_CentroCusto As Integer
    Dim Ds_Ultimo_CentroCusto As String
    ''' <summary>
    ''' These values are held as String even though they look numeric, so any arithmetic on them
    ''' needs a conversion first, and each one is Nothing before its first assignment.
    ''' </summary>
    Dim Vl_Ultima_Cotacao As String
    Dim Pr_Pis As String
    Dim Pr_Cofins As String
    ''' <summary>
    ''' Both flags default to False until code sets them.
    ''' </summary>
    Dim X_Unidade_Inteira As Boolean
    Dim X_Gravar_Item_Pesquisa As Boolean
    Dim Nr_Fator_Conversao As String

    'CONTROLE DE NATUREZA
    Dim Usa_Controle_Natureza_Estoque As Byte
    ''' <summary>
    ''' The two UF strings start as Nothing, so calling a String method on either of them before
    ''' assignment throws a NullReferenceException.
    ''' </summary>
    Dim Ds_UF_Entidade As String
    Dim Ds_UF_Filial As String

    'GRADE TRIBUTARIA
    Dim Ds_Grade_Tributaria As DataSet

    'SUGERIR VALOR DE COMPRA E OUTROS CÓDIGOS DE FORNECEDOR

    'Permite que o OC possa ser alterado, mesmo aprovado'.
    Dim X_Permite_Alterar_OC_Autorizada As Boolean
    ''' <summary>
    ''' A flag separate from the one declared above it. Both start False, and neither is derived
    ''' from the other in these declarations.
    ''' </summary>
    Dim X_Permite_Alterar_OC_Autorizada_Usuario As Boolean

    ''' <summary>
    ''' Private and without an initializer, so code in this form must assign an instance before
    ''' calling any member on it, or a NullReferenceException results.
    ''' </summary>
    Private _compraConfiguracaoServico As CompraConfiguracaoServico

End Class
