' Declares, in one part of a partial Windows Forms form class, the controls exposed through
' WithEvents and the form-level state: three ADODB recordsets, a current-row index, a
' located-amount string, carteira and calculation settings, two string arrays and a database
' context. No methods appear here, so no call order is set by this code.
Imports System.ComponentModel
Imports dalroLor.GDPR_Util
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entidades
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Repositorios
Imports Mivorio.Empresarial.UI.Utilidades

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Financeiro_Titulos_APagar_Parcelas
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class bind to these controls' events with Handles clauses.
    ''' </summary>
    Friend WithEvents txt_DtPagamento As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtDV As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents txtLacreConectividade As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents pnlCabecalho As Panel
    Friend WithEvents pnlLancamentoParcelas As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents txt_ValorOutrasEntidades As TextBox
    Friend WithEvents Label23 As Label
    Friend WithEvents Panel4 As Panel
    Friend WithEvents txt_ValorInss As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents PanelCaixa As Panel
    Friend WithEvents txtCaixa As TextBox
    Friend WithEvents LabelCaixa As Label
    Friend WithEvents btnCaixa As Button
    Friend WithEvents lblCaixa As Label
    Friend WithEvents pnl_Pix As Panel
    Friend WithEvents Label26 As Label
    Friend WithEvents cmb_ChavePix As ComboBox
    Friend WithEvents pnl_CdCarteira As Panel
    Friend WithEvents txtCarteira As TextBox
    Friend WithEvents btn_Carteira As Button
    Friend WithEvents Label25 As Label
    Friend WithEvents lblCarteira As Label
    Friend WithEvents btnCarteira As Button

    ''' <summary>
    ''' These recordset fields stay Nothing until assigned, so code must check them before use.
    ''' </summary>
    Private TbTitulos_APagarParcelas As ADODB.Recordset
    Private TbTitulos_APagar_Total As ADODB.Recordset
    Private TbPermissoes As ADODB.Recordset

    ''' <summary>
    ''' Starts at zero until assigned.
    ''' </summary>
    Private Linha_Atual As Integer
    Private Vl_Parcela_Localizada As String

    Private Nr_Regime_Apuracao_Custo As Integer
    ''' <summary>
    ''' Starts False, with codigoCarteira at 0 and descricaoCarteira Nothing, until set.
    ''' </summary>
    Private geraDdaCarteira As Boolean
    Private codigoCarteira As Long
    Private descricaoCarteira As String

    Private Nr_Metodo_Recalcular_Parcelas As Integer

    ''' <summary>
    ''' Declared without bounds, both arrays are Nothing until ReDim or assignment.
    ''' </summary>
    Private Vetor_Dados_Atual() As String
    Private Vetor_Dados_Anterior() As String

    'banco de dados
    Private _contexto As BancoContexto

End Class
