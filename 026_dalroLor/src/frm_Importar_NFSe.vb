' Declares the Windows Forms window that imports NFS-e service invoices, with its grid columns,
' input panels, fixed codes and the state its handlers share. Three repositories are built once
' per form from the shared base instance, and the two lists hold the invoice headers and their
' items between steps. The Zen query fields (stopwatch, interval, deadline and waiting flag) track
' a wait period for the Zen NFS-e query. The constructor only builds the controls, and field
' initializers have already run by then.
Imports System.ComponentModel
Imports System.Data.Entity
Imports System.Threading
Imports Mivorio.Empresarial.Bibliotecas.Enumeradores
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Dominio.Entidades.ImportacaoNfseFaturamento
Imports Mivorio.Empresarial.Negocios.Excecoes
Imports Mivorio.Empresarial.Negocios.Integracoes.Zen.ConsultaNfse
Imports Mivorio.Empresarial.Repositorio.Fiscal
Imports dalroLor.dalroLorClasses

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Importar_NFSe
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base Dispose still runs even if disposing the component
        ' container throws.
        Try
            ' When disposing is False, the call comes from the finalizer, so managed components
            ' are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new control to a
    ''' field moves those handlers to it.
    ''' </summary>
    Friend WithEvents lbl_SubGrupo As Label
    Friend WithEvents txt_Unidade As TextBox
    Friend WithEvents LabelUnidade As Label
    Friend WithEvents btn_Unidade As Button
    Friend WithEvents lbl_Unidade As Label
    Friend WithEvents bar_Menu_Similares As ContextMenuStrip
    Friend WithEvents btn_Vincular_Produtos_Semelhantes As ToolStripMenuItem
    Friend WithEvents CodigoServicoSistema As DataGridViewTextBoxColumn
    Friend WithEvents CodigoServicoArquivo As DataGridViewTextBoxColumn
    Friend WithEvents Observacao As DataGridViewTextBoxColumn
    Friend WithEvents ValorUnitario As DataGridViewTextBoxColumn
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents cmbLayout As ComboBox
    Friend WithEvents pnlLayout As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lab_DtInicial As Label
    Friend WithEvents lab_DtFinal As Label
    Friend WithEvents txt_dataInicialZen As TextBox
    Friend WithEvents txt_dataFinalZen As TextBox
    Friend WithEvents LblTimerZen As Label
    Friend WithEvents btnConsultaNfeZen As Button
    Friend WithEvents toolTipAvisoZen As ToolTip
    Friend WithEvents pnlObra As Panel
    Friend WithEvents txtObra As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents btnObra As Button
    Friend WithEvents lblObra As Label
    Friend WithEvents pnlCentrodeCusto As Panel
    Friend WithEvents txtCentroCusto As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents btnCentroCusto As Button
    Friend WithEvents lblCentroCusto As Label
    Friend WithEvents pnlContaGerencial As Panel
    Friend WithEvents lblContaGerencial As Label
    Friend WithEvents btnContaGerencial As Button
    Friend WithEvents Label44 As Label
    Friend WithEvents txtContaGerencial As TextBox
    ''' <summary>
    ''' These grid columns hold one invoice per row, and the check box column marks a duplicated
    ''' invoice.
    ''' </summary>
    Friend WithEvents Id As DataGridViewTextBoxColumn
    Friend WithEvents NotaDuplicada As DataGridViewCheckBoxColumn
    Friend WithEvents Documento As DataGridViewTextBoxColumn
    Friend WithEvents Serie As DataGridViewTextBoxColumn
    Friend WithEvents DataEmissao As DataGridViewTextBoxColumn
    Friend WithEvents CodigoCliente As DataGridViewTextBoxColumn
    Friend WithEvents NomeCliente As DataGridViewTextBoxColumn
    Friend WithEvents ValorTotal As DataGridViewTextBoxColumn
    Friend WithEvents CpfCnpjCliente As DataGridViewTextBoxColumn
    Friend WithEvents ChaveNfse As DataGridViewTextBoxColumn

#Region " Constantes "

    ''' <summary>
    ''' Fixed codes and table names used by the import; changing one changes the values the import
    ''' writes.
    ''' </summary>
    Private Const CODIGO_GENERO_SERVICO As Integer = 99
    Private Const CODIGO_ORIGEM_MATERIAL_PADRAO As Integer = 0
    Private Const CODIGO_TIPO_SERVICO_PADRAO As String = "99"
    Private Const ESPECIE_DOCUMENTO_NFSE As String = "NFSE"
    ''' <summary>
    ''' Zero-based index of the series column in the grid, so any reordering of grid columns must
    ''' keep the series column at position 2.
    ''' </summary>
    Private Const INDICE_COLUNA_SERIE As Integer = 2
    ''' <summary>
    ''' Names of the temporary header and item tables.
    ''' </summary>
    Private Const NOME_TABELA_TMP_HEADER As String = "TMP_NFE_IMPORTAR"
    Private Const NOME_TABELA_TMP_ITENS As String = "TMP_NFE_IMPORTAR_ITENS"
    Private Const ORIGEM_DADOS_COMPRA As Integer = 16
    Private Const ORIGEM_DADOS_NOTA_FATURAMENTO As Integer = 14
    Private Const SITUACAO_TRIBUTARIA_SERVICO_ECF As String = "I"
    Private Const TIPO_PAGAMENTO_PRAZO As Integer = 1

#End Region

#Region " Campos "

    ''' <summary>
    ''' ReadOnly, so each repository keeps the instance returned by ObterInstancia when the form was
    ''' built, for the life of the form.
    ''' </summary>
    Private ReadOnly _materialRepositorio As New Mivorio.Empresarial.Repositorio.Materiais.MaterialRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
    Private ReadOnly _repositorioFinanceiro As New Mivorio.Empresarial.Repositorio.Financeiro.FinanceiroRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
    Private ReadOnly _repositorioUsuario As New Mivorio.Empresarial.Repositorio.Usuarios.UsuarioRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
    ''' <summary>
    ''' Stays Nothing until assigned, so any use must come after it is set.
    ''' </summary>
    Private _contexto As Mivorio.Empresarial.BD.BancoContexto
    Private _integracaoZen As Mivorio.Empresarial.Negocios.Integracoes.Zen.IntegracaoZenServico

    ''' <summary>
    ''' Created empty here, so items can be added without a Nothing check.
    ''' </summary>
    Private _listaNfseImportacao As New List(Of NfseImportacao)
    Private _listaNfseImportacaoItens As New List(Of NfseImportacaoItem)
    Private _stopWatchPesquisaZen As Stopwatch
    Private _timerPesquisaZenIntervalo As TimeSpan
    ''' <summary>
    ''' Evaluated when the form is constructed, so the deadline counts from form creation: with a
    ''' setting of 5 minutes and a form opened at 10:00, it is 10:05.
    ''' </summary>
    Private _tempoRestantePesquisaZen As Date = Date.Now.AddMinutes(Variaveis._tempoFixoPesquisaZen)

    ''' <summary>
    ''' Starts False, so no wait is in force when the form opens.
    ''' </summary>
    Private _isTempoEsperaPesquisaZen As Boolean = False
    ''' <summary>
    ''' An empty string means no folder has been chosen yet.
    ''' </summary>
    Private _ultimoDiretorioSelecionado As String = ""

    ''' <summary>
    ''' Both start False, so cost center and management account are optional until set otherwise.
    ''' </summary>
    Private _centroCustoObrigatorio As Boolean = False
    Private _contaGerencialObrigatorio As Boolean = False

    ''' <summary>
    ''' Nothing until customer data is loaded.
    ''' </summary>
    Private _dadosCliente As DadosClienteSimplificado

#End Region

#Region " Construtores "

    ''' <summary>
    ''' InitializeComponent must run before any control is touched, since it creates every
    ''' WithEvents control.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

    End Sub

#End Region

End Class
