' Holds the form's shared state: ADODB recordsets, behaviour flags with starting defaults, and
' repository and service objects built as fields are initialised. Those initialisers run in
' written order before the constructor body, which only calls InitializeComponent; Dispose
' releases the designer's components and then always calls the base form's Dispose.
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio.Financeiro

Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Dim TbNFEntrada As New Recordset
    Dim TbNFEntrada_Total As New Recordset
    Dim TbPermissoes As New Recordset
    Dim Vl_Desconto_Itens As String = ""
    Dim Vl_Icms_Nao_Somar_Total_NF As String = ""

    ''' <summary>
    ''' Initialisers run top to bottom, so this field must stay above the ones that pass
    ''' _repositorio along: the financial repository, Armazenamento, the purchase repository and the
    ''' service-item object. Placed below them, those fields would receive Nothing.
    ''' </summary>
    Private _repositorio As Object = RepositorioBaseEmpresarial.ObterInstancia
    Private _financeiroRepositorio As FinanceiroRepositorio = New FinanceiroRepositorio(_repositorio)

    ''' <summary>
    ''' These switches start False and keep that value until other code of the class assigns them.
    ''' </summary>
    Dim X_Usa_Controle_Lote As Boolean = False
    Dim Nr_CNPJ_Filial As String = ""
    Dim X_Gerar_CP_Imposto_Retido As Boolean = False
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer = 7
    Dim X_Imprimir_Lcto_Finalizar As Boolean = False
    Dim X_Verificar_Qtde_OC As Boolean = False
    Dim X_Gerar_Adiantamento_Devolucao_NF As Boolean = False
    Dim X_Descontar_Retidos As Boolean = False
    Dim Cd_Origem_Dados As Integer = 0
    Dim X_Obrigatorio_Fornecedor_57_8 As Boolean = False
    Public txt_Origem As TextBox = New TextBox() With {.Text = "30"}
    Dim X_Gerar_Conferencia_Importar_XML As Boolean = False
    Dim X_Transferencia_Financeira_Devolucao As Boolean = False
    Dim Nr_Metodo_Adiantamento_Devolucao As Long = 0
    Dim X_Baixar_Financeira_Devolucao As Boolean = False
    Dim X_Conferencia_Produto As Boolean = False
    Dim X_Conferencia_TRF As Boolean = False

    ''' <summary>
    ''' Declared with upper bound 0, so each array starts with exactly one element, at index 0.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    Dim Cod_Nota_Faturamento_Devolucao As String = String.Empty
    Dim Cod_Nota_Emitida_Devolucao As String = String.Empty

    Dim validarFiliaisCarteiraPagamento As Boolean = False

    Dim Armazenamento As New Mivorio.Empresarial.Negocios.Exportacoes.Siproquin.ArmazenamentoServico(_repositorio)
    Private Lancamento As New Mivorio.Empresarial.Entities.Faturamento.NotaCompra.NotaCompra
    Private _notaCompraRepositorio As New Mivorio.Empresarial.Repositorio.Faturamentos.NotaCompra.NotaCompraRepositorio(_repositorio)
    ''' <summary>
    ''' Unlike the fields above, these three each wrap CnBanco in their own RepositorioBaseAdodb,
    ''' reading CnBanco at the moment the form is constructed.
    ''' </summary>
    Private _repositorioFinanceiro As New Mivorio.Empresarial.Repositorio.Financeiro.FinanceiroRepositorio(New Mivorio.Empresaria.DBO.Repositorios.RepositorioBaseAdodb(CnBanco))
    Private _repositorioUsuario As New Mivorio.Empresarial.Repositorio.Usuarios.UsuarioRepositorio(New Mivorio.Empresaria.DBO.Repositorios.RepositorioBaseAdodb(CnBanco))
    Private _repositorioFaturamento As New Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoRepositorio(New Mivorio.Empresaria.DBO.Repositorios.RepositorioBaseAdodb(CnBanco))
    Private ReadOnly _LancamentoServicoItem As New Mivorio.Empresarial.Negocios.Faturamento.ItemLancamentoServico(_repositorio)
    Private _listaMarkup = New List(Of String)

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes MyBase.Dispose run even if disposing the components throws.
        Try
            ' components is disposed only on an explicit Dispose call (disposing True) and only
            ' when it was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
