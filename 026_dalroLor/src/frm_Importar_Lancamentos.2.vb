' Holds the working state of a Windows form used for importing entries, plus its constructor and
' its disposal. The fields are filled in with their defaults when an instance is built: ADODB
' recordsets, a list of purchase requests, on/off options, tax rate strings, default warehouse
' values and repository objects. The form's other members read and change these fields, so they
' persist for the life of one form instance. The constructor builds the controls, and Dispose
' frees the component container before the base form cleans up.
Imports System.ComponentModel
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Modais
Imports Mivorio.Requisitor.Repositorio
Imports Microsoft.Web.WebView2.WinForms
Imports Microsoft.Web.WebView2.Core
Imports Newtonsoft.Json
Imports MRG.Controls.UI
Imports System.Data.SqlClient
Imports Mivorio.Modulos
Imports System.ComponentModel.DataAnnotations
Imports VelmeZa
Imports nMivorio.Feed
Imports nMivorio.Feed.Retorno
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Repositorio.Andamento
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Negocios.Documentos
Imports Mivorio.Empresarial.Negocios.Documentos.Transferencias
Imports Mivorio.Empresarial.Services.Notas
Imports Mivorio.Empresarial.Services
Imports Mivorio.Consumindo.API.Empresarial
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Adquirente
Imports Mivorio.Adquirente.TDD59

Partial Public Class frm_Importar_Lancamentos
    Inherits Form

    Private lstSolicitacaoCompra As List(Of Solicitacao_Compra) = New List(Of Solicitacao_Compra)
    ''' <summary>
    ''' Both recordsets are created, unopened, when the form is built, so they are never Nothing.
    ''' Any code that uses them still has to open them first.
    ''' </summary>
    Dim TbImportar_Faturamento As ADODB.Recordset = New ADODB.Recordset
    Dim TbPermissoes As ADODB.Recordset = New ADODB.Recordset
    Dim Caminho_Arquivo As String = ""
    Dim frm_Importar As String = ""
    Dim X_Desdobrar_Custo_Item As Boolean = False
    Dim _codigoUsuarioAutorizou As String = ""
    ''' <summary>
    ''' The options from here down have fixed defaults. Of the ones shown, the balance checks, quote
    ''' orders without authorization, exporting the order code to the note remarks, changing the
    ''' billing value and allowing warehouse users start as True. The rest start as False.
    ''' </summary>
    Private X_Validar_Saldo_Importacao_NF_Entrada As Boolean = True
    Private X_Validar_Saldo_Importacao_Ordem_Compra As Boolean = True
    Private X_Validar_Grade_Tributaria_Importacao_Ordem_Compra As Boolean = False
    Private X_Validar_Saldo_Importacao_Pedidos As Boolean = True
    Private X_Gera_OC_Qtd_Remanescente As Boolean = False
    Private Configuracao_Modulo As New List(Of Configuracao_Importar_Lancamentos)
    Private Objeto As New Serializar
    ''' <summary>
    ''' Runs as a field initializer, before the constructor body, so the path uses Codigo_Usuario's
    ''' value at that moment. For example, with user code 15 it becomes "&lt;app
    ''' folder&gt;\cfg_Importar_Lcto_15". The path does not follow later changes to the user code.
    ''' </summary>
    Dim Ds_Arquivo_Configuracao As String = My.Application.Info.DirectoryPath & "\" & "cfg_Importar_Lcto_" & Codigo_Usuario

    Dim Cd_Solicitacao As String = ""
    Dim Cd_Item_Solicitacao As String = ""
    Dim Ds_UF_Entidade As String = ""
    Dim Ds_UF_Filial As String = ""
    Dim Cod_CME As String = ""
    Dim Ds_CME As String = ""
    ''' <summary>
    ''' Tax rates are kept as strings. These start empty, while Al_PIS and Al_COFINS below start as
    ''' "0", so code that parses them must handle an empty value.
    ''' </summary>
    Dim Aliquota_ICMS As String = ""
    Dim Aliquota_ICMS_ST As String = ""
    Dim Aliquota_Margem_ST As String = ""
    Dim Aliquota_ISS As String = ""
    Dim Aliquota_INSS As String = ""
    Dim Aliquota_CSLL As String = ""
    Dim Aliquota_IRRF As String = ""
    Dim Pr_Reducao_ICMS As String = ""
    Dim Pr_Reducao_ICMSST As String = ""
    Dim Nr_Ordem_Compra As String = ""
    Dim Cod_Tipo_Documento As String = ""
    Dim Cod_Nota_Faturamento_Venda_Ordem As String = ""
    Dim Ds_Especie As String = ""
    Dim Ds_Marca As String = ""
    Private _listaImportacao As List(Of Integer) = New List(Of Integer)
    Dim Cod_Situacao_Orcamento As String = ""
    Dim X_Importar_Pedidos_Parcial As Boolean = False
    Dim Usa_Controle_por_Lote As Boolean = False
    Dim X_Deduzir_Desconto_Financeiro As Boolean = False
    Dim X_Gerar_Qualificacao_Fornecedor_Automaticamente_Importacao_OC As Boolean = False
    Dim Nr_Nota_Qualificacao_OC_Dentro_Prazo As Integer = 0
    Dim Nr_Nota_Qualificacao_OC_Atrasada As Integer = 0
    Dim X_Gerar_Ordem_Compra_Cotacao_SEM_Autorizacao As Boolean = True
    Dim Al_PIS As String = "0"
    Dim Al_COFINS As String = "0"
    Dim X_Reprocessar_IRRF_NF As Boolean = False
    Dim X_Exportar_Cod_Pedido_OBS_NF As Boolean = True
    Dim X_Regra_OBS_Gerar_NF As Boolean = False
    Dim X_Gerar_Saldo_Integral As Boolean = False
    ''' <summary>
    ''' This is the only Public field among those shown, so it can also be read or set from outside
    ''' the form.
    ''' </summary>
    Public X_Usa_Grade_Tributaria As Boolean = False
    Dim Cd_Importadores As New List(Of String)
    Private Ds_Pesquisa As DataSet = New DataSet
    Private Bs_Pesquisa As BindingSource = New BindingSource
    Dim Pr_Maximo_Desconto_Usuario As String = ""
    Private X_Altera_Valor_Faturamento As Boolean = True
    Private X_Permitir_Usuario_Almoxarifado As Boolean = True
    Private lancarNovasParcelasNotaEntrada As Boolean = False
    Private utilizaPlacaKmObsOS As Boolean = False
    Private VendedorTecnico As Boolean = False
    Private PermiteAlterarVendedor As Boolean = False
    Private Cod_Almoxarifado_Padrao As String = ""
    Private Ds_Almoxarifado_Padrao As String = ""
    Private repositorio As DBO.RepositorioBase = New DBO.RepositorioBase
    ''' <summary>
    ''' The material repository is built on the instance returned by
    ''' RepositorioBaseEmpresarial.ObterInstancia. The warehouse repository is built with its
    ''' parameterless constructor.
    ''' </summary>
    Dim MaterialRepositorio As MaterialRepositorio = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    Dim AlmoxarifadoRepositorio As AlmoxarifadoRepositorio = New AlmoxarifadoRepositorio
    Dim _codigoItemEnderecoEntrega As Integer = 0
    Dim validarFiliaisCarteiraPagamento As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form's Dispose still runs even if disposing the
        ' components throws.
        Try
            ' When disposing is False, only the base call runs and the component container is left
            ' alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
