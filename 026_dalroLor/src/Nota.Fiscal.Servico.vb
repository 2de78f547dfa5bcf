' Handles the launch status shown on the simplified invoicing form and declares the form's nested
' data types. AtualizarStatusLancamento keeps the real status and the displayed status in separate
' fields and fills ed_Status and lbl_Status, which ObterStatusLancamento later reads back. The
' nested types hold per-product tax rates, an order's balances and order status codes.
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Repositorios
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.IntegracaoDeskManager.Entidades
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.IntegracaoTalroLix.Entidades
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Entities
Imports nMivorio.Utils.Extensions
Imports nMivorio.Tools
Imports Mivorio.Empresarial.Entities.Enums

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits Form

#Region "Modo Simplificado"

    Private Sub AtualizarStatusLancamento(valorStatusLancamento As Integer)
        ' The integer is converted to the status enum with zero as the fallback, and the real
        ' status is stored before any override.
        Dim statusLancamento = valorStatusLancamento.ToEnum(Of Utilitarios.Enums.Faturamento.EStatusLancamento)(CType(0, Utilitarios.Enums.Faturamento.EStatusLancamento))
        _statusLancamento = statusLancamento.Value

        ' Once the NFe is authorized, the launch is shown as Fechada whatever its stored status,
        ' and _statusLancamentoFicticio keeps that shown value.
        If _statusNfe = Utilitarios.Enums.Faturamento.EStatusNfe.Autorizada Then
            statusLancamento = Utilitarios.Enums.Faturamento.EStatusLancamento.Fechada
        End If

        _statusLancamentoFicticio = statusLancamento.Value
        ' Zero means no status, so both controls end up empty instead of showing a zero code.
        If statusLancamento = 0 Then
            statusLancamento = Nothing
        End If

        ed_Status.Text = If(statusLancamento, "")
        lbl_Status.Text = If(statusLancamento?.BuscarDescricaoEnumerador(), "")
    End Sub


    ''' <summary>
    ''' Reads the status from ed_Status rather than from _statusLancamento, so it returns the
    ''' displayed value after the authorized-NFe override.
    ''' </summary>
    Private Function ObterStatusLancamento() As Utilitarios.Enums.Faturamento.EStatusLancamento?
        Return ed_Status.Text.ToInt.ToEnum(Of Utilitarios.Enums.Faturamento.EStatusLancamento)(Nothing)
    End Function


    Public Class Impostos_Produtos
        Public Cod_Lancamento As String = ""
        Public Produto As String = ""
        Public Entidade As String = ""
        Public UF As String = ""
        Public Cod_CME As String = ""
        Public Ds_CME As String = ""
        Public Aliquota_ICMS As String = 0
        Public Aliquota_ICMS_ST As String = 0
        Public Aliquota_Margem_ST As String = 0
        Public Pr_Reducao_ICMS As String = 0
        Public Pr_Reducao_ICMS_ST As String = ""
        Public Pr_Aliquota_Ipi As Decimal

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Rate fields are strings, so each zero assigned here is stored as the text "0".
        ''' </summary>
        Public Sub New(pCod_Lancamento As String, pProduto As String, pEntidade As String, pUF As String)
            '
            'Construtor com parametros			
            '	
            Me.Cod_Lancamento = pCod_Lancamento
            Me.Produto = pProduto
            Me.Entidade = pEntidade
            Me.UF = pUF
            Me.Cod_CME = ""
            Me.Ds_CME = ""
            Me.Aliquota_ICMS = 0
            Me.Aliquota_ICMS_ST = 0
            Me.Aliquota_Margem_ST = 0
            Me.Pr_Reducao_ICMS = 0
            Me.Pr_Reducao_ICMS_ST = 0
        End Sub

    End Class

#End Region

    ''' <summary>
    ''' Pairs an order code with its remaining and invoiced balances.
    ''' </summary>
    Public Structure SaldoPedido
        Public CodigoPedido As Integer
        Public SaldoRestante As Decimal
        Public SaldoFaturado As Decimal

        Public Sub New(codigoPedido As Integer, saldoRestante As Decimal, saldoFaturado As Decimal)
            Me.CodigoPedido = codigoPedido
            Me.SaldoRestante = saldoRestante
            Me.SaldoFaturado = saldoFaturado
        End Sub
    End Structure

    ''' <summary>
    ''' Explicit values fix which stored integer maps to each order status.
    ''' </summary>
    Public Enum StatusPedido
        Finalizado = 0
        Parcial = 1
        Cancelado = 2
        Orcamento = 3
    End Enum

End Class
