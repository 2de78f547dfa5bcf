' Holds the form's state as fields set up at construction: ADODB recordsets, a dataset with its
' binding source, default codes and flags, rate values kept as strings, and paired
' current/previous string arrays. The constructor only builds the designer controls, and Dispose
' releases the component container before the base form's own cleanup.
Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Imports ADODB
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD

Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Repositorio.Fornecedores

Partial Public Class frm_Requisicao_Simplificada
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

	Private TbRequisicao As New ADODB.Recordset
	Private TbRequisicao_Total As New ADODB.Recordset
	Private TbRequisicaoItens As New ADODB.Recordset
	Private TbPermissoes As New ADODB.Recordset

	Private Ds_Pesquisa_Item As New DataSet
	Private Bs_Pesquisa_Item As New BindingSource

	Private X_Gerar_Item_OS As Boolean = True

	Private Origem_Estoque As Long = 0

	Private Cod_Carteira_Padrao As String = ""
	Private Cod_FrPagto_Padrao As String = ""
	Private Cod_Frete_Padrao As String = ""
	Private Cod_PrEntrega_Padrao As String = ""
	Private Cod_Cliente_Padrao As String = ""
	Private Ds_Cliente_Padrao As String = ""
	Private Cod_Vendedor_Padrao As String = ""
	Private Ds_Vendedor_Padrao As String = ""
	Private X_Bloquear_Janela_Orcamento As Boolean = False
	Private X_Altera_Requisicao_Parcial As Boolean = True
	Private X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False

	''' <summary>
	''' Kept as text, starting at the string "0" rather than a number.
	''' </summary>
	Private Pr_Maximo_Desconto_Promocao As String = "0"

	Private X_Permitir_Alterar_Carteira_Requisicao As Boolean = True
	Private X_Permitir_Alterar_Forma_Pgto_Requisicao As Boolean = True

	''' <summary>
	''' Each of these arrays starts with one element at index 0 holding Nothing, so the array itself
	''' is never Nothing before it is reassigned.
	''' </summary>
	Private Vetor_Dados_Atual() As String = New String(0) {}
	Private Vetor_Dados_Anterior() As String = New String(0) {}
	Private Vetor_Dados_Atual_Itens() As String = New String(0) {}
	Private Vetor_Dados_Anterior_Itens() As String = New String(0) {}

	Private validarFiliaisCarteiraPagamento As Boolean = False
	''' <summary>
	''' Built once per form instance around the object returned by ObterInstancia.
	''' </summary>
	Private MaterialRepositorio As New MaterialRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
	Private AlmoxarifadoRepositorio As New AlmoxarifadoRepositorio

	''' <summary>
	''' Starts empty.
	''' </summary>
	Private LotesIndisponiveis As New List(Of Produto)

	Private Cod_Almoxarifado_Padrao As String = ""

	Private Cod_CME As String = ""
	Private Ds_CME As String = ""

	Private Ds_UF_Entidade As String = ""

	''' <summary>
	''' Like the other rate fields below, starts as the string "0".
	''' </summary>
	Private Pr_Reducao_ICMS As String = "0"
	Private Pr_Reducao_ICMSST As String = "0"
	Private Aliquota_Margem_ST As String = "0"
	Private Aliquota_ICMS As String = "0"
	Private Aliquota_ICMS_ST As String = "0"

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes MyBase.Dispose run even when disposing the components throws.
        Try
            ' The container is released only on explicit disposal (disposing True) and only when
            ' it was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
