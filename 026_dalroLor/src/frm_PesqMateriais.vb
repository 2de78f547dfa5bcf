' Partial WinForms class for a materials search form. It declares two sets of DataGridView text
' columns, one of totals and one of per-row figures, plus image columns. It also holds three stock
' images, report and selection state, and data-access and purchasing-configuration objects. The
' form can show or hide a window's scroll bars directly through the Win32 ShowScrollBar call
' declared at the end.
Imports System.Runtime.InteropServices
Imports Mivorio.Empresarial.BD

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_PesqMateriais
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These *_TOTAL columns are declared WithEvents, so methods can attach to their events with
    ''' Handles clauses. Friend scope lets any code in the same assembly reach them.
    ''' </summary>
    Friend WithEvents NR_QUANTIDADE_ORCAMENTO_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORDEM_SERVICO_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_PEDIDOS_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_PRE_VENDA_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_REQUISICAO_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_TRANSFERENCIA_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ENTREGA_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ALMOXARIFADO_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_DISPONIVEL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_INDICE_FILIAL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _NR_CPFCNPJ_FILIAL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _NR_ESTOQUE_MINIMO_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_COMPRA_PENDENTE_TOTAIS As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Three generically numbered image columns, separate from the named DS_IMAGEM_ESTOQUE column
    ''' below.
    ''' </summary>
    Friend WithEvents DataGridViewImageColumn1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewImageColumn2 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewImageColumn3 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DS_IMAGEM_ESTOQUE As System.Windows.Forms.DataGridViewImageColumn
    ''' <summary>
    ''' This per-row set mostly mirrors the *_TOTAL set, but not exactly. It adds CD_FILIAL,
    ''' DS_FILIAL, CD_IDENTIFICACAO_ESTQOUE, the ORDEM_COMPRA and ORDEM_PRODUCAO columns and
    ''' NR_TOTAL, and it has no counterpart for NR_ESTOQUE_DISPONIVEL_TOTAL. The minimum-stock
    ''' column is _NR_ESTOQUE_MINIMO_GERAL rather than _NR_ESTOQUE_MINIMO.
    ''' </summary>
    Friend WithEvents CD_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_IDENTIFICACAO_ESTQOUE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_COMPRA_PENDENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORDEM_COMPRA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORCAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORDEM_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_PEDIDOS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_PRE_VENDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_REQUISICAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_TRANSFERENCIA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ENTREGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ALMOXARIFADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_INDICE_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _NR_CPFCNPJ_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _NR_ESTOQUE_MINIMO_GERAL As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Instance-level Image fields are Nothing until assigned, so reading them before setup yields
    ''' Nothing.
    ''' </summary>
    Private img_Estoque_Green As Image
    Private img_Estoque_Yellow As Image
    Private img_Estoque_Red As Image

    ''' <summary>
    ''' These start as Nothing for the strings and False for X_Nome_Venda_Produto until code sets
    ''' them.
    ''' </summary>
    Private txt_Relatorio As String
    Private lbl_Relatorio As String
    Private X_Nome_Venda_Produto As Boolean
    Private Ds_Renasem As String
    ''' <summary>
    ''' Holds a reference to a grid, not a copy, and is Nothing until one is assigned.
    ''' </summary>
    Private GridSelecionada As DataGridView

    ''' <summary>
    ''' Dim at class level makes these fields Private to the form.
    ''' </summary>
    Dim _materialRepositorio As Mivorio.Empresarial.Repositorio.Materiais.MaterialRepositorio
    ''' <summary>
    ''' BancoContexto resolves through the Imports of Mivorio.Empresarial.BD at the top of this
    ''' file.
    ''' </summary>
    Dim _contextoIoc As BancoContexto
    Dim _compraConfiguracaoServico As Mivorio.Empresarial.Negocios.Compras.CompraConfiguracaoServico

    ''' <summary>
    ''' Public Shared, so it can be called without a form instance, passing a control's Handle as
    ''' hWnd. Per the Win32 API, wBar picks the bar (SB_HORZ 0, SB_VERT 1, SB_BOTH 3) and the call
    ''' returns False on failure.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="ShowScrollBar")>
    Public Shared Function ShowScrollBar(ByVal hWnd As IntPtr,
                                         ByVal wBar As Integer,
                                         ByVal bShow As Boolean) As Boolean
    End Function

End Class
