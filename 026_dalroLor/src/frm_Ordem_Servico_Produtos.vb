' Declares the controls and the per-instance state of a Windows Forms form that edits line items
' in a grid. It holds a toolbar of buttons and drop-down menus, panels of text boxes, lookup
' buttons, labels and link labels, a grid with fifteen text columns, total boxes and two status
' strips. Every control is a WithEvents field, so handlers in the class can bind to it with
' Handles clauses. The other fields are ADODB recordsets, flags, counts, strings, two string
' arrays and service and repository objects that all methods of the class share. None is
' initialized here, so each holds its type's default until it is assigned.
Imports nMivorio.Criptografar
Imports System.ComponentModel
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Design.ViewModels
Imports System.Net.Http

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Ordem_Servico_Produtos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' In the Windows Forms designer convention, this container tracks non-visual components so
    ''' they can be disposed with the form; it stays Nothing until something creates it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new object to one at run time detaches the
    ''' Handles-bound handlers from the old object and attaches them to the new one; setting a field
    ''' to Nothing silently stops its events from reaching the form.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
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
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVl_Produtos As System.Windows.Forms.TextBox
    Friend WithEvents ed_Ordem As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Serie As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Loading's type comes from an external controls assembly, so the project must reference that
    ''' assembly for the form to compile and load.
    ''' </summary>
    Friend WithEvents Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' The menu items under the two drop-down buttons are separate WithEvents fields, so each
    ''' raises its own Click and needs its own handler, independent of the drop-down button that
    ''' hosts it.
    ''' </summary>
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Detalhamento_Informacao_Adicional As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Excluir_Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Excluir_Multiplos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Custos As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label33 As System.Windows.Forms.Label
    ''' <summary>
    ''' The grid's columns are declared as fields, so code can refer to a column object, for example
    ''' its Index, directly instead of looking it up by a string.
    ''' </summary>
    Friend WithEvents dgv_Detalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents txt_OBS As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents lbl_Departamento As System.Windows.Forms.Label
    Friend WithEvents btn_Departamento As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_Departamento As System.Windows.Forms.TextBox
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents lbl_SubDepartamento As System.Windows.Forms.Label
    Friend WithEvents btn_SubDepartamento As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txt_SubDepartamento As System.Windows.Forms.TextBox
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents txt_PrComissao As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txt_PrDesconto As System.Windows.Forms.TextBox
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents txt_VlDesconto As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents lbl_Tabela_Preco_Nome As System.Windows.Forms.Label
    Friend WithEvents lbl_Tabela_Preco As System.Windows.Forms.Label
    Friend WithEvents ed_VlTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents lab_Motivo_VlUnitario As System.Windows.Forms.Label
    Friend WithEvents txt_Motivo_VlUnitario As System.Windows.Forms.TextBox
    Friend WithEvents btn_TabelaPreco As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_VlUnitario As System.Windows.Forms.TextBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents lbl_Unidade As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_NrQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents txt_DtEntrega As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lkb_Modelo As System.Windows.Forms.LinkLabel
    Friend WithEvents btn_Modelo As System.Windows.Forms.Button
    Friend WithEvents lbl_Modelo As System.Windows.Forms.Label
    Friend WithEvents txt_Modelo As System.Windows.Forms.TextBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lkb_Marca As System.Windows.Forms.LinkLabel
    Friend WithEvents btn_Marca As System.Windows.Forms.Button
    Friend WithEvents lbl_Marca As System.Windows.Forms.Label
    Friend WithEvents txt_Marca As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lkb_Tecnico As System.Windows.Forms.LinkLabel
    Friend WithEvents lbl_Tecnico As System.Windows.Forms.Label
    Friend WithEvents btn_Tecnico As System.Windows.Forms.Button
    Friend WithEvents txt_Tecnico As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lkb_Produto As System.Windows.Forms.LinkLabel
    Friend WithEvents txt_Produto As System.Windows.Forms.TextBox
    Friend WithEvents btn_Produto As System.Windows.Forms.Button
    Friend WithEvents lbl_Produto As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lbl_Estoque As System.Windows.Forms.Label
    Friend WithEvents ed_Item As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnl_Vl_Total_Item_Moeda As System.Windows.Forms.Panel
    Friend WithEvents ed_Vl_Total_Item_Moeda As System.Windows.Forms.TextBox
    Friend WithEvents Label_Vl_Total_Item_Moeda As System.Windows.Forms.Label
    Friend WithEvents pnl_Vl_Unitario_Moeda As System.Windows.Forms.Panel
    Friend WithEvents txt_Vl_Unitario_Moeda As System.Windows.Forms.TextBox
    Friend WithEvents Label_Vl_Unitario_Moeda As System.Windows.Forms.Label
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_TIPO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_TIPO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_INTELIGENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_DEPARTAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_SUBDEPARTAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO_MOEDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_MOEDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_LIQUIDO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lbl_Desconto_especial As System.Windows.Forms.Label
    Friend WithEvents pnl_obra As System.Windows.Forms.Panel
    Friend WithEvents txt_obra As System.Windows.Forms.TextBox
    Friend WithEvents btn_obra As System.Windows.Forms.Button
    Friend WithEvents lbl_obra As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents txtAlmoxarifado As System.Windows.Forms.TextBox
    Friend WithEvents btnAlmoxarifado As System.Windows.Forms.Button
    Friend WithEvents lbl_Almoxarifado As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents txtLote As System.Windows.Forms.TextBox
    Friend WithEvents btnLote As System.Windows.Forms.Button
    Friend WithEvents lbl_Lote As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label

    ''' <summary>
    ''' Public, so any code holding a reference to the form can set it. It is Nothing until
    ''' assigned, so reading a member through it before then throws NullReferenceException.
    ''' </summary>
    Public MoedaCliente As Financeiro.Moedas.Moeda
    ''' <summary>
    ''' ADO recordsets keep a current-row cursor, and these fields are shared by every method of the
    ''' form. Moving the cursor or closing a recordset in one routine changes what the next routine
    ''' reads.
    ''' </summary>
    Private TbOrdem_ServicoItens As ADODB.Recordset
    ''' <summary>
    ''' At class level Dim declares a Private field, so this recordset and the other Dim fields
    ''' below have the same access as their Private neighbours.
    ''' </summary>
    Dim TbOrdem_Servico_Total As ADODB.Recordset
    Private TbPermissoes As ADODB.Recordset

    ''' <summary>
    ''' Both start at 0, which is also a valid first-row index in a grid, so an unset value cannot
    ''' be told apart from a saved first row.
    ''' </summary>
    Private Linha_Atual As Integer
    Private iTopRow As Integer

    ''' <summary>
    ''' Both counts start at 0 until they are assigned.
    ''' </summary>
    Dim Numero_Casas_Decimais_Quantidade As Integer
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer

    ''' <summary>
    ''' Every Boolean field in this block starts as False, so any behaviour gated on one of them
    ''' stays off until the field is set.
    ''' </summary>
    Dim X_Unidade_Inteira As Boolean

    Dim X_Produto_Promocao As Boolean
    ''' <summary>
    ''' A reference-type field, Nothing until assigned, like the String fields around it.
    ''' </summary>
    Dim Promocao As Promocao
    Dim Ds_Mensagem_Promocao As String
    Dim X_Cod_Identificacao_OBS As Boolean
    Dim X_Valida_Estoque As Boolean
    ''' <summary>
    ''' This limit, Pr_Maximo_Desconto_Usuario and Pr_Comissao_Vendedor are held as Strings, so they
    ''' must be converted before any numeric comparison. Compared as text, "9" sorts above "10".
    ''' Conversions such as CDbl follow the current culture, so "1,5" and "1.5" can parse
    ''' differently depending on the regional settings.
    ''' </summary>
    Dim Pr_Maximo_Desconto_Promocao As String
    Dim X_Usa_Dados_Adicionais As Boolean
    Dim Ds_Regra_OS As String
    Dim Pr_Maximo_Desconto_Usuario As String
    Dim frm_Chamou_Item As String
    Dim Cod_Tabela_Preco_Validar As String
    Dim Formulario_Chamou As String

    Dim X_Gerar_Anotacao_Agenda_Compromisso_Individual_Produto_Data_Entrega As Boolean
    Dim X_Permitir_Desconto_Condicao_Especial_Superior_Usuario As Boolean
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean
    ''' <summary>
    ''' The identifier contains the letter ç, which Visual Basic accepts, so any reference to it
    ''' must use the same character.
    ''' </summary>
    Dim X_Validar_Estoque_Ordem_Serviço_Anterior As Boolean
    ''' <summary>
    ''' Both arrays are Nothing until they are assigned. Reading Length or an element before then
    ''' throws NullReferenceException, and their indexes start at 0.
    ''' </summary>
    Dim Vetor_Dados_Atual As String()
    Dim Vetor_Dados_Anterior As String()

    ''' <summary>
    ''' Public and False by default, so code outside the form can read or reset it between uses of
    ''' the form.
    ''' </summary>
    Public X_Retornou_Pesquisa_Produto As Boolean

    ''' <summary>
    ''' The service objects start as Nothing, so each must be created before any call on it.
    ''' </summary>
    Private _lancamentoServico As Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico
    Private _loteServico As Mivorio.Empresarial.Negocios.Estoque.LoteServico

    Dim Pr_Comissao_Vendedor As String

    Dim X_Preco_Venda_Custo_Medio As Boolean
    Dim X_Visualiza_Valor_OS As Boolean


    ''' <summary>
    ''' The repository-layer objects follow the same rule as the service fields above: they are
    ''' Nothing until assigned.
    ''' </summary>
    Private _buscaFaturamentoServico As Mivorio.Empresarial.Repositorio.Faturamentos.BuscaFaturamentoServico
    Private _repositorioFaturamento As Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoRepositorio

End Class
