' Holds the state of a designer-generated Windows Forms form: per-instance option flags, default
' table and field names, untyped control references and shared integer codes. Dispose releases the
' designer's component container before the base form is disposed, and the constructor builds the
' controls.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Orcamentos_Gerar_Dados_Automaticos
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally ensures the base form is disposed even if releasing the components throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing True), not
            ' during finalization, and only if the designer created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The Integer 0 is converted implicitly, so this String starts as "0".
    ''' </summary>
    Public Nr_Dias_Validade_Orcamento As String = 0
    Dim Ds_Pesquisa As New DataSet
    Dim Bs_Pesquisa As New BindingSource
    ''' <summary>
    ''' These codes are Shared fields rather than constants, so every instance of the form sees the
    ''' same values and an assignment anywhere changes them for all.
    ''' </summary>
    Shared TOTALIZADO_NF As Integer = 1
    Shared STATUS_PENDENTE As Integer = 1
    Shared STATUS_FATURADO As Integer = 2
    Shared STATUS_CANCELADO As Integer = 4
    Shared DOCUMENTO_IMPORTADO As Integer = 99
    Shared NUMERO_ZERO As Integer = 0
    Shared APRAZO As Integer = 1
    Dim Lista_Dados As New List(Of Dados_Automaticos)
    Dim X_OBS_Carteira_NF As Boolean
    Dim X_OBS_FrPagto_NF As Boolean
    Dim X_OBS_Vendedor_NF As Boolean
    Dim X_Conferencia As Boolean = False
    Dim Cod_Almoxarifado_Padrao As String = ""
    Dim X_Atualizar_Orcamento_Vencido As Boolean = False
    Dim Ds_Especie_NFE As String = ""
    Dim Ds_Marca_NFE As String = ""
    Dim X_Deduzir_Desconto_Financeiro As Boolean = False
    Dim X_Regra_OBS_Gerar_NF As Boolean = False
    Dim X_Gerar_MSG_Simples_Nacional_Automatico As Boolean = False
    Dim X_Validar_Melhor_Forma_Pagamento As Boolean = False
    Dim X_Validar_Melhor_Forma_Pagamento_Outras_NF As Boolean = False
    Dim Nr_Tributacao As Integer
    Dim Nr_Base_Simples_Nacional As String = ""
    Dim Pr_Credito_Simples_Nacional As String
    ''' <summary>
    ''' VB array bounds are upper bounds, so this holds four elements, indices 0 to 3.
    ''' </summary>
    Dim Vetor_Falha_NFe(3) As String
    Dim X_Revalidar_Frete_Outros_Origem As Boolean = False
    Dim X_Valida_Estoque As Boolean = False

    ''' <summary>
    ''' Typed as Control and Nothing until assigned, so callers must assign these and cast them to
    ''' reach type-specific members.
    ''' </summary>
    Dim txt_Transportador As Control
    Dim txt_Carteira As Control
    Dim txt_FrPagto As Control
    Dim txt_Vendedor As Control
    Dim txt_Cliente As Control
    Dim txt_Vendedor_Indicador_Venda As Control
    Dim txt_Obra As Control
    Dim txt_VlOutras As Control
    Dim txt_VlFrete As Control
    Dim txt_Frete As Control
    Dim txt_DtEmissao As Control
    Dim txt_OBS As Control
    Dim txt_VlDesconto As Control, txt_DtVencimento As Control
    Dim lbl_Transportador As Control
    Dim lbl_Carteira As Control
    Dim lbl_FrPagto As Control
    Dim lbl_Vendedor As Control
    Dim lbl_Cliente As Control
    Dim ed_Status As Control
    Dim ed_VlTotalNF As Control
    Dim nfe As nfe = New nfe
    Dim Nr_ChaveNFE As String = ""
    Public X_Gerar_Solicitacao As Boolean = False
    Public X_Gerar_NF_Outras As Boolean = False
    Public X_Gerar_NF_Compras As Boolean = False
    Public X_Gerar_NF_Faturamento As Boolean = False
    Dim Al_PIS As String = "0"
    Dim Al_COFINS As String = "0"
    ''' <summary>
    ''' The invoice table and key-field names are instance fields rather than constants, so each
    ''' form can point them at other tables.
    ''' </summary>
    Dim Ds_Tabela_Parcela_Gerar_NF As String = "TBL_NOTAS_FATURAMENTO_PARCELAS"
    Dim Ds_Tabela_Item_Gerar_NF As String = "TBL_NOTAS_FATURAMENTO_ITENS"
    Dim Ds_Tabela_Gerar_NF As String = "TBL_NOTAS_FATURAMENTO"
    Dim Ds_Campo_Gerar_NF As String = "CD_LANCAMENTO"
    Dim X_Gerar_Outras As Boolean = False
    Dim isTransmitiuOutraNF As Boolean = False
    ''' <summary>
    ''' Unlike the other option flags, this one defaults to True.
    ''' </summary>
    Dim X_Movimenta_Limite_Credito_Documento_Fatura As Boolean = True

    ''' <summary>
    ''' InitializeComponent must run before any designer control is accessed.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
