' Applies a renegotiation staged in TMP_FINANCEIRO_RENEGOCIACAO to receivable installments and
' their title headers. Atualizar_Titulos reads the current user's flagged rows and decides the new
' due-date expression once. That decision uses BuscarGerouRemessaParcela, which sets the shared
' X_Gerou_Remessa_Parcela flag, and GerarSqlAtualizarOcorrenciaAlteracaoVencimento, which can mark
' a due-date-change occurrence. It then sends UPDATEs built from the form's rate and addition
' fields through CnBanco, optionally checking Pagar.me boletos first and showing the collected
' messages at the end. Alinha_Header sets the grid's header alignment.
Imports System.Runtime.Remoting.Contexts
Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas.Extensions
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios.Integracoes.PagarMe
Imports Mivorio.Empresarial.Repositorio
Partial Public Class frm_Financeiro_Renegociacao
    Inherits System.Windows.Forms.Form

#Region "NOVAS VERSÕES"

    ''' <summary>
    ''' Returns True only when Pagar.me messages were collected and shown. It returns False when
    ''' nothing was collected, and also after an exception, which is passed to Trata_Erros and
    ''' leaves the function's default False.
    ''' </summary>
    Private Function Atualizar_Titulos(utilizaPagarme As Boolean) As Boolean
        Try


            frm_Principal.st_Status.Text = "Aguarde... Carregando Títulos à Atualizar."
            Application.DoEvents()

            Dim Consulta As New Recordset, sSql As String = "", Strings_Parcelas_Boleto_Pagarme As String = ""
            ' The text boxes are parsed with CDbl, so a non-numeric entry throws and ends the
            ' whole run in the Catch. A value of 0 simply stays 0.
            Dim AcrescimoParcela As Decimal = If(CDbl(txtAcrescimoParcela.Text) <> 0, CDbl(txtAcrescimoParcela.Text), 0)
            Dim AcrescimoTotal As Decimal = If(CDbl(txtAcrescimoTotal.Text) <> 0, CDbl(txtAcrescimoTotal.Text), 0)

            With Consulta
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClientBatch
                sSql = "SELECT * FROM DBO.TMP_FINANCEIRO_RENEGOCIACAO " &
                      "WHERE X_ATUALIZAR = 1 " &
                      "AND CD_USUARIO = " & Codigo_Usuario
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Consulta, sSql)
                sSql = String.Empty
                ' An empty staging set skips every update, the grid focus and the collective
                ' boleto print.
                If .RecordCount > 0 Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Tipo de Dados do Campo."
                    Application.DoEvents()

                    ' By default this holds the column name, so the SQL becomes "DT_VENCIMENTO =
                    ' DT_VENCIMENTO" and the due date is kept. It is replaced by a quoted yyyyMMdd
                    ' literal only when a new date applies, for example '20240315'.
                    Dim Campo_Data As String = "DT_VENCIMENTO"
                    ' The remittance check and the due-date choice below read only the first
                    ' staged row. The resulting Campo_Data is then applied to every row in the
                    ' loop.
                    BuscarGerouRemessaParcela(Consulta!CD_LANCAMENTO.Value, Consulta!NR_PARCELA.Value)
                    If X_Gerou_Remessa_Parcela Then
                        ' The date comparison is textual in dd/MM/yyyy. If the user declines the
                        ' prompt, or the dates already match, Campo_Data keeps the column name and
                        ' the due date is not changed.
                        If Format(CDate(Consulta!DT_VENCIMENTO.Value.ToString()), "dd/MM/yyyy") <> txt_Nova_Data_Vencimento.Text AndAlso MsgBox("Título com Remessa Gerada, Gerar Ocorrência de Alteração de Vencimento?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                            ' Marks the first row's installment with
                            ' X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO = 1 before any value update
                            ' runs.
                            CnBanco.Execute(GerarSqlAtualizarOcorrenciaAlteracaoVencimento(Consulta))

                            If IsDate(txt_Nova_Data_Vencimento.Text) Then
                                Campo_Data = String.Format("'{0}'", Format(CDate(txt_Nova_Data_Vencimento.Text), "yyyyMMdd"))
                            End If
                        End If
                    ElseIf Format(CDate(Consulta!DT_VENCIMENTO.Value.ToString()), "dd/MM/yyyy") <> txt_Nova_Data_Vencimento.Text AndAlso IsDate(txt_Nova_Data_Vencimento.Text) Then
                        ' Without a generated remittance, a differing valid date is applied
                        ' directly, with no prompt and no occurrence flag.
                        Campo_Data = String.Format("'{0}'", Format(CDate(txt_Nova_Data_Vencimento.Text), "yyyyMMdd"))
                    End If

                    ' Each pass handles one staged installment. Every path ends in MoveNext,
                    ' either at the end of the body or inside the Pagar.me branch.
                    While Not .EOF
                        frm_Principal.st_Status.Text = "Aguarde... Verificando Boletos."
                        Application.DoEvents()

                        If utilizaPagarme Then
                            ' A new service is built for every row, using the current company,
                            ' branch and repository.
                            Me.integracaoPagarMeServico = New IntegracaoPagarMeServico(CInt(Codigo_Empresa), CInt(Codigo_Filial), Me.repositorioBase)

                            Dim mensagensBoletoPagarme = Me.integracaoPagarMeServico.VerificarBoletoEstaPago(CInt(Consulta!CD_ID_PARCELA.Value), False)
                            For Each item In mensagensBoletoPagarme
                                Strings_Parcelas_Boleto_Pagarme &= item & String.Format("{0}", vbNewLine)
                                ' The first message appends one line and jumps to the next row. A
                                ' row whose boleto returns any message therefore gets no UPDATE,
                                ' and only that first message is kept.
                                .MoveNext() : Continue While
                            Next
                        End If
                        frm_Principal.st_Status.Text = String.Format("Aguarde... Atualizando Dados do Título {0}.", Consulta!CD_LANCAMENTO.Value)
                        Application.DoEvents()

                        ' Reads VL_PARCELA_ORIGINAL. If that value is greater than zero, the
                        ' installment was already renegotiated and the first-time columns are left
                        ' alone.
                        Dim VlOriginalParcela As Decimal = BuscarValorParcelaOriginal(Consulta!CD_LANCAMENTO.Value, Consulta!NR_PARCELA.Value)
                        ' The query yields 1 only when a baixa snapshot already exists. Otherwise
                        ' it yields the default 0, and CBool turns that into False.
                        Dim jaFoiBaixada As Boolean = CBool(Funcoes.retornarValorConsulta(Of Decimal)($"SELECT 1 FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE CD_LANCAMENTO = {Consulta!CD_LANCAMENTO.Value} AND NR_PARCELA = {Consulta!NR_PARCELA.Value} AND VL_PARCELA_ORIGINAL_BAIXA_TITULOS > 0", 0, False))

                        ' Or is not short-circuiting, so both percentage boxes are always parsed.
                        Dim inclui_calculo_juros_ou_multa As Boolean = CDec(txt_PrJuros_Mensal.Text) > 0D Or CDec(txt_PrMulta_Mensal.Text) > 0
                        Dim str_juros_multa_ao_dia As String = ""

                        If jaFoiBaixada = False Then
                            ' Captures the current VL_PARCELA and VL_SALDO into the
                            ' *_BAIXA_TITULOS columns, once per installment. Replace swaps the
                            ' decimal comma for the SQL point, so 150,75 becomes 150.75.
                            str_juros_multa_ao_dia = String.Format("VL_PARCELA_ORIGINAL_BAIXA_TITULOS = {0}, VL_SALDO_ORIGINAL_BAIXA_TITULOS = {1}, ",
                                               Replace(CDec(Consulta!VL_PARCELA.Value), ",", "."),
                                               Replace(CDec(Consulta!VL_SALDO.Value), ",", "."))
                        End If

                        ' True when part of the installment is already paid, for example saldo 60
                        ' against parcela 100. Then VL_PARCELA is kept as is and
                        ' VL_PARCELA_ORIGINAL is not written.
                        Dim diasAlterados = CDec(Consulta!VL_SALDO.Value) < CDec(Consulta!VL_PARCELA.Value)

                        ' Rows are updated only when both the payment-form and wallet fields are
                        ' blank. Otherwise the loop just moves on.
                        If String.IsNullOrWhiteSpace(txtFormaPagamentoRenegociacao.Text) AndAlso String.IsNullOrWhiteSpace(txtCarteiraRenegociacao.Text) Then
                            '** Caso já tenha sido baixado, não pode mudar o valor original da parcela
                            If VlOriginalParcela > 0 Then
                                ' Interest and fine are computed by SQL as rate times balance. For
                                ' example, 2% on a saldo of 100 is sent as "(0.02 * 100)". The new
                                ' VL_PARCELA is VL_SALDO_JUROS plus AcrescimoParcela. The
                                ' *_BAIXA_TITULOS interest terms are added only when either rate
                                ' is above zero.
                                CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " &
                                             "   SET DT_ATUALIZACAO = GETDATE(), " &
                                             String.Format("      DT_VENCIMENTO = {0}, ", Campo_Data) &
                                             If(diasAlterados = False, String.Format("      VL_PARCELA = {0}, ", Replace(CDec(Consulta!VL_SALDO_JUROS.Value + AcrescimoParcela), ",", ".")), "      VL_PARCELA = VL_PARCELA, ") &
                                             String.Format("      VL_DESCONTO_CALCULADO = {0}, ", Replace(CDec(Consulta!VL_DESCONTO.Value), ",", ".")) &
                                             String.Format("      VL_JUROS_CALCULADO = ({0} * {1}), ", Replace(CDec(txt_PrJuros_Mensal.Text / 100), ",", "."), Replace(CDec(Consulta!VL_SALDO.Value), ",", ".")) &
                                             String.Format("      VL_MULTA_CALCULADO = ({0} * {1}), ", Replace(CDec(txt_PrMulta_Mensal.Text / 100), ",", "."), Replace(CDec(Consulta!VL_SALDO.Value), ",", ".")) &
                                             str_juros_multa_ao_dia &
                                             IIf(inclui_calculo_juros_ou_multa, String.Format("  VL_JUROS_CALCULADO_BAIXA_TITULOS = ({0} * {1}), ", Replace(CDec(txt_PrJuros_Mensal.Text / 100), ",", "."), Replace(CDec(Consulta!VL_SALDO.Value), ",", ".")) &
                                                  String.Format("  VL_MULTA_CALCULADO_BAIXA_TITULOS = ({0} * {1}), ", Replace(CDec(txt_PrMulta_Mensal.Text / 100), ",", "."), Replace(CDec(Consulta!VL_SALDO.Value), ",", ".")), "") &
                                             String.Format("      CD_USUARIOAT = {0} ", Codigo_Usuario) &
                                             String.Format("WHERE CD_LANCAMENTO = {0} ", Consulta!CD_LANCAMENTO.Value) &
                                             String.Format("  AND NR_PARCELA = {0} ", Consulta!NR_PARCELA.Value))
                            Else
                                ' On the first renegotiation, VL_PARCELA_ORIGINAL receives the
                                ' installment value plus the addition.
                                CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " &
                                            "   SET DT_ATUALIZACAO = GETDATE(), " &
                                            String.Format("      DT_VENCIMENTO = {0}, ", Campo_Data) &
                                            If(diasAlterados = False, String.Format("      VL_PARCELA = {0}, ", Replace(CDec(Consulta!VL_SALDO_JUROS.Value + AcrescimoParcela), ",", ".")), "      VL_PARCELA = VL_PARCELA, ") &
                                            String.Format("      VL_DESCONTO_CALCULADO = {0}, ", Replace(CDec(Consulta!VL_DESCONTO.Value), ",", ".")) &
                                            String.Format("      VL_JUROS_CALCULADO = ({0} * {1}), ", Replace(CDec(txt_PrJuros_Mensal.Text / 100), ",", "."), Replace(CDec(Consulta!VL_SALDO.Value), ",", ".")) &
                                            String.Format("      VL_MULTA_CALCULADO = ({0} * {1}), ", Replace(CDec(txt_PrMulta_Mensal.Text / 100), ",", "."), Replace(CDec(Consulta!VL_SALDO.Value), ",", ".")) &
                                            str_juros_multa_ao_dia &
                                            IIf(inclui_calculo_juros_ou_multa,
                                                String.Format("  VL_JUROS_CALCULADO_BAIXA_TITULOS = ({0} * {1}), ", Replace(CDec(txt_PrJuros_Mensal.Text / 100), ",", "."), Replace(CDec(Consulta!VL_SALDO.Value), ",", ".")) &
                                                String.Format("  VL_MULTA_CALCULADO_BAIXA_TITULOS = ({0} * {1}), ", Replace(CDec(txt_PrMulta_Mensal.Text / 100), ",", "."), Replace(CDec(Consulta!VL_SALDO.Value), ",", ".")), "") &
                                             If(diasAlterados = False, String.Format("      VL_PARCELA_ORIGINAL = {0}, ", Replace(CDec(Consulta!VL_PARCELA.Value + AcrescimoParcela), ",", ".")), "") &
                                             String.Format("      CD_USUARIOAT = {0} ", Codigo_Usuario) &
                                             String.Format("WHERE CD_LANCAMENTO = {0} ", Consulta!CD_LANCAMENTO.Value) &
                                             String.Format("  AND NR_PARCELA = {0} ", Consulta!NR_PARCELA.Value))
                            End If

                            ' Monthly interest plus fine is added to the header only on the first
                            ' renegotiation. Later ones add 0, so the header is not increased
                            ' twice.
                            Dim VlJurosMensal As Decimal = IIf(VlOriginalParcela > 0, 0, CDec(Consulta!VL_JUROS_MENSAL.Value) + CDec(Consulta!VL_MULTA_MENSAL.Value))
                            frm_Principal.st_Status.Text = String.Format("Aguarde... Atualizando Valor Cabeçalho do Título {0}.", Consulta!CD_LANCAMENTO.Value)
                            ' SQL Server evaluates the CASE with pre-update values, so
                            ' VL_TITULO_ORIGINAL keeps the title value from before this first
                            ' increase.
                            CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER " &
                                    "   SET DT_ATUALIZACAO = GETDATE(), " &
                                    "       VL_TITULO_ORIGINAL = CASE WHEN VL_TITULO_ORIGINAL = 0 THEN VL_TITULO ELSE VL_TITULO_ORIGINAL END, " &
                                    String.Format("      VL_TITULO = VL_TITULO + {0}, ", Replace(VlJurosMensal.ToString(), ",", ".")) &
                                    String.Format("      CD_USUARIOAT = {0} ", Codigo_Usuario) &
                                    String.Format("WHERE CD_LANCAMENTO = {0} ", Consulta!CD_LANCAMENTO.Value))
                        End If

                        .MoveNext()
                    End While

                    dgv_Pesquisa.Focus()
                    ' Index 0 of the grouping combo triggers the collective boleto print for the
                    ' processed titles.
                    If cmbAgrupamentoTitulos.SelectedIndex = 0 Then Carrega_Impressao_Coletiva_Boleto()
                End If

                .Close()
            End With
            Consulta = Nothing
            ' An empty text means no Pagar.me check produced a message.
            If Not String.IsNullOrEmpty(Strings_Parcelas_Boleto_Pagarme) Then
                MsgBox(Strings_Parcelas_Boleto_Pagarme, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return True
            End If

            Return False

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' The lookup is given a default of 0, so a missing installment reads as "not yet
    ''' renegotiated".
    ''' </summary>
    Private Function BuscarValorParcelaOriginal(ByVal CodigoLancamento As Long, ByVal NumeroParcela As Long) As Decimal
        Dim VlOriginalParcela As Decimal
        VlOriginalParcela = Funcoes.retornarValorConsulta(Of Decimal)("SELECT VL_PARCELA_ORIGINAL   " &
                                                                        "FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " &
                                                                        String.Format("WHERE CD_LANCAMENTO = {0} ", CodigoLancamento) &
                                                                        String.Format("  AND NR_PARCELA = {0} ", NumeroParcela), 0, False)

        Return VlOriginalParcela
    End Function

    Private Function BuscarGerouRemessaParcela(ByVal CodigoLancamento As Long, ByVal NumeroParcela As Long) As Boolean
        ' X_Gerou_Remessa_Parcela is assigned only when X_GEROU_REMESSA reads true. It then
        ' mirrors the "CR" convenio command check for this launch and installment.
        If Funcoes.retornarValorConsulta(Of Boolean)(($"SELECT X_GEROU_REMESSA FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE CD_LANCAMENTO = {CodigoLancamento} AND NR_PARCELA = {NumeroParcela}"), False, False) Then
            If Funcoes.Verifica_Comando_Baixa_Comando_Alteracao_Convenio_Boleto("CR", CodigoLancamento, NumeroParcela) Then
                X_Gerou_Remessa_Parcela = True
            Else
                X_Gerou_Remessa_Parcela = False
            End If
        End If
    End Function

    ''' <summary>
    ''' Builds the UPDATE from whichever row the recordset is on. The caller uses it while still on
    ''' the first row.
    ''' </summary>
    Private Function GerarSqlAtualizarOcorrenciaAlteracaoVencimento(ByVal TbUpdate As Recordset) As String
        Dim strSql As New StringBuilder
        strSql.Append("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ")
        strSql.Append("SET X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO = 1 ")

        strSql.Append($"WHERE CD_LANCAMENTO = {TbUpdate!CD_LANCAMENTO.Value} ")
        strSql.Append($"AND NR_PARCELA = {TbUpdate!NR_PARCELA.Value}")

        Return strSql.ToString()
    End Function

    ''' <summary>
    ''' Centers identifier, date, installment and flag headers, and right-aligns the money headers.
    ''' A missing column name raises an error handled by Trata_Erros.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Pesquisa.Columns.Item("CD_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns.Item("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns.Item("DT_VENCIMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns.Item("NR_PARCELA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns.Item("VL_PARCELA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns.Item("VL_SALDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns.Item("VL_SALDO_JUROS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns.Item("VL_MULTA_MENSAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns.Item("VL_JUROS_MENSAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns.Item("X_ATUALIZAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' With auto-generation off, later data binding does not add columns beyond those
            ' defined on the grid.
            dgv_Pesquisa.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
