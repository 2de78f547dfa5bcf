' Declares part of a Windows Forms form's state and holds no logic: text columns for a grid, a
' toolbar button, and a panel with a text box, labels and a button. It also declares private
' fields for a database context, two services, and numeric and flag values. Because the class is
' Partial, the compiler may merge it with other declarations of the same name into one type that
' shares these fields.
Imports System.ComponentModel
Imports dalroLor.Mivorio
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.DTO
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.Entities.DTO.Empresa
Imports Mivorio.Empresarial.Negocios.Empresas.AdequacaoRamoAtividade
Imports Mivorio.Empresarial.Negocios.Integracoes.PagarMe
Imports Mivorio.Empresarial.Design.ViewModels.Financeiros.TitulosPagar
Imports Mivorio.Empresarial.Repositorio.Clientes
Imports Mivorio.Empresarial.Repositorio.Vendas
Imports Mivorio.Empresarial.Negocios.PagarMeDTO
Imports Microsoft.Web.WebView2.WinForms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa_Multipla
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field lets methods of the class attach handlers through Handles clauses, and
    ''' assigning a new object to the field moves those handlers to it.
    ''' </summary>
    Friend WithEvents CD_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ENTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_ENTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FANTASIA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_AUTORIZADO_EXTENSO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_SALDO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_JUROS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_MULTA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_SALDO_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_NOTA_FATURAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CONVENIO_LANCAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PR_DESCONTO_CONVENIO_ENTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_FORNECEDOR_DESPESA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CONTA_CONTABIL_FORNECEDOR_DESPESA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ID_BAIXA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btn_Modelo_Baixa As ToolStripButton
    Friend WithEvents Panel9 As Panel
    Friend WithEvents txtTabelaContabil As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents btnTabelaContabil As Button
    Friend WithEvents lblTabelaContabil As Label

    ''' <summary>
    ''' These fields hold object references, so they stay Nothing until assigned and must be set
    ''' before any member is called on them.
    ''' </summary>
    Private _contextoIoC As BD.BancoContexto
    Private _adequacaoRamoAtividadeServico As AdequacaoRamoAtividadeServico

    ''' <summary>
    ''' A class-level Dim declares a Private field; a Byte holds only 0 to 255.
    ''' </summary>
    Dim Usa_Controle_Conta_Corrente As Byte
    Dim Cod_Conta_Contabil As Long
    Dim Nr_Regime_Apuracao_Custo As Integer

    ''' <summary>
    ''' Boolean fields start as False, so this flag reads as off until code sets it.
    ''' </summary>
    Dim X_Usa_Conta_CTB_Matriz_Filial As Boolean

    Private permitirSelecaoCCAdiantamento As Boolean

    Private integracaoPagarMeServico As IntegracaoPagarMeServico

    ''' <summary>
    ''' Integer and Double fields start at zero, so a zero here cannot tell a real zero from a value
    ''' never assigned.
    ''' </summary>
    Private cdEntidade As Integer
    Private cdContaAdiantamento As Integer

    Private cdVendedor As Integer
    Private codigoVenda As Integer
    Private tipoDocumento As Integer
    ''' <summary>
    ''' A Double stores values as binary floating point, so arithmetic can carry small rounding
    ''' errors: 0.1 + 0.2 gives 0.30000000000000004.
    ''' </summary>
    Private percentualComissao As Double

    Private codigoDevolucao As Integer
    Private vlSaldoContaAdiantamento As Double

End Class
