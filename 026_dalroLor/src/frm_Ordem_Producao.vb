' Declares part of a form class that holds its working state in fields: a service object, three
' ADODB recordsets, Boolean flags, two string arrays and a loaded record. It also defines the
' constructor and the disposal that releases the form's designer components.
Imports ADODB
Imports System.Data.Linq.SqlClient
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.BD.Tabelas
Imports dalroLor.modRotinasGenericas
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design.Dtos.Estoque
Imports Mivorio.Empresarial.Design.Filtros.Estoque
Imports Mivorio.Empresarial.Design.ViewModels.Estoque
Imports System.Linq.Expressions
Imports Mivorio.Empresaria.DBO.Tabelas
Imports System.Windows.Forms
Imports Microsoft.Web.WebView2
Imports Microsoft.Web.WebView2.WinForms
Imports Microsoft.Web.WebView2.Core

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Ordem_Producao
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Field initializers run before the constructor body, so the service takes the user, branch
    ''' and company codes from Variaveis as they are when the form is created.
    ''' </summary>
    Private _ordemProducaoServico As New Mivorio.Empresarial.Negocios.Estoque.OrdemProducaoServico(Variaveis.Codigo_Usuario, Variaveis.Codigo_Filial, Variaveis.Codigo_Empresa, RepositorioBaseEmpresarial.ObterInstancia)
    Private TbOrdem_Producao As New ADODB.Recordset
    Private TbOrdem_Producao_Total As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset
    Private X_Alterou_Valores As Boolean
    Private Ds_Regra As String = ""
    ''' <summary>
    ''' Flags with no initializer start as False, while X_Valida_Estoque_Somente_Pedidos and
    ''' X_Validar_Produto_Consumo start as True.
    ''' </summary>
    Private X_Valida_Estoque As Boolean
    Private X_Valida_Estoque_Somente_Pedidos As Boolean = True
    Private X_Gerar_OP_Diferenca_Qtde_Solicitada As Boolean = False
    Private X_Padrao_Atualiza_Ficha_Tecnica As Boolean = False
    Private X_Validar_Produto_Consumo As Boolean = True
    Private X_Validar_Lote As Boolean
    Private X_Validar_Almoxarifado As Boolean
    ''' <summary>
    ''' Both arrays start with a single element at index 0.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String
    Private quantidadeEstoque As String
    Private _ordemProducao As Mivorio.Empresarial.BD.Tabelas.OrdemProducao

    ''' <summary>
    ''' InitializeComponent runs only after every field initializer above has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the components throws.
        Try
            ' Components are released only on an explicit dispose, and only if the container was
            ' created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
