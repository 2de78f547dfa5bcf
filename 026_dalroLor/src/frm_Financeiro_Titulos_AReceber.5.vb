' Handles installment, payment-gateway and accounting steps for the receivable entry whose code is
' in lbl_Cod.Text. VerificarParcelaPagarme sends the entry to the Pagar.me integration service and
' shows any messages it returns. GerarParcelasAutomaticamente rebuilds the installments and may
' then open the cost breakdown form, depending on a company/branch setting. ContabilizarLancamento
' calls efetuarContabilizacao only when no manual accounting entry exists for this entry.
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.EstruturaBaseApi.Entities
Imports Mivorio.Empresarial.IntegracaoApiPE.Entidades.Boleto.Retornos
Imports Mivorio.Empresarial.IntegracaoApiPE.Entidades.Boletos.Retornos
Imports Mivorio.Empresarial.Negocios.Integracoes.PagarMe
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Financeiro_Titulos_AReceber
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the service returned at least one message, which is then shown to the
    ''' user; a null result, no messages or an exception all give False.
    ''' </summary>
    Private Function VerificarParcelaPagarme(ByVal codigoLancamento As Integer, ByVal ehExclusao As Boolean) As Boolean
        Try
            VerificarParcelaPagarme = False

            Dim mensagem As String = ""

            Dim resultadoPagarme As ResponseBase(Of IEnumerable(Of RetornoBoleto)) = New IntegracaoPagarMeServico(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, RepositorioBaseEmpresarial.ObterInstancia()).EnvioPedidoPagamentoContaReceber(codigoLancamento, ehExclusao)

            If Not IsNothing(resultadoPagarme) AndAlso resultadoPagarme.Mensagens.Count > 0 Then

                For Each transacaoErro As String In resultadoPagarme.Mensagens
                    mensagem += transacaoErro + String.Format("{0}", vbCrLf)
                Next

                If Not String.IsNullOrEmpty(mensagem) Then
                    MsgBox(mensagem, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    Return True
                End If
            End If

            Return False
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Function

    Private Sub GerarParcelasAutomaticamente()
        ' An entry that already has payment postings is never recalculated.
        If Get_Baixa() Then
            MsgBox("Impossível recalcular parcelas! O Lançamento Atual Possui Baixas.", 48, My.Application.Info.Title)
            Exit Sub
        ElseIf nr_Metodo_Recalcular_Parcelas = 1 Then
            ' Method 1 first deletes the existing installment and receipt rows, so generation
            ' starts from empty.
            Call Deleta_RegTabela("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO", lbl_Cod.Text)
            Call Deleta_RegTabela("TBL_FINANCEIRO_RECIBO", "CD_LANCAMENTO_CR", lbl_Cod.Text)
        End If
        If Verifica_Forma_Pagamento(CLng(txt_FrPagto.Text)) = False Then
            ' Installments are generated only when the payment form check returns False and
            ' Documento_Verifica_Parcela returns 0.
            If (Documento_Verifica_Parcela() = 0) = True Then
                Call Documento_Gera_Parcelas()
                If X_Alterou_Valores Then
                    MessageBox.Show("Parcelas Geradas com Sucesso!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                Dim sqlConsulta As String = $"SELECT X_DETALHAR_CUSTOS_CONTAS_ARECEBER_AUTOMATICAMENTE FROM TBL_FINANCEIRO_CONFIGURACOES WHERE CD_EMPRESA = {Variaveis.Codigo_Empresa} AND CD_FILIAL = {Variaveis.Codigo_Filial}"
                abrirDesdobramentoAutomaticamente = retornarValorConsulta(Of Boolean)(sqlConsulta, False, False)

                ' The configuration flag opens the cost breakdown form only when the entry code is
                ' numeric.
                If abrirDesdobramentoAutomaticamente AndAlso IsNumeric(lbl_Cod.Text) Then
                    Variaveis.frm_Chamou = Me.Name
                    Centra_Detalhamento(frm_Custos_Desdobramentos, 0)

                End If
            End If
        End If
    End Sub

    Private Sub ContabilizarLancamento()
        Dim sqlConsulta As String = $"SELECT CD_LANCAMENTO FROM TBL_CONTABIL_LANCAMENTOS_CTB WHERE CD_LANCAMENTO = {lbl_Cod.Text} AND X_CONTABILIZACAO_MANUAL = 1 AND CD_ORIGEM = 7"
        ' A manual accounting entry with origin 7 blocks automatic posting; if none is found the
        ' query yields 0 and posting goes ahead.
        If retornarValorConsulta(Of Long)(sqlConsulta, 0, False) <= 0 Then
            efetuarContabilizacao()
        End If
    End Sub

    Private Sub efetuarContabilizacao()
        Try
            If Variaveis.X_Contabilizar Then
                frm_Principal.st_Status.Text = "Gerando Lançamentos Contabeis."
                ' DoEvents lets the status text repaint before the accounting run blocks the form;
                ' a non-numeric code becomes 0.
                Application.DoEvents()
                Call New jalneMex.Contabilizacao.Contabilizacao(ConexaoBd.CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.ContasAReceber, Funcoes.ToInteger(lbl_Cod.Text, 0)).ProcessarLancamento()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
End Class
