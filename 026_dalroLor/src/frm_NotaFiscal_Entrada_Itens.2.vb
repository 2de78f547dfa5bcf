' Holds the state for the purchase-invoice entry items form: ADODB recordsets, default warehouse
' and tax-grid settings, change flags for the reform tax bases, and repositories and services for
' materials, warehouses, lots, purchase notes and tax classification. The services are built as
' field initializers, so they exist before the constructor calls InitializeComponent. Dispose
' releases the designer components and then the base form.
Imports System.Data.SqlClient
Imports ADODB
Imports AutoMapper
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Repositorio.Faturamentos.NotaCompra
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.UI.Formularios
Imports Mivorio.Empresarial.UI.Painel
Imports Mivorio.Empresarial.UI.Utilitarios
Imports MivorioEmpresarialEntities.Utils
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Ninject
Imports MivorioEmpresarialEntities.Contabilidade
Imports Mivorio.Empresarial.Negocios.Contabilidade

Partial Public Class frm_NotaFiscal_Entrada_Itens
    Inherits System.Windows.Forms.Form

    Dim TbNFEntradaItens As ADODB.Recordset = New ADODB.Recordset
    Dim TbNFEntrada_Total As ADODB.Recordset = New ADODB.Recordset
    Private TbPermissoes As ADODB.Recordset = New ADODB.Recordset

    Private Cod_Almoxarifado_Padrao As String = ""
    Private Ds_Almoxarifado_Padrao As String = ""
    Private X_Permitir_Usuario_Almoxarifado As Boolean = True

    Private X_Usa_Grade_Tributaria As Boolean = False
    ''' <summary>
    ''' Declared as String but given numeric 0, which VB converts implicitly to the text "0"; the
    ''' two ICMS grid rates below start the same way.
    ''' </summary>
    Private Nr_PrMargem_ST_Ajustavel As String = 0
    Private Al_Icms_Grade As String = 0
    Private Al_Icms_st_Grade As String = 0
    Private Al_PIS As String = "0"
    Private Al_COFINS As String = "0"

    ''' <summary>
    ''' Boolean fields given 0 start as False through implicit conversion.
    ''' </summary>
    Private X_Alterou_Base_Imposto_Seletivo As Boolean = 0
    Private X_Alterou_Base_IbsCbs As Boolean = 0

    Dim Nr_Ordem_Itens As Integer = 0
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    Dim X_Detalhar_Desdobramento_Custos_Itens_Nota_Compra As Boolean = False

    ''' <summary>
    ''' Declared with upper bound 0, so each array starts with one empty slot.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    Private LotesIndisponiveis As New List(Of Produto)

    Private _materialRepositorio As New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    Private AlmoxarifadoRepositorio As AlmoxarifadoRepositorio = New AlmoxarifadoRepositorio

    ''' <summary>
    ''' Company and branch codes go through CInt once, when the form is created, so the lot service
    ''' keeps those values for the form's lifetime; its origin is fixed to CompraNfe.
    ''' </summary>
    Private _loteServico As LoteServico = New LoteServico(CType(IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)(), Mivorio.Empresarial.BD.BancoContextoBase), RepositorioBaseEmpresarial.ObterInstancia, CInt(Variaveis.Codigo_Empresa), CInt(Variaveis.Codigo_Filial), Fcp.[Enum].OrigemLancamento.CompraNfe)
    Private ReadOnly _entradaRepositorio As New NotaCompraRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    Private _reformaTributariaServico As New ReformaTributariaServico(RepositorioBaseEmpresarial.ObterInstancia, CType(IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)(), Mivorio.Empresarial.BD.BancoContextoBase))
    Private _classificacaoTributariaServico As ClassificacaoTributariaServico = New ClassificacaoTributariaServico(IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)())

    'Exigido pelo Windows Form Designer

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form dispose even if disposing the components throws.
        Try
            ' Components are released only on an explicit Dispose, not during finalization, and
            ' only when the designer created any.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
