' Declares, as a designer-marked partial of a Windows Forms form, the controls that the form
' holds, together with a few state fields. The controls are text boxes, labels, panels, tool-strip
' items, a progress bar and a set of data-grid columns. Every control field is Friend WithEvents,
' so other code in the same assembly can reach it and handlers can attach to it through Handles
' clauses. The state fields begin at their type defaults: the integers at zero, the Boolean at
' False, and the list and object fields at Nothing until some code assigns them.
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.DbBaseDadosEmpresarial
Imports Mivorio.Empresarial.Design.ViewModels.Faturamento.Pedidos
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Comercial.Pedidos
Imports Mivorio.Empresarial.Entities.Comercial.Pedidos.Servidor
Imports Mivorio.Empresarial.Entities.Entradas
Imports Mivorio.Empresarial.Entities.Estoque.TabelaPreco
Imports Mivorio.Empresarial.Entities.Faturamento.Pedidos
Imports Mivorio.Empresarial.Entities.Faturamento.Pedidos.ModuloServico
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Entities.Servidor.Comercial.Tabela_Precos
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Comercial
Imports Mivorio.Empresarial.Negocios.Entregas
Imports Mivorio.Empresarial.Negocios.Faturamento.Pedidos
Imports Mivorio.Empresarial.Negocios.Industria
Imports Mivorio.Empresarial.Negocios.Parametro
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Faturamentos.Pedidos
Imports SqlCom = Mivorio.Empresarial.Negocios.SqlComum


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Tabela_Precos_Itens
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txt_PrLucroMinimoEstimado As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label15 As Label
    Friend WithEvents txt_PrLucroEstimado As TextBox
    Friend WithEvents lblMoedaSingular As Label
    Friend WithEvents btnExemploLayoutComplato As ToolStripMenuItem
    Friend WithEvents Panel2 As Panel
    Friend WithEvents ProgressBar As ToolStripProgressBar
    Friend WithEvents btn_ImportarItens As ToolStripButton
    ''' <summary>
    ''' Every grid column is declared as a text-box column, including the ones whose names suggest
    ''' values or percentages, so each one holds its cell content through the text-box cell type.
    ''' </summary>
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_NF As DataGridViewTextBoxColumn
    Friend WithEvents CD_IDENTIFICACAO As DataGridViewTextBoxColumn
    Friend WithEvents CD_INTELIGENTE As DataGridViewTextBoxColumn
    Friend WithEvents CD_CODBARRA As DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMA_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_MOEDA As DataGridViewTextBoxColumn
    Friend WithEvents DS_MOEDA As DataGridViewTextBoxColumn
    Friend WithEvents VL_VENDA As DataGridViewTextBoxColumn
    Friend WithEvents VL_BASE_TABELA As DataGridViewTextBoxColumn
    Friend WithEvents DS_DESCONTO_ADICIONAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_DESCONTO_PROMOCIONAL As DataGridViewTextBoxColumn
    Friend WithEvents NR_MARGEM_SITUACAO_TRIBUTARIA As DataGridViewTextBoxColumn
    Friend WithEvents AL_IPI As DataGridViewTextBoxColumn
    Friend WithEvents NR_LUCRO_ESTIMADO_TABELA_PRECOS As DataGridViewTextBoxColumn
    Friend WithEvents NR_LUCRO_MINIMO_ESTIMADO_TABELA_PRECOS As DataGridViewTextBoxColumn
    Friend WithEvents NR_LUCRO_ESTIMADO As DataGridViewTextBoxColumn
    Friend WithEvents NR_LUCRO_MINIMO_ESTIMADO As DataGridViewTextBoxColumn
    Friend WithEvents VL_MARGEM As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As DataGridViewTextBoxColumn

#Region "Variaveis"

    ''' <summary>
    ''' Both integers are declared on one Dim line at class level, which makes them private to the
    ''' form, and each starts at zero until assigned.
    ''' </summary>
    Dim Linha_Atual, iTopRow As Integer
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer

    ''' <summary>
    ''' This flag is Public, so code outside the form can set or read it, and it starts as False.
    ''' </summary>
    Public _importarItensArquivo As Boolean
    ''' <summary>
    ''' This field is Dim at class level, so it is private, and it stays Nothing until some code
    ''' assigns it.
    ''' </summary>
    Dim _buscarConfiguracaoPedidoServico As PedidoServicoDepreciado
    ''' <summary>
    ''' Both lists are Public and start as Nothing, so code that reads them must assign them or
    ''' check them first; one holds import records and the other holds Integer values.
    ''' </summary>
    Public listaItensImportarArquivo As List(Of ItemTabelaPrecoImportarArquivo)
    Public listaItensNaoImportadosArquivo As List(Of Integer)

    'Repositorio
    Dim _tabelaPrecoServico As BuscaTabelaPrecoServico

#End Region


End Class
