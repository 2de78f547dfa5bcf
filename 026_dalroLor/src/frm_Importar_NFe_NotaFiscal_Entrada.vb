' Declares a partial Windows Forms form class: its designer controls, grid column objects and
' private working state, with no logic of its own. The controls and columns are declared Friend
' WithEvents, so any method in the class with a Handles clause on one of them is wired up when the
' field is assigned. The private fields start at the language defaults of Nothing, False or 0 and
' keep those values until some method of the class assigns them. Code that reads them must not
' assume they are already set.
#Region "Imports"

Imports System.Data.SqlClient
Imports dalroLor.Permissoes
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD.Tabelas.MDFe
Imports Mivorio.Empresarial.BD.Tabelas.Compras
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Entities.Enum
Imports Mivorio.Empresarial.BD.Enuns
Imports Mivorio.Empresarial.BD.Tabelas.Materiais
Imports Mivorio.Empresarial.Repositorio.Estoque.Cadastros
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.BD.Tabelas.Estoque.Movimento
Imports Mivorio.Empresarial.BD.Tabelas.Estoque.Saldo
Imports Mivorio.SuporteOnline.SuporteOnline
Imports Mivorio.Empresarial.Bibliotecas.Constantes.ConstantesImportacaoNotaEntrada

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Importar_NFe_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes these fields reachable from anywhere in the same assembly. Because of
    ''' WithEvents, assigning a new control to a field detaches Handles-bound handlers from the old
    ''' instance and attaches them to the new one.
    ''' </summary>
    Friend WithEvents txt_PrICMS_DUF As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents cmb_SitTributariaECF As System.Windows.Forms.ComboBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents txt_Fornecedor As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Fornecedor As System.Windows.Forms.Label
    Friend WithEvents btn_Fornecedor As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btn_Gera_Lotes As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmbOrdenacaoXml As System.Windows.Forms.ComboBox
    Friend WithEvents lbOrdem As System.Windows.Forms.Label
    ''' <summary>
    ''' Grid columns are held as fields so code can reach a column by its object instead of looking
    ''' it up by name string or index. A renamed column then fails at compile time rather than at
    ''' run time.
    ''' </summary>
    Friend WithEvents ContadorPesquisa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FORNECEDOR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_CHAVE_NFE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ITENS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblTabelaContabil As Label
    Friend WithEvents btnTabelaContabil As Button
    Friend WithEvents labTabelaContabil As Label
    Friend WithEvents txtTabelaContabil As TextBox
    Friend WithEvents btnImportarProdutosIndustrializadosInsumos As Button
    Friend WithEvents btn_Atualizar_NCM As ToolStripMenuItem
    Friend WithEvents btn_CadastrarLote As ToolStripButton
    Friend WithEvents ContadorProdutos As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_VINCULADO As DataGridViewTextBoxColumn
    Friend WithEvents CD_CODBARRA As DataGridViewTextBoxColumn
    Friend WithEvents CD_CODBARRA_XML As DataGridViewTextBoxColumn
    Friend WithEvents CD_NCM_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_CME As DataGridViewTextBoxColumn
    Friend WithEvents DS_CME As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_SISTEMA As DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE As DataGridViewTextBoxColumn
    Friend WithEvents DS_CFOP As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As DataGridViewTextBoxColumn
    Friend WithEvents VL_OUTROS_CREDITOS As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents NR_MARGEM_SITUACAO_TRIBUTARIA As DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    Friend WithEvents CD_ORIGEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_UNIDADE_CONVERSAO As DataGridViewTextBoxColumn
    Friend WithEvents CD_ALMOXARIFADO As DataGridViewTextBoxColumn
    Friend WithEvents CD_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents PR_REDUCAO As DataGridViewTextBoxColumn
    Friend WithEvents AL_ICMS As DataGridViewTextBoxColumn
    ''' <summary>
    ''' A DataGridViewButtonColumn raises no click event of its own. Clicks on its cell buttons
    ''' surface through the owning grid's CellClick or CellContentClick events, and a handler must
    ''' check the column index to tell them apart.
    ''' </summary>
    Friend WithEvents BTN_PESQ_LOTE As DataGridViewButtonColumn

#Region "Propriedades"

    ''' <summary>
    ''' The type is written fully qualified, so it resolves to this exact class even with many
    ''' imported namespaces in scope.
    ''' </summary>
    Private _buscaMaterialServico As Mivorio.Empresarial.Repositorio.Estoque.Cadastros.BuscaMaterialServico

    ''' <summary>
    ''' Both strings are Nothing until assigned, so calling a member on either one before then
    ''' throws a NullReferenceException.
    ''' </summary>
    Private Cod_Fornecedor As String
    Private Ds_UF_Entidade As String

    Private X_Permite_NF_Sem_Ordem_Compra As Boolean

    ''' <summary>
    ''' Both integers start at 0. Until they are assigned, a 0 here cannot be told apart from a real
    ''' stored value of 0.
    ''' </summary>
    Private cdFilialXML As Integer
    Private cdEmpresaXML As Integer

    Private _compraServico As CompraServico

    Private _tipoEmpresa As Integer

    ''' <summary>
    ''' Starts as Nothing. Any method that queries through it needs it assigned first, or the call
    ''' throws.
    ''' </summary>
    Private _contexto As BancoContexto

    Private _configurcaoCompras As Mivorio.Empresarial.Entities.Compras.ConfiguracoesCompras

    ''' <summary>
    ''' Like the other service fields, it starts as Nothing and must be assigned before its members
    ''' are called.
    ''' </summary>
    Private _loteServico As LoteServico

#End Region

End Class
