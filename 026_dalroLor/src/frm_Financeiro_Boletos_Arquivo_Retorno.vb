' Declares the designer-managed controls and the private state of a Windows Forms form: grid
' columns, two panels of labelled text boxes and buttons, data-access objects, option flags and
' service references. No methods appear here, so the order in which these fields are filled and
' read is set elsewhere in the partial class.
Imports System.Data.OleDb
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Bibliotecas._Utils.BiMetodosExtensao
Imports Mivorio.Empresarial.Entities.Filiais
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Financeiro.Retorno
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Retorno
Imports Mivorio.FormBase
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These grid columns are declared WithEvents, so their events can be handled with Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents X_BOLETO_AGRUPADO As DataGridViewTextBoxColumn
    Friend WithEvents VL_PARCELA_ORIGINAL_TITULO_AGRUPADO As DataGridViewTextBoxColumn
    Friend WithEvents CD_RETORNO_BANCO As DataGridViewTextBoxColumn
    Friend WithEvents pnlContaGerencialCentroCusto As Panel
    Friend WithEvents lbl_Centro_Custo As Label
    Friend WithEvents txt_Centro_Custo As TextBox
    Friend WithEvents btn_Centro_Custo As Button
    Friend WithEvents Label19 As Label
    Friend WithEvents lbl_Conta_Gerencial As Label
    Friend WithEvents txt_Conta_Gerencial As TextBox
    Friend WithEvents btn_Conta_Gerencial As Button
    Friend WithEvents Label17 As Label
    ''' <summary>
    ''' The date range is entered in plain text boxes rather than date pickers, so any value typed
    ''' must be parsed before use.
    ''' </summary>
    Friend WithEvents pnlDataPagarme As Panel
    Friend WithEvents Label14 As Label
    Friend WithEvents txtDataFinalPagarme As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents txtDataInicialPagarme As TextBox
    Friend WithEvents Label8 As Label

    Private Lista_De_Bancos As FactoryBancos
    ''' <summary>
    ''' This is a classic ADO COM recordset, kept alongside the ADO.NET objects below.
    ''' </summary>
    Private TbPermissoes As ADODB.Recordset

    Private Ds_Titulos As DataSet

    ''' <summary>
    ''' A BindingSource sits between a data table and a bound grid, so sorting and current-row
    ''' changes go through it.
    ''' </summary>
    Private Bs_Titulos As BindingSource
    Private Dt_Adapter As OleDbDataAdapter
    Private Ds_Tabela As DataTable

    Private X_Custos_Parcelas As Boolean
    Private X_Lancar_Juros_Diferenca_Titulos_Agrupado As Boolean
    Private X_Boleto_Agrupado_CR As Long

    ''' <summary>
    ''' Declared as Byte rather than Boolean, so it can hold values other than 0 and 1.
    ''' </summary>
    Private Usa_Controle_Conta_Corrente As Byte
    Private Nr_Regime_Apuracao_Custo As Integer
    Private Cod_Conta_CTB_Juros_REC As String
    Private Cod_Historico_CTB_Juros_REC As String
    Private X_Lancar_Tarfica_Desconto As Boolean

    Private Cd_Banco_Corresponente As String

    ''' <summary>
    ''' Typed by its interface, so any implementation of the return service can be assigned here.
    ''' </summary>
    Private _servicoRetorno As Mivorio.Empresarial.Entities.Exportacoes.Retorno.IServicoRetorno

    ''' <summary>
    ''' Starts at 0 until assigned.
    ''' </summary>
    Private Linha_Atual As Integer

    Private _repositorioFinanceiro As Mivorio.Empresarial.Repositorio.Financeiro.FinanceiroRepositorio

    Private _buscaFilialServico As Mivorio.Empresarial.Negocios.Cadastros.BuscaFilialServico

    Private Cod_Banco_Arquivo As String

    Private ValidarCamposGrupoAtualizarSituacaoTitulo As Boolean

    Private utilizaPagarme As Boolean

End Class
