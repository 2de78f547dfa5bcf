' Declares part of a designer-generated Windows Forms window, holding its input controls as fields
' alongside a permissions recordset, a current-value holder and three byte code constants.
Imports nMivorio.Servicos.Bibliotecas.ConfiguracoesIntegracoes.Corporativo
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.Enumeracoes
Imports Mivorio.Empresarial.Design.Enumeracoes.EmpresaIntegracaoConfiguracao
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.UI

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmEmpresaIntegracaoConfiguracao
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods declared with Handles on these fields receive their events;
    ''' assigning a new control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents txtFormaPagamentoValeCombustivel As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btnFormaPagamentoValeCombustivel As Button
    Friend WithEvents lblFormaPagamentoValeCombustivel As Label
    Friend WithEvents cmbAgruparDuplicatasCartao As ComboBox
    Friend WithEvents cmbImportarLancamentos As ComboBox
    Friend WithEvents txtGeraisFilial As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cmbAtualizarTitulos As ComboBox
    Friend WithEvents Label4 As Label

#Region " Mudam "

    ''' <summary>
    ''' Not initialized here, so it stays Nothing until something assigns an ADODB recordset.
    ''' </summary>
    Private _tbPermissoes As ADODB.Recordset

#End Region

#Region " Códigos dos Menus para Tratamento de Permissões Especiais de Acesso "
    ''' <summary>
    ''' Typed Object, so it accepts any value.
    ''' </summary>
    Private codigoAtual As Object
    ''' <summary>
    ''' The three codes are distinct Byte values, 1 through 3.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 2
    Private Const LOCALIZAR_REGISTRO As Byte = 3
#End Region
End Class
