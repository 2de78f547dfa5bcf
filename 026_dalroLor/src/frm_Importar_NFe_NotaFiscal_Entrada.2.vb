' Declares the state of a Windows Forms dialog whose class is split across partial files. Boolean
' option flags, text fields, datasets with binding sources, repositories and a list of integer
' codes all get their starting values when the form is created. The constructor then builds the
' controls, and Dispose frees the designer's components before the base form is disposed.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.UI
Imports dalroLor.frm_produto_icms_sintegra
Imports Mivorio.Empresarial.Entities.Functions

Partial Public Class frm_Importar_NFe_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Dim X_Somente_OC_Autorizada As Boolean = False
    Dim X_Validar_Quantidade_Importar_XML_Ordem_Compra As Boolean = False
    ''' <summary>
    ''' Only this flag and X_Permitir_Usuario_Almoxarifado start as True; the other Boolean options
    ''' start as False.
    ''' </summary>
    Dim X_Permite_Importar_Xml_Diferente As Boolean = True
    Dim X_Importar_Xml_Vinculado_Filial As Boolean = False
    Dim X_Gerar_Conferencia_Importar_XML As Boolean = False
    Dim X_Importar_Codigo_Barras As Boolean = False
    Dim X_Gera_Codigo_Barras_Produtos_Novos As Boolean = False
    Dim X_Permitir_Usuario_Almoxarifado As Boolean = True
    Dim X_Permitir_Importar_Multiplas_Ordens As Boolean = False
    Dim X_Pesquisa_Produto_Codigo_Barras_Xml As Boolean = False
    Dim X_Validar_Saldo_Importacao_NF_Entrada_Parcial As Boolean = False
    Dim X_Validar_Saldo_Importacao_OC_Parcial As Boolean = False
    Dim X_Verificar_Qtde_NF_OC_Importada As Boolean = False

    Dim Ds_Caminho_NFE As String = ""
    Dim Nr_CNPJ_Filial As String = ""
    Dim Nr_CNPJ_Destinatario As String = ""
    Dim Cod_Almoxarifado As String = ""
    Dim Cod_Lote As String = ""
    Dim Cod_Almoxarifado_Padrao As String = ""
    Dim Ds_Almoxarifado_Padrao As String = ""
    Dim DT_ENTRADA As String = ""
    Dim DT_ENTRADA_ATUAL As String = ""
    Dim DT_ENTRADA_XML As String = ""
    Dim Nr_Primeira_Data As Integer = 0
    Dim CodigoFornecedor As String = String.Empty
    Dim Cod_Fornecedor_Principal As String = ""
    ''' <summary>
    ''' These datasets and binding sources are created with the form, so they are never Nothing when
    ''' first read.
    ''' </summary>
    Dim Ds_Pesquisa_Item As New DataSet
    Dim Bs_Pesquisa_Item As New BindingSource
    Dim Ds_Pesquisa As DataSet = New DataSet()
    Dim Bs_Pesquisa As BindingSource = New BindingSource()
    Public Cd_Lote_Grid As String = ""

    Dim utilizarCodigoInternoImportacaoXML As Boolean = True
    Dim validarFiliaisCarteiraPagamento As Boolean = False

    Dim repositorio As New Mivorio.Empresarial.DBO.RepositorioBase
    ''' <summary>
    ''' The repository is built on whatever ObterInstancia returns at the moment the form is
    ''' created.
    ''' </summary>
    Dim MaterialRepositorio As New MaterialRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
    Dim AlmoxarifadoRepositorio As New AlmoxarifadoRepositorio
    ''' <summary>
    ''' Starts as an empty list rather than Nothing, so it can be read or added to without a null
    ''' check.
    ''' </summary>
    Dim _listaCodigosOrdensCompra As List(Of Integer) = New List(Of Integer)
    Dim Usa_Controle_por_Lote As Boolean = False

    ''' <summary>
    ''' The field initializers above run before InitializeComponent is called here.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the components throws; components
        ' is skipped when it is Nothing.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
