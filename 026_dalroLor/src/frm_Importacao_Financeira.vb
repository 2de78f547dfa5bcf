' Declares a Windows Forms form's child controls and its private working state, and wires
' construction and disposal. The constructor builds the controls through InitializeComponent, and
' Dispose frees the designer's component container before handing off to the base Form.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Newtonsoft.Json.Linq
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design.ObjetosDeValor
Imports Mivorio.Empresarial.Dominio.ObjetosDeValor
Imports Mivorio.Empresarial.Dominio.ObjetosDeValor.Cadastros
Imports Mivorio.Empresarial.Dominio.ObjetosDeValor.ImportacaoDados
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoBigData.Commom
Imports Mivorio.Empresarial.TalsaRo.Dados
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.UI

Imports Mivorio.Empresarial.Dominio.ObjetosDeValor.cadastros.Financeiro

Imports IBaixa = Mivorio.Empresarial.Dominio.ObjetosDeValor.Contratos.Importar.IBaixa

Imports IEstrategia = Mivorio.Empresarial.Dominio.ObjetosDeValor.Contratos.Importar.IEstrategia

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Importacao_Financeira
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents, so any handler with a Handles clause on these controls attaches when
    ''' InitializeComponent assigns them.
    ''' </summary>
    Friend WithEvents pnl_TblContabil As Panel
    Friend WithEvents txtTabelaContabil As TextBox
    Friend WithEvents lblTabelaContabil As Label
    Friend WithEvents btnTabelaContabil As Button
    Friend WithEvents LabelTblContabil As Label
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents pnl_Valores As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents lbl_Vl_Pagamento_Recebimento_Selecionado As Label
    Friend WithEvents lbl_Vl_Saldo_Selecionado As Label
    Friend WithEvents lbl_Qtd_TitulosSelecionados As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents pnl_BaixarAdiantamentoEntidade As Panel
    Friend WithEvents cmb_Baixar_Adiantamento_Entidade As ComboBox
    Friend WithEvents lab_Baixar_Adiantamento_Entidade As Label

    ''' <summary>
    ''' Typed through the IBaixa alias imported above, so any object implementing that contract can
    ''' be held here.
    ''' </summary>
    Private Lancamento As IBaixa

    ''' <summary>
    ''' The binding source and dataset are created along with the form instance, so they are never
    ''' Nothing when later code binds to them.
    ''' </summary>
    Private Bs_Pesquisa As New BindingSource
    Private Ds_Pesquisa As New DataSet
    ''' <summary>
    ''' These strings start empty rather than Nothing, unlike Cod_Fornecedor and Ds_UF_Entidade
    ''' below, which start as Nothing.
    ''' </summary>
    Private Ds_Tipo_Importacao As String = ""
    Private Ds_View As String = ""
    Private Filtro As String = ""
    Private Nr_CNPJ_Filial As String = ""
    Private SqlPesq As String = ""
    Private txt_Foco_Atual As New TextBox
    Private Usa_Controle_Conta_Corrente As Integer
    Private Cod_Fornecedor As String
    Private Ds_Caminho_Arquivo As String = ""
    Private Ds_UF_Entidade As String
    Private Nr_Regime_Apuracao_Custo As Integer
    ''' <summary>
    ''' Both lists start empty, so counting or adding needs no null check.
    ''' </summary>
    Private listaLancamentoComAdiantamento As New List(Of Int32)
    Private listaLancamentoSemAdiantamento As New List(Of Int32)
    ''' <summary>
    ''' Not instantiated here, so it stays Nothing until something assigns it.
    ''' </summary>
    Private DesdobramentosCustos As List(Of ImportacaoDesdobramentoCustos)

    Private _buscaFinanceiroServico As BuscaFinanceiroServico
    Private _financeiroRepositorio As FinanceiroRepositorio
    Private _contexto As BancoContextoBase

    ''' <summary>
    ''' Every WithEvents control is Nothing until InitializeComponent runs, so no control may be
    ''' touched before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Form release its handle even if disposing the container
        ' throws.
        Try
            ' The container is released only on an explicit Dispose call, not from the finalizer,
            ' and only if the designer created one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
