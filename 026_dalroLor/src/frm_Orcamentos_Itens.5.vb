' Holds item-screen helpers for an orçamento: a stock-shortage notice, receivable payment
' generation and recalculation, loading the product's tax rates into form fields, and two status
' checks. The orçamento number is read from ed_Orcamento.Text with CInt in several places, so that
' text must be numeric before they run. Get_Impostos resets its shared fields before filling them,
' then hands the results to the Obter… methods.
Imports System.Text
Imports System.Reflection
Imports Ninject
Imports Mivorio.FormBase
Imports Mivorio.FormBase.Mensagens
Imports Mivorio.FormBase.Componentes.Botoes
Imports Mivorio.Empresarial.Design.ViewModels.Materiais
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio.Faturamentos.Orcamentos

Partial Public Class frm_Orcamentos_Itens
    Inherits System.Windows.Forms.Form

    Private Sub RetornarAvisoEstoqueNegativo(valorEmEstoque As Decimal, quantidade As Decimal, codigoMaterial As Integer, descricaoMaterial As String)

        Dim mensagem = New StringBuilder

        mensagem.AppendLine("Quantidade Solicitada Indisponível no Estoque.")
        ' The N format gives two decimals with group separators in the current culture, e.g.
        ' 1234.5 becomes "1,234.50" under en-US or "1.234,50" under pt-BR.
        mensagem.AppendLine(String.Format("Estoque Disponível: {0}", String.Format("{0:N}", valorEmEstoque)))
        mensagem.AppendLine(String.Format("Quantidade Solicitada: {0}", String.Format("{0:N}", quantidade)))
        mensagem.AppendLine(String.Format("PRODUTO: {0} - {1}", codigoMaterial, descricaoMaterial))

        MessageBox.Show(mensagem.ToString(), "Mivorio Empresarial", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub
    Private Sub GerarPagamentoAutomaticamente()

        Try

            ' The service is kept in a field rather than a local, so the instance that built the
            ' payment stays available to the rest of the form.
            _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.Orcamento,
                                                                TipoPagamento.Receber,
                                                                CInt(ed_Orcamento.Text))

            _lancamentoServico.GerarPagamentoAutomaticamente(False, Nothing)

            ' Installments are generated only after the payment itself, since they are derived
            ' from it.
            _lancamentoServico.GerarParcelasAutomaticamente()

        Catch ex As ValorMinimoPermitidoParcelaExcecao

            ' When the installment minimum is violated, payments already stored for this orçamento
            ' are removed so no half-built payment remains, and then the error is reported.
            Dim orcamento = _buscaOrcamentoServico.ObterOrcamento(CInt(ed_Orcamento.Text))

            If orcamento IsNot Nothing Then

                _faturamentoConfiguracao.RemoverPagamentos(OrigemPagamento.Orcamento, orcamento.Codigo)

            End If

            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name, Nothing)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name, Nothing)

        End Try

    End Sub
    Private Sub RecalcularPagamentos()

        ' There is no Try here, so a non-numeric orçamento number or a service failure propagates
        ' to the caller.
        Dim servico = New PagamentoLancamentoServico(OrigemPagamento.Orcamento,
                                                                TipoPagamento.Receber,
                                                                CInt(ed_Orcamento.Text))

        servico.RecalcularPagamentos()

    End Sub
    Private Sub Get_Impostos()

        Try

            Dim material As DadosGradeTributariaItem

            ' A non-numeric product code exits before the reset below, so the previous product's
            ' values stay in place.
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub

            ' Defaults are reset first so that rates from a previously selected product never
            ' carry over when the lookup finds nothing.
            Al_PIS = "0"
            Al_COFINS = "0"
            ' The UF is taken as the last two characters of the client label on the parent form.
            Ds_UF_Entidade = Microsoft.VisualBasic.Right(frm_Orcamentos.lbl_Cliente.Text, 2)
            Pr_Reducao_ICMS = "0"
            Aliquota_Margem_ST = "0"
            Aliquota_ICMS = "0"
            Aliquota_ICMS_ST = "0"

            Cod_CME = ""

            Me.prReducaoIcmsSt = Nothing

            Dim context As Mivorio.Empresarial.BD.BancoContexto = IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)()
            material = New BuscaGradeTributariaServico(context, OrigemPagamento.Orcamento, CInt(ed_Orcamento.Text), Nothing).
                Buscar(CInt(txt_Produto.Text))

            If Not IsNothing(material) Then

                ' CodigoCmeSaida is nullable; a Nothing value compares as Nothing, which If treats
                ' as False, so Cod_CME stays empty.
                If material.CodigoCmeSaida > 0 Then

                    Cod_CME = material.CodigoCmeSaida.Value
                    Ds_CME = material.DescricaoCmeSaida

                End If

                Pr_Reducao_ICMS = material.PercentualReducaoIcms
                prReducaoIcmsSt = material.PercentualReducaoIcmsSt
                Aliquota_Margem_ST = material.MargemSituacaoTributaria
                Aliquota_ICMS = material.AliquotaIcms
                Aliquota_ICMS_ST = material.AliquotaIcmsSubstituto

                ' PIS and COFINS replace the "0" default only when positive.
                If material.AliquotaPis > 0 Then Al_PIS = material.AliquotaPis
                If material.AliquotaCofins > 0 Then Al_COFINS = material.AliquotaCofins

            Else

                ' Without a tax-grid row, the ICMS reduction comes from Funcoes.Validar_Reducao,
                ' starting from the "0" set above.
                Pr_Reducao_ICMS = Funcoes.Validar_Reducao(Me, txt_Produto.Text, Pr_Reducao_ICMS)

            End If

            ' An empty Cod_CME means neither the grid nor the earlier steps supplied one, so the
            ' nature lookup is used.
            If Not IsNumeric(Cod_CME) Then

                Cod_CME = Busca_CME_Natureza()
                frm_Principal.st_Status.Text = "Aguarde... Buscando Natureza Estoque."
                ' DoEvents lets the status text repaint before the following query runs.
                System.Windows.Forms.Application.DoEvents()

                If IsNumeric(Cod_CME) Then

                    Ds_CME = Funcoes.Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name,
                                                        Me.Name, "DS_CME", "TBL_CME", "CD_CME = " & Cod_CME, "", "")

                End If

            End If

            ' The string fields are converted with CDec, while the ICMS-ST reduction is passed as
            ' stored, possibly Nothing.
            ObterAliquotaIcmsStInterno(CDec(Aliquota_ICMS_ST))
            ObterAliquotaMargemStInterno(CDec(Aliquota_Margem_ST))
            ObterReducaoIcms(CDec(Pr_Reducao_ICMS))
            ObterReducaoIcmsSt(Me.prReducaoIcmsSt)
            ObterAliquotaIcms(CDec(Aliquota_ICMS))

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento:  " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Function IsLancamentoFinalizadoFaturado() As Boolean

        ' CDbl throws on empty or non-numeric status text, so the parent form must already have a
        ' status loaded.
        Return CDbl(frm_Orcamentos.ed_Status.Text) = 2

    End Function
    Private Function IsLancamentoMesclado() As Boolean

        Dim codigoOrcamento As Integer
        ' A failed parse leaves codigoOrcamento at 0, so the query still runs, with CD_ORCAMENTO =
        ' 0.
        Integer.TryParse(ed_Orcamento.Text, codigoOrcamento)

        Return Funcoes.retornarValorConsulta(Of Boolean)(String.Format("SELECT X_DAV_MESCLADA FROM TBL_ORCAMENTOS WHERE CD_ORCAMENTO = {0}", codigoOrcamento), False, False)

    End Function
End Class
