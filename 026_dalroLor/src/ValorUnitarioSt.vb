' Works back from a gross unit value that includes ICMS ST, IPI and FCP ST to the net unit value,
' and shows the breakdown in a label. CamposCalculoValorUnitarioSt carries the rates: its five
' explicit properties store percentages as fractions, so AtualizarValorUnitarioSt multiplies them
' back by 100 before use. ValorUnitarioSt keeps two text boxes and an FCP ST amount as shared
' state. ObterTextoValorUnitarioSt reads them, so they must be set by the three-argument
' constructor or by AtualizarValorUnitarioSt before it runs. Other methods read stored gross
' values by key, or check a material's FCP ST flag against a CME record.
Imports System.Text
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.DBO

Public Class CamposCalculoValorUnitarioSt
    Dim _ed_PrMargem_ST As Decimal
    Dim _ed_AliquotaICMS_ST As Decimal
    Dim _txt_PrReducaoST As Decimal
    Dim _txt_PrReducao As Decimal
    Dim _txt_Aliquota_ICMS As Decimal

    ''' <summary>
    ''' Each of these five setters divides by 100, so assigning 18 stores 0.18 and the getter
    ''' returns 0.18.
    ''' </summary>
    Public Property ed_PrMargem_ST As Decimal
        Get
            Return _ed_PrMargem_ST
        End Get
        Set(value As Decimal)
            _ed_PrMargem_ST = value / 100
        End Set
    End Property

    Public Property ed_AliquotaICMS_ST As Decimal
        Get
            Return _ed_AliquotaICMS_ST
        End Get
        Set(value As Decimal)
            _ed_AliquotaICMS_ST = value / 100
        End Set
    End Property
    Public Property txt_PrReducaoST As Decimal
        Get
            Return _txt_PrReducaoST
        End Get
        Set(value As Decimal)
            _txt_PrReducaoST = value / 100
        End Set
    End Property

    Public Property txt_PrReducao As Decimal
        Get
            Return _txt_PrReducao
        End Get
        Set(value As Decimal)
            _txt_PrReducao = value / 100
        End Set
    End Property

    Public Property txt_Aliquota_ICMS As Decimal
        Get
            Return _txt_Aliquota_ICMS
        End Get
        Set(value As Decimal)
            _txt_Aliquota_ICMS = value / 100
        End Set
    End Property

    ''' <summary>
    ''' These auto-properties keep their values as given, with no division; aliquotaIpi is used
    ''' directly as a percent in the factor below.
    ''' </summary>
    Public Property valorUnitarioAnterior As Decimal
    Public Property aliquotaMargemStGradeTributaria As Decimal
    Public Property aliquotaIcmsStGradeTributaria As Decimal
    Public Property reducaoIcmsGradeTributaria As Decimal
    Public Property reducaoIcmsStGradeTributaria As Decimal
    Public Property aliquotaIcmsGradeTributaria As Decimal
    Public Property aliquotaIpi As Decimal
End Class

Public Class ValorUnitarioSt

    Dim _txt_ValorUnitarioSt As TextBox
    Dim _txt_ValorUnitario As TextBox
    Dim _Valor_FCP_ST As Double
    Dim _origem As OrigemPagamento
    Dim _codigoLancamento As String

    ''' <summary>
    ''' The public delegate fields expose the private methods to other code, each bound to this
    ''' instance and therefore to its fields.
    ''' </summary>
    Delegate Function ObterTextoValorUnitarioStDelegate(ByRef lbl_valorUnitarioSt As Label, quantidade As Decimal)
    Public callObterTextoValorUnitarioSt As New ObterTextoValorUnitarioStDelegate(AddressOf ObterTextoValorUnitarioSt)

    Delegate Function ObterValorUnitarioStDelegatePedido(codigoPedido As Integer, codigoProduto As Integer)
    Public callObterValorUnitarioStPedido As New ObterValorUnitarioStDelegatePedido(AddressOf ObterValorUnitarioStPedido)

    Delegate Function ObterValorUnitarioStDelegateOrcamento(codigoPedido As Integer, codigoProduto As Integer)
    Public callObterValorUnitarioStOrcamento As New ObterValorUnitarioStDelegateOrcamento(AddressOf ObterValorUnitarioStOrcamento)

    Delegate Function ObterValorUnitarioStDelegateNotaFaturamento(codigoNota As Integer, codigoProduto As Integer)
    Public callObterValorUnitarioStNotaFaturamento As New ObterValorUnitarioStDelegateNotaFaturamento(AddressOf ObterValorUnitarioStNotaFaturamento)

    Delegate Sub AtualizarValorUnitarioStDelegate(CamposCalculo As CamposCalculoValorUnitarioSt, _txt_ValorUnitario As TextBox, _lbl_valorUnitarioSt As Label, ByRef ValidarValorUnitario As Action, ByRef txtValorUnitarioSt As TextBox, valorFcpSt As Decimal, valorfcp As Decimal, codigoNatureza As Integer, codigoProduto As Integer)
    Public callAtualizarValorUnitarioSt As New AtualizarValorUnitarioStDelegate(AddressOf AtualizarValorUnitarioSt)

    Public Sub New()
    End Sub
    Public Sub New(origem As OrigemPagamento, codigoLancamento As String)
        _origem = origem
        _codigoLancamento = codigoLancamento
    End Sub

    Public Sub New(txt_ValorUnitarioSt As TextBox, txt_ValorUnitario As TextBox, ValorUnitario_FCP As Double)
        _txt_ValorUnitarioSt = txt_ValorUnitarioSt
        _txt_ValorUnitario = txt_ValorUnitario
        _Valor_FCP_ST = ValorUnitario_FCP
    End Sub

    ''' <summary>
    ''' The tax part is the gross value minus the net value rounded to 2 places, minus FCP per unit.
    ''' For example, gross 12, net 10, FCP 1 and quantidade 1 give a tax of 1.0000 and an FCP of
    ''' 1.00. When the gross value is not positive, the label is left untouched and its current text
    ''' is returned.
    ''' </summary>
    Private Function ObterTextoValorUnitarioSt(ByRef lbl_valorUnitarioSt As Label, quantidade As Decimal) As String

        If ToDecimal(_txt_ValorUnitarioSt.Text, 0D) > 0 Then
            Dim valor As Double = (ToDecimal(_txt_ValorUnitarioSt.Text, 0D) - Math.Round((ToDecimal(_txt_ValorUnitario.Text, 0D)), 2)) - (_Valor_FCP_ST / quantidade)
            lbl_valorUnitarioSt.Text = $"Valor Unitário: R$: {ToDecimal(_txt_ValorUnitario.Text, 0D)} + ICMS ST / IPI R$: {Format(valor, "#,####0.0000")} + Valor FCP ST: R$: {Format(_Valor_FCP_ST / quantidade, "#,##0.00")}"
        Else
        End If
        Return lbl_valorUnitarioSt.Text
    End Function

    ''' <summary>
    ''' Reads the stored gross unit value of a product on an order, passing 0 and False as the
    ''' remaining arguments of retornarValorConsulta.
    ''' </summary>
    Private Function ObterValorUnitarioStPedido(codigoPedido As Integer, codigoProduto As Integer) As Decimal
        Return retornarValorConsulta(Of Decimal)($"SELECT VL_UNITARIO_ST FROM TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = {codigoPedido} AND CD_MATERIAL = {codigoProduto}", 0, False)
    End Function

    Private Function ObterValorUnitarioStOrcamento(codigoOrcamento As Integer, codigoProduto As Integer) As Decimal
        Return retornarValorConsulta(Of Decimal)($"SELECT VL_UNITARIO_ST FROM TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = {codigoOrcamento} AND CD_MATERIAL = {codigoProduto}", 0, False)
    End Function

    ''' <summary>
    ''' Same lookup of VL_UNITARIO_ST, run against the invoice items table.
    ''' </summary>
    Private Function ObterValorUnitarioStNotaFaturamento(codigoNota As Integer, codigoProduto As Integer) As Decimal
        Return retornarValorConsulta(Of Decimal)($"SELECT VL_UNITARIO_ST FROM TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_ORCAMENTO = {codigoNota} AND CD_MATERIAL = {codigoProduto}", 0, False)
    End Function

    ''' <summary>
    ''' Divides the gross value in txtValorUnitarioSt by a factor of 1 plus the IPI, ST and FCP ST
    ''' percentages over 100. If the gross value is not positive, only the label is cleared.
    ''' </summary>
    Private Sub AtualizarValorUnitarioSt(CamposCalculo As CamposCalculoValorUnitarioSt, txtValorUnitario As TextBox, lblValorUnitarioSt As Label, ByRef ValidarValorUnitario As Action, ByRef txtValorUnitarioSt As TextBox, prFcpSt As Decimal, prFcp As Decimal, codigoNatureza As Integer, codigoProduto As Integer)
        If ToDecimal(txtValorUnitarioSt.Text, 0D) > 0 Then
            ' Multiplying by 100 turns the fractions stored by the setters back into the
            ' percentages that every formula below uses.
            Dim ed_PrMargem_ST As Decimal = CamposCalculo.ed_PrMargem_ST * 100
            Dim ed_AliquotaICMS_ST As Decimal = CamposCalculo.ed_AliquotaICMS_ST * 100
            Dim txt_PrReducaoST As Decimal = CamposCalculo.txt_PrReducaoST * 100
            Dim txt_PrReducao As Decimal = CamposCalculo.txt_PrReducao * 100
            Dim txt_Aliquota_ICMS As Decimal = CamposCalculo.txt_Aliquota_ICMS * 100

            ' With no FCP ST rate, the own FCP is zeroed, so the FCP term below becomes 0 rather
            ' than minus prFcp.
            If prFcpSt <= 0 Then prFcp = 0

            ' The CME record for the nature code decides, through DeduzirIcms, whether own ICMS is
            ' subtracted from the ST percentage.
            Dim _CME As Contabilidade.Cme = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQueryGerador(Of Contabilidade.Cme)(codigoNatureza)

            Dim txt_FatorST As Decimal = 1

            ' Own ICMS as a percent of the unit value after reduction; for example, reduction 0
            ' and rate 12 give 12.
            Dim _base_calculo_icms As Decimal = (100 - txt_PrReducao) * txt_Aliquota_ICMS / 100
            ' ST base as a percent of the unit value: (100 + margin) * (100 + IPI) / 100, then cut
            ' by txt_PrReducaoST percent. For example, margin 40, IPI 0 and reduction 0 give 140.
            Dim PR_MARGEMSTCALCULO As Decimal = ((100 + ed_PrMargem_ST) * (100 + CamposCalculo.aliquotaIpi) / 100) - ((((100 + ed_PrMargem_ST) * (100 + CamposCalculo.aliquotaIpi)) * (txt_PrReducaoST / 100)) / 100)
            ' Continuing the example, an ST rate of 18 gives 140 * 18 / 100 = 25.2.
            Dim ValorUnitarioOperacao As Decimal = ((PR_MARGEMSTCALCULO * ed_AliquotaICMS_ST) / 100)

            ' With deduction on, 25.2 - 12 = 13.2.
            Dim ValorUnitarioSt As Decimal = If(_CME.DeduzirIcms, ValorUnitarioOperacao - _base_calculo_icms, ValorUnitarioOperacao)
            ' FCP ST applies only when CaculaFcpSt confirms the product and nature; a rate of 2
            ' gives 140 * 2 / 100 - 0 = 2.8.
            Dim ValorFundoFcp As Decimal = If(CaculaFcpSt(codigoProduto, codigoNatureza), (PR_MARGEMSTCALCULO * prFcpSt / 100) - prFcp, 0)

            ' For example, (100 + 0 + 13.2 + 2.8) / 100 = 1.16, so a gross value of 116 yields a
            ' net value of 100.
            txt_FatorST = (100 + CamposCalculo.aliquotaIpi + ValorUnitarioSt + ValorFundoFcp) / 100

            Dim ValorUnitario As Decimal = (ToDecimal(txtValorUnitarioSt.Text, 0D) / txt_FatorST)
            Dim ValorUnitarioAnterior As Decimal = CamposCalculo.valorUnitarioAnterior

            ' A factor of zero or less writes "0" into the net value box.
            txtValorUnitario.Text = IIf(txt_FatorST <= 0, "0", ValorUnitario)

            ' Text is compared with a Decimal under loose typing. Only a change runs the
            ' ValidarValorUnitario callback, which may itself rewrite the box, hence the second
            ' check.
            If txtValorUnitario.Text <> ValorUnitarioAnterior Then

                ValidarValorUnitario()

                If txtValorUnitario.Text <> ValorUnitarioAnterior Then
                    ' Rebinding the shared fields points ObterTextoValorUnitarioSt at these boxes.
                    ' It is called with quantity 1, so the FCP shown is the whole stored
                    ' _Valor_FCP_ST.
                    _txt_ValorUnitarioSt = txtValorUnitarioSt
                    _txt_ValorUnitario = txtValorUnitario
                    ObterTextoValorUnitarioSt(lblValorUnitarioSt, 1)
                Else
                    txtValorUnitario.Text = txtValorUnitario.Text
                End If
            End If
        Else
            lblValorUnitarioSt.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when a row is found, its X_CALCULA_FCP_ST flag is set, and
    ''' DS_SITTRIBUTARIA, converted through Double to Integer, is one of the listed codes; a missing
    ''' row gives False. Fields are read late-bound from an Object.
    ''' </summary>
    Public Function CaculaFcpSt(codigoProduto As Integer, codigoNatureza As String) As Boolean
        Dim lstCalculaFcpSt As Integer() = {10, 30, 70, 90, 201, 202, 203, 900}
        Dim objetoProduto = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Object)(GerarSqlPesquisaProduto(codigoProduto, codigoNatureza))

        If IsNothing(objetoProduto) Then
            Return False

        ElseIf objetoProduto.X_CALCULA_FCP_ST = True AndAlso nMivorio.Tools.Utilidades.estaContido(CInt(CDbl(objetoProduto.DS_SITTRIBUTARIA)), lstCalculaFcpSt) Then
            Return True

        Else
            Return False

        End If

    End Function

    ''' <summary>
    ''' A non-numeric nature code parses to 0. The join condition compares CD_CME with a constant,
    ''' so the chosen CME row is paired with the material without any column link between the two
    ''' tables.
    ''' </summary>
    Private Function GerarSqlPesquisaProduto(codigoProduto As Integer, codigoNatureza As String) As String
        Dim numeroNatureza As Long = 0
        Long.TryParse(codigoNatureza, numeroNatureza)

        Dim query As New StringBuilder
        query.AppendLine("SELECT TBL_CME.DS_SITTRIBUTARIA, TBL_MATERIAIS.CD_MATERIAL, X_CALCULA_FCP_ST from TBL_MATERIAIS")
        query.AppendLine($"INNER JOIN TBL_CME ON TBL_CME.CD_CME = {numeroNatureza}")
        query.AppendLine($"WHERE CD_MATERIAL = {codigoProduto}")

        Return query.ToString
    End Function

End Class
