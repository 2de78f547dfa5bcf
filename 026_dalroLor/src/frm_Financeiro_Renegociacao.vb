' Declares the fields of a Windows Forms renegotiation form: three groups of text box, label and
' button for wallet, payment method and checking account, plus an OLE DB data adapter, a finance
' repository, a PagarMe integration service and a database context.
Imports System.ComponentModel
Imports System.Text
Imports Mivorio.Empresarial.Entidades
Imports Mivorio.Empresarial.Entidades.Integracao.PagarMe.Request
Imports Mivorio.Empresarial.Entidades.Integracao.PagarMe.Response
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.Negocios.Integracoes.PagarMe

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Financeiro_Renegociacao
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each group pairs a text box with a label and a button, and WithEvents lets methods handle
    ''' their events through Handles clauses.
    ''' </summary>
    Friend WithEvents txtCarteiraRenegociacao As TextBox
    Friend WithEvents lblCarteiraRenegociacao As Label
    Friend WithEvents btnCarteiraRenegociacao As Button
    Friend WithEvents Label20 As Label
    Friend WithEvents txtFormaPagamentoRenegociacao As TextBox
    Friend WithEvents lblFormaPagamentoRenegociacao As Label
    Friend WithEvents btnFormaPagamentoRenegociacao As Button
    Friend WithEvents Label30 As Label
    Friend WithEvents txtContaCorrenteRenegociacao As TextBox
    Friend WithEvents lblContaCorrenteRenegociacao As Label
    Friend WithEvents btnContaCorrenteRenegociacao As Button
    Friend WithEvents Label24 As Label

    ''' <summary>
    ''' This works through an OLE DB connection, which is separate from _contexto below.
    ''' </summary>
    Private Dt_Adapter As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' This is a Byte, not a Boolean, so it holds values from 0 to 255.
    ''' </summary>
    Private Usa_Controle_Conta_Corrente As Byte
    Private Tipo_Dados As String

    ''' <summary>
    ''' These reference fields are Nothing until assigned, so using them before assignment throws a
    ''' NullReferenceException.
    ''' </summary>
    Private _repositorioFinanceiro As Mivorio.Empresarial.Repositorio.Financeiro.FinanceiroRepositorio
    Private integracaoPagarMeServico As Mivorio.Empresarial.Negocios.Integracoes.PagarMe.IntegracaoPagarMeServico
    Private _contexto As Mivorio.Empresarial.BD.BancoContexto

End Class
