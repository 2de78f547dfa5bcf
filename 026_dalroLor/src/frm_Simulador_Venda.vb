' Declares the controls of a Windows Forms form (text boxes, labels, group boxes, a check box, a
' button and tool-strip menu items), plus private fields for company and tax codes, decimal-place
' counts, and service, context and material objects. Nothing here assigns these fields, so every
' reference starts as Nothing and every number starts at zero.
Imports dalroLor.BDMivorio
Imports System.Data.SqlClient
Imports ADODB
Imports Microsoft.VisualBasic


Imports MSScriptControl
Imports Mivorio.Empresarial.Negocios.Fiscal
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.BD

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Simulador_Venda
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is Friend WithEvents, so code in the same assembly can reach it and its events
    ''' can be bound with Handles clauses. Assigning a new instance to one of these fields moves any
    ''' such handlers onto the new control.
    ''' </summary>
    Friend WithEvents txt_PrReducaoST As System.Windows.Forms.TextBox
    Friend WithEvents lbl_VlOutrosCreditos As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_PrOutrosCreditos As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlVenda_Atual As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Regra_Simulador_Venda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label2 As Label
    Friend WithEvents txtTabelaPreco As TextBox
    Friend WithEvents btnTabelaPreco As Button
    Friend WithEvents lblTabelaPreco As Label
    Friend WithEvents importosValoresVenda As GroupBox
    Friend WithEvents ultimaCompra As GroupBox
    Friend WithEvents valoresCalculados As GroupBox
    Friend WithEvents margens As GroupBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txt_PrDespesaAlocada As TextBox
    Friend WithEvents lbl_VlDespesaAlocada As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txt_PrDespesaMarkup As TextBox
    Friend WithEvents lbl_VlDespesaMarkup As Label
    Friend WithEvents txt_ValorBaseIcms As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents txt_ValorProdutos As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents txt_ValorIpi As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents txt_ValorCofins As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents txt_ValorPis As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents txt_ValorIcmsSubs As TextBox
    Friend WithEvents Label23 As Label
    Friend WithEvents txt_ValorIcms As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents txt_Quantidade As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents txt_ValorBaseIpi As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents txt_ValorBaseCofins As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents txt_ValorBasePis As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txt_ValorBIcmsSub As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents cbInsercaoManualValorSugerido As CheckBox
    Friend WithEvents Label24 As Label
    Friend WithEvents txtAliquotaIpi As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtAliquotaPis As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtAliquotaIcms As TextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents txtAliquotaCofins As TextBox
    Friend WithEvents Label28 As Label
    Friend WithEvents txtAliquotaIcmsSubs As TextBox

    ''' <summary>
    ''' Dim at class level makes these fields Private. Being Long, both read as zero until they are
    ''' assigned.
    ''' </summary>
    Dim Cod_Tipo_Empresa As Long
    Dim Cod_Tributacao_Empresa As Long

    ''' <summary>
    ''' Quantities and unit values get separate decimal-place counts, so each can use its own
    ''' precision. Both counts are zero until set.
    ''' </summary>
    Dim Numero_Casas_Decimais_Quantidade As Integer
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    ''' <summary>
    ''' These service and context references are Nothing by default. Any member that calls them must
    ''' run after they are assigned, or it raises a NullReferenceException.
    ''' </summary>
    Private _tabelaPrecoServico As TabelaPrecoServico
    Private _contexto As BancoContexto
    Private _compraServico As CompraServico
    ''' <summary>
    ''' This type is written in full because its namespace is not among the Imports at the top.
    ''' </summary>
    Private _materialServico As Mivorio.Empresarial.Repositorio.Estoque.Cadastros.BuscaMaterialServico
    ''' <summary>
    ''' Holds a single material record, not a collection, and is Nothing until assigned.
    ''' </summary>
    Private _produto As Mivorio.Empresarial.BD.Tabelas.Materiais.DadosMaterial
End Class
