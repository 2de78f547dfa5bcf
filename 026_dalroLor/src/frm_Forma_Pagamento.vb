' Declares the fields of a Windows Forms form: controls exposed as Friend WithEvents fields, plus
' three private fields holding a data adapter, a financial repository and a byte value. The
' WithEvents declarations let handlers in the class bind to these controls through Handles
' clauses. The three private fields start at their default values, Nothing or zero, until code
' assigns them.
Imports System.Runtime.InteropServices
Imports dalroLor.Enumeradores
Imports System.Security.Cryptography
Imports AutoMapper
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.IntegracaoBigData

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Forma_Pagamento
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these are WithEvents fields, assigning a new object to one of them detaches any
    ''' Handles-bound handlers from the old instance and attaches them to the new one. Friend makes
    ''' them reachable from other code in the same assembly.
    ''' </summary>
    Friend WithEvents cmb_GerarDiferencaPrimeiraParcela As ComboBox
    Friend WithEvents labelGerarDiferencaPrimeiraParcela As Label
    Friend WithEvents txtFilial As TextBox
    Friend WithEvents lab_Filial As Label
    Friend WithEvents btn_Filial As Button
    Friend WithEvents lblFilial As Label
    Friend WithEvents cmb_Tipo_Pagamento_NFCe As ComboBox
    Friend WithEvents Label50 As Label
    Friend WithEvents chkPadraoTipoPagamento As CheckBox
    Friend WithEvents cmbParcelamento As ComboBox
    Friend WithEvents Label62 As Label
    ''' <summary>
    ''' This field is a ToolStripMenuItem rather than a Control, so it belongs to a ToolStrip's
    ''' Items collection and not to any Controls collection.
    ''' </summary>
    Friend WithEvents btnIntervalosPercentuais As ToolStripMenuItem
    Friend WithEvents txtBandeira As TextBox
    Friend WithEvents lblBandeira As Label
    Friend WithEvents btnBandeira As Button
    Friend WithEvents Label64 As Label
    Friend WithEvents cbxFormaPagamentoEcommerce As ComboBox
    Friend WithEvents Label63 As Label
    Friend WithEvents ckxPadraoEcommerce As CheckBox
    Friend WithEvents Panel36 As Panel
    Friend WithEvents Label65 As Label
    Friend WithEvents lblCarteiraDigital As Label
    Friend WithEvents btnCarteiraDigital As Button
    Friend WithEvents txtCarteiraDigital As TextBox
    Friend WithEvents Panel37 As Panel
    Friend WithEvents cmbExibirQrCode As ComboBox
    Friend WithEvents Label67 As Label
    Friend WithEvents Label66 As Label
    Friend WithEvents cmbTransacaoDadosPos As ComboBox
    Friend WithEvents Panel38 As Panel
    Friend WithEvents txt_PrJuro_Composto As TextBox
    Friend WithEvents Label68 As Label
    Friend WithEvents cmb_Somar_Total_FCP_ST_Primeira_Parcela As ComboBox
    Friend WithEvents Label69 As Label
    Friend WithEvents Label71 As Label
    Friend WithEvents Label70 As Label
    Friend WithEvents btnTabelaContabil As Button
    Friend WithEvents txtTabelaContabil As TextBox
    Friend WithEvents lblTabelaContabil As Label
    Friend WithEvents Label72 As Label
    Friend WithEvents Label73 As Label
    Friend WithEvents lbl_ContaCorrente As Label
    Friend WithEvents btnContaCorrente As Button
    Friend WithEvents txt_ContaCorrente As TextBox
    Friend WithEvents cmbGerarNFCE As ComboBox
    Friend WithEvents Label74 As Label
    Friend WithEvents Panel40 As Panel
    Friend WithEvents Label75 As Label
    Friend WithEvents cmbIgnorarContabilizacaoFinanceira As ComboBox
    Friend WithEvents Label76 As Label
    Friend WithEvents chkVincularPagamentoDfe As CheckBox

#Region "VARIAVEIS"

    ''' <summary>
    ''' Dim at class level makes this field Private. It stays Nothing until assigned, so any member
    ''' access before then raises a NullReferenceException.
    ''' </summary>
    Dim Dt_Adapter As System.Data.OleDb.OleDbDataAdapter
    Private _repositorioFinanceiro As FinanceiroRepositorio
    ''' <summary>
    ''' As a Byte this field holds only 0 to 255 and starts at 0; converting a value outside that
    ''' range into it raises an OverflowException.
    ''' </summary>
    Dim Usa_Controle_Conta_Corrente As Byte

#End Region

End Class
