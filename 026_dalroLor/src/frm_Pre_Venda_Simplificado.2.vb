' Partial Windows Forms class holding the form-level state for the simplified pre-sale screen:
' ADODB recordsets, text fields for discounts, defaults and tax rates, data vectors, and a
' database context resolved through the Ninject kernel. All these fields are initialized when the
' instance is created, before the constructor body runs InitializeComponent. Dispose then releases
' the designer's component container before handing off to the base form.
Imports Ninject
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Pre_Venda_Simplificado
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Dim TbCabecalho As New ADODB.Recordset
    ''' <summary>
    ''' Each recordset is created once per form instance and lives as long as the form.
    ''' </summary>
    Dim TbCabecalho_Total As New ADODB.Recordset
    Dim TbItens As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset
    Dim toolTipParaLabel As New ToolTip()
    Dim Vl_Desconto_Itens As String = ""
    Dim Pr_Maximo_Desconto_Usuario As String = ""
    Dim Cod_Tabela_Preco_Validar As String = ""
    ''' <summary>
    ''' Numeric values such as this cap and the tax rates below are kept as text, defaulting to "0".
    ''' </summary>
    Dim Pr_Maximo_Desconto_Promocao As String = "0"
    Dim Cd_FrPagamento_Padrao As String = String.Empty ' Forma de recebimento do cliente
    Dim Ds_FrPagamento_Padrao As String = String.Empty
    Dim Cd_Carteira_Padrao As String = String.Empty
    Dim Cd_Cliente_Padrao As String = String.Empty
    Dim Cd_Transportador_Redespacho As String = String.Empty
    Dim X_Usa_Desconto_Valor As Boolean = False ' Para definir o desconto por valor ou percentual
    Dim Al_PIS As String = "0"
    Dim Al_COFINS As String = "0"
    Dim itemQuantidadeOriginal As Decimal = 0
    Dim Pr_Desconto As String = ""
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    Dim X_Exibir_Pendecia_Financeira As Boolean = False
    ''' <summary>
    ''' FromHtml parses the hex HTML notation into a Color when the field is initialized.
    ''' </summary>
    Dim Cor_Promocao As System.Drawing.Color = System.Drawing.ColorTranslator.FromHtml("#EBEBEB")
    Dim Ds_Pesquisa_Item As New DataSet
    Dim Bs_Pesquisa_Item As New BindingSource
    ''' <summary>
    ''' In VB, (0) sets the upper bound, so each vector starts with exactly one element.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    Dim Vetor_Dados_Atual_Itens(0) As String
    Dim Vetor_Dados_Anterior_Itens(0) As String
    Public X_Retornou_Pesquisa_Produto As Boolean = False
    Dim validarFiliaisCarteiraPagamento As Boolean = False
    Dim validarEstoqueOutrasPreVenda As Boolean = True
    ' Lotes que não possuem saldo no outro lote do mesmo produto
    Dim LotesIndisponiveis As New List(Of Produto)
    ' Camada de acesso com o banco de dados
    Dim _contexto = IoC.Kernel.Get(Of BancoContexto)()
    Dim Repositorio As New DBO.RepositorioBase
    Dim Cod_CME As String = ""
    Dim Ds_CME As String = ""
    Dim Ds_UF_Entidade As String = ""
    Dim Pr_Reducao_ICMS As String = "0"
    Dim Pr_Reducao_ICMSST As String = "0"
    Dim Aliquota_Margem_ST As String = "0"
    Dim Aliquota_ICMS As String = "0"
    Dim Aliquota_ICMS_ST As String = "0"

    ''' <summary>
    ''' Field initializers above have already run when InitializeComponent is called here.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
