' Declares the designer-held part of a Windows Forms form: text boxes and labels for a date range
' and a number range, a toolbar button, and grid columns (a check box column, text columns and a
' button column), plus private fields for a database context, repositories, services, per-note
' values and Boolean flags.
Imports WebService_S14
Imports WebService_ABRASF
Imports System.Net.Mail
Imports dalroLor.nfe
Imports System.Data.OleDb
Imports nMivorio.Feed
Imports Mivorio.Empresarial.Bibliotecas.Parametros
Imports Mivorio.Empresarial.Servico.EntidadeAplicacao.Parametros
Imports Mivorio.Empresarial.Servico.DocumentosEdoc
Imports Mivorio.Empresarial.Bibliotecas.Classes
Imports Mivorio.Empresarial.Repositorio.Entidades.EntidadeServicos
Imports Mivorio.Empresarial.Repositorio.Suporte.Tag.Interfaces
Imports Mivorio.Empresarial.Repositorio.Entidades
Imports Mivorio.Empresarial.Entities.Faturamento.Enumerados
Imports Mivorio.Empresarial.Entities.Compras.Enumerados
Imports Mivorio.Empresarial.Repositorio.Compras.NotaFiscalServico
Imports linq2db
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas
Imports Mivorio.Empresarial.Repositorio.Preferencias
Imports Mivorio.Empresarial.Repositorio.Preferencias.Interfaces
Imports Mivorio.Empresarial.Repositorio.Interplugin.Interfaces
Imports Mivorio.Empresarial.IntegracaoBigData.Models
Imports Mivorio.Empresarial.Negocios.DocumentosEletronicos.Enumerados
Imports Mivorio.Empresarial.Utilitarios.Extensoes
Imports Mivorio.Empresarial.Entities.Constantes
Imports Mivorio.Empresarial.Entities.Faturamento.Vendas
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Compras

Imports System.ComponentModel


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Outras_Notas_Dinamico
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these controls are declared WithEvents, any method in the partial class can bind to
    ''' their events with a Handles clause without calling AddHandler.
    ''' </summary>
    Friend WithEvents txt_DtLancamento_Inicial As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txt_NrInicial As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents txt_NrFinal As TextBox
    Friend WithEvents txt_DtLancamento_Final As TextBox
    Friend WithEvents Label14 As Label
    ''' <summary>
    ''' A ToolStripButton raises Click through its owning ToolStrip, so a Handles clause on this
    ''' field receives those clicks.
    ''' </summary>
    Friend WithEvents btnConsultaLote As ToolStripButton
    ''' <summary>
    ''' As a DataGridViewCheckBoxColumn, each row's cell holds a Boolean-style value that code can
    ''' read to tell which rows are checked.
    ''' </summary>
    Friend WithEvents X_TRANSMITIR As DataGridViewCheckBoxColumn
    Friend WithEvents CD_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents DT_CADASTRO As DataGridViewTextBoxColumn
    Friend WithEvents CD_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_FANTASIA_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents DS_CARTEIRA As DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMA_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_ESPECIE_NF As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents X_INTEGRADO_EDOC As DataGridViewTextBoxColumn
    Friend WithEvents CD_STATUS_NFE_RETORNO As DataGridViewTextBoxColumn
    Friend WithEvents DS_STATUS_NFE_RETORNO As DataGridViewTextBoxColumn
    Friend WithEvents NR_CHAVE_NFE As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn
    ''' <summary>
    ''' Clicks on cells of a DataGridViewButtonColumn reach the owning grid's CellContentClick
    ''' event, not this column, so any handling belongs on the grid.
    ''' </summary>
    Friend WithEvents BTN_VISUALIZAR_FALHA_VALIDACAO As DataGridViewButtonColumn
    Friend WithEvents CD_SERIE_NF As DataGridViewTextBoxColumn
    Friend WithEvents DS_ERRO_VALIDACAO As DataGridViewTextBoxColumn
    Friend WithEvents CD_STATUS_NFSE As DataGridViewTextBoxColumn

    ''' <summary>
    ''' These service and repository references stay Nothing until assigned, so any member that uses
    ''' them must run after they are set.
    ''' </summary>
    Private _contexto As Mivorio.Empresarial.BD.BancoContexto
    Private _buscaOutrasNotasServico As BuscarOutrasNotasServico
    Private _codigoUltimaTransferencia As Integer
    Private _nfseRepositorio As Mivorio.Empresarial.Repositorio.Faturamentos.NfseRepositorio
    Private _filialRepositorio As FilialRepositorio.FilialRepositorio
    ''' <summary>
    ''' These scalars start at their language defaults until assigned: 0 for the Integer and Decimal
    ''' fields, Nothing for the String, and DateTime.MinValue for the DateTime fields.
    ''' </summary>
    Private _tipoDocumentoNf As Integer
    Private _filialNf As Integer
    Private _documentoFiscalNf As String
    Private _codigoNotaFaturamento As Integer
    Private _dataEmissaoNf As DateTime
    Private _dataLancamentoNf As DateTime
    Private _valorFreteNf As Decimal
    Private _valorFreteFob As Decimal
    Private _valorTotalNf As Decimal
    Private _entidadeNf As Integer

    ''' <summary>
    ''' In a class, Dim declares a Private field, so these behave the same as the Private fields
    ''' above. The Boolean flags start as False.
    ''' </summary>
    Dim Dt_Adapter As OleDbDataAdapter
    Dim X_Usa_Restricao As Boolean
    Dim X_OBS_Carteira_NF As Boolean
    Dim X_OBS_FrPagto_NF As Boolean
    Dim X_OBS_Vendedor_NF As Boolean
    Dim X_Agrupar As Boolean
    Dim X_Gera_Creditos As Boolean
    ''' <summary>
    ''' Like the other reference fields, these two remain Nothing until assigned.
    ''' </summary>
    Private _validacaoFormaPagamento As Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento
    Private _lancamentoServico As Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico
End Class
