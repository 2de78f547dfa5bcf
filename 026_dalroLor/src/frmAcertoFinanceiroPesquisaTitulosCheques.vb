' Designer-generated part of a Windows Forms form, declaring its label and the per-instance
' fields: two Long codes, a Date, default integer and percentage values, a Boolean flag, and
' movement and operation kinds.
Imports dalroLor.nMivorio.Agregador.IntegracaoContabil.Modelo.Extrator
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Fachada
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAcertoFinanceiroPesquisaTitulosCheques
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class bind to the label's events through Handles clauses.
    ''' </summary>
    Friend WithEvents lblOperacao As System.Windows.Forms.Label

    Private _codigoAcertoFinanceiro As Long
    Private _codigoClienteAcertoFinanceiro As Long
    Private _dataBaseJuros As Date
    Private _numeroDiasToleranciaPadrao As Integer
    Private _percentualJurosPadrao As Double
    Private _percentualMultaPadrao As Double
    Private _validarFiliaisCarteiraFormaPagamento As Boolean
    ''' <summary>
    ''' These two fields are public, so code outside the form can set them directly.
    ''' </summary>
    Public tipoMovimentacao As TipoMovimentacao
    Public tipoOperacao As TipoOperacao

End Class
