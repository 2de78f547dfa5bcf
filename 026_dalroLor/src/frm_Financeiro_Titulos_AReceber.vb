' Declares the WithEvents controls and private state fields of a partial Windows Forms form class,
' with no logic of its own.
Imports ADODB
Imports System.Drawing.Printing
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Enderecos
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios.Integracoes.PagarMe
Imports System.Net.Mail
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio.Financeiro

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Financeiro_Titulos_AReceber
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container the Windows Forms designer uses to track components so they can be disposed along
    ''' with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents txt_Cta_Gerencial As System.Windows.Forms.TextBox
    Friend WithEvents lab_Cta_Gerencial As System.Windows.Forms.Label
    Friend WithEvents btn_Cta_Gerencial As System.Windows.Forms.Button
    Friend WithEvents lbl_Cta_Gerencial As Label
    Friend WithEvents pnl_TabelaContabil As Panel
    Friend WithEvents txt_TabelaContabil As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents btn_TabelaContabil As Button
    Friend WithEvents lbl_TabelaContabil As Label
    Friend WithEvents txt_DtCompetencia As TextBox
    Friend WithEvents Label7 As Label

#Region "Propriedades da Classe"
    ''' <summary>
    ''' Until assigned, these Boolean flags read False and the Integer reads zero.
    ''' </summary>
    Private X_Alterou_Valores As Boolean
    Private X_Nota_Faturamento As Boolean
    Private Nr_Regime_Apuracao_Custo As Integer
    Private X_Detalhar_Custos_Automatico As Boolean

    Private X_Conta_Credito_Obrigatorio As Boolean
    Private X_Conta_Debito_Obrigatorio As Boolean
    Private X_Historico_Obrigatorio As Boolean

    ''' <summary>
    ''' Being a String, this starts as Nothing rather than an empty string.
    ''' </summary>
    Private nr_Metodo_Recalcular_Parcelas As String

    ''' <summary>
    ''' Both service references start as Nothing, so calling a member on either before it is
    ''' assigned throws NullReferenceException.
    ''' </summary>
    Private _repositorioFinanceiro As FinanceiroRepositorio
    Private integracaoPagarMeServico As IntegracaoPagarMeServico


#End Region

#Region "Campos de controle para recuperar número do último documento enviado e contas para copiar"
    'critério para copiar documento 568308
#End Region

#Region "Campos Privados"

    Private _contexto As BancoContexto
    ''' <summary>
    ''' Despite its name, this holds a BuscaFinanceiroServico and is separate from the
    ''' FinanceiroRepositorio stored in _repositorioFinanceiro.
    ''' </summary>
    Private _financeiroRepositorio As BuscaFinanceiroServico

#End Region


End Class
