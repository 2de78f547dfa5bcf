' Saves the header of a simplified billing note from the form's fields into TBL_NOTAS_FATURAMENTO
' through an ADO recordset. Gravar first flags invalid fields on frm_Principal.ErrorProvider. It
' then opens the existing row, or an empty set for a new one, writes the fields and calls Update.
' After that it runs the tax, payment, FCP and tax-reform recalculations, refreshes the MD5 and
' reloads the screen. lbl_Cod, txt_Codigo and Codigo_Pesquisado carry the note's key between these
' steps. atualizarNrChaveNfe relies on Codigo_Pesquisado having been set by a save, and derives
' NR_CHAVE_NFE from a hash of the stored note values.
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.ReformaTributaria

Partial Public Class frm_Notas_Faturamento_Simplificado

    ''' <summary>
    ''' Most checks only mark the control on the ErrorProvider and carry on, and one later test of
    ''' Verifica_ErrorProvider stops the save if any mark remains. Only the retroactive-days check
    ''' and the discount authorization exit immediately. Any exception ends the save where it
    ''' occurred and is reported through Trata_Erros.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte, Optional ByVal gravacaoAutomaticaLote As Boolean = False)
        Try
            ' With the save button disabled, nothing is validated or written.
            If Not btn_Salvar.Enabled Then
                Exit Sub
            End If

            SendKeys.Send("{TAB}")

            Formata_Campos()

            If Not IsNumeric(txt_Frete.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Cliente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(ed_Filial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Carteira.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_FrPagto.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Tipo_NFe.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_NFe, "Tipo de NF-e é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtEmissao.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_SerieNF.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Código da Série da NF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not Valida_Serie_Inativa(txt_SerieNF.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Série Inativa, selecione outra.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The public-operation type is required only when VerificaConfiguracaoEntidadePublica
            ' returns true.
            If VerificaConfiguracaoEntidadePublica() Then
                If Not IsNumeric(txtTipoOperacao.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtTipoOperacao, "Código Tipo Operação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If Not Get_Forma_Pagamento_Vinculada_Carteira(txt_Carteira.Text, txt_FrPagto.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento Não Vinculado à Carteira.", ErrorIconAlignment.MiddleLeft)
            End If

            ' This check runs only with a valid date, and a false result exits without setting any
            ' ErrorProvider message.
            If IsDate(txt_DtEmissao.Text) Then
                If Not Verifica_Dias_Alterar_Dados(Me, txt_DtEmissao.Text) Then
                    Exit Sub
                End If
            End If

            ' The check is skipped when products plus services is zero. Otherwise the comparison
            ' is >=, so an equal discount also fails. For example, with products 100 and services
            ' 50 the limit is 150: a discount of 150 is flagged and 149.99 passes.
            If (CDbl(_valorProdutos) + CDbl(_valorServicos)) > 0 Then
                If CDbl(txt_VlDesconto.Text) >= (CDbl(_valorProdutos) + CDbl(_valorServicos)) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Valor do Desconto não pode ser Maior que o Valor Total.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' For NF-e type 3, the series must have X_CONTINGENCIA_SCAN set in
            ' TBL_EMPRESAS_FILIAIS_SERIE_NOTAS. The series text is concatenated into the filter,
            ' which is why both fields must be numeric first.
            If IsNumeric(txt_Tipo_NFe.Text) And _
                IsNumeric(txt_SerieNF.Text) Then
                If CDbl(txt_Tipo_NFe.Text) = 3 Then

                    If Not CBool(Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                         "X_CONTINGENCIA_SCAN", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", _
                         "CD_SERIE = " & txt_SerieNF.Text, "", "")) Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, _
                        "Código da Série da NF não pode ser Utilizada para Contingêcia SCAN.", ErrorIconAlignment.MiddleLeft)

                    End If

                End If
            End If

            ' A user maximum of zero disables this check. With a maximum of 10 and a discount of
            ' 12, the user is asked. Yes opens frm_Autoriza_Credito, tagged through frm_Chamou,
            ' and X_Autorizou_Credito decides the outcome: if authorized, the error is cleared
            ' with an empty message; if not, the save stops. Answering No also stops the save.
            If CDbl(Pr_Maximo_Desconto_Usuario) > 0 Then
                If CDbl(Pr_Desconto) > CDbl(Pr_Maximo_Desconto_Usuario) Then
                    If MsgBox("DESCONTO SUPERIOR AO PERMITIDO PARA O USUÁRIO ATUAL!" & vbNewLine & vbNewLine & _
                                  "DESEJA AUTORIZAR CRÉDITO/VENDA?", _
                                  MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        frm_Chamou = Me.Name & "_Desconto_Maximo"
                        Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If Not X_Autorizou_Credito Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                            Exit Sub
                        Else
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                        Exit Sub
                    End If
                End If
            End If

            ' The client check runs only when editing an existing entry, that is, when lbl_Cod is
            ' numeric.
            If IsNumeric(lbl_Cod.Text) Then
                Call Verifica_Entidade_Lancamento(TbNotaFaturamento, "CD_CLIENTE", txt_Cliente, Me)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                Call MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim Ssql As String = ""

            ' State 1 means the recordset is open; it must be closed before Open can be called
            ' again.
            If (TbNotaFaturamento.State = 1) Then TbNotaFaturamento.Close()

            ' When editing, the romaneio-printed flag is reset directly on the connection before
            ' the row is opened. For a new note, CD_LANCAMENTO = 0 gives an empty updatable set,
            ' ready for AddNew.
            If IsNumeric(lbl_Cod.Text) Then

                Ssql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")"

                CnBanco.Execute($"UPDATE TBL_NOTAS_FATURAMENTO SET X_IMPRIMIU_ROMANEIO = 0 WHERE CD_LANCAMENTO = {lbl_Cod.Text}")

            Else

                Ssql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = 0)"

            End If

            ' Cursor type 2 is dynamic and lock type 2 is pessimistic. No connection is passed, so
            ' the recordset's existing one is used.
            TbNotaFaturamento.Open(Ssql, , 2, 2)

            Ssql = String.Empty

            ' X_Editou ends up true for an edit and false for a new note.
            X_Editou = True

            If Not IsNumeric(lbl_Cod.Text) Then

                TbNotaFaturamento.AddNew()

                ' The creating user and CD_ORIGEM_DADOS are written only on insert, while
                ' CD_USUARIOAT is written on every save.
                TbNotaFaturamento.Fields("CD_USUARIO").Value = Codigo_Usuario
                TbNotaFaturamento.Fields("CD_ORIGEM_DADOS").Value = 0

                X_Editou = False

            End If

            TbNotaFaturamento.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            ' The status is set only while txt_Codigo is not numeric, so saving an existing note
            ' keeps its stored status.
            If Not IsNumeric(txt_Codigo.Text) Then
                TbNotaFaturamento.Fields("CD_STATUS").Value = CInt(_statusLancamento)
            End If
            TbNotaFaturamento.Fields("CD_EMPRESA").Value = Codigo_Empresa

            TbNotaFaturamento.Fields("CD_CLIENTE").Value = txt_Cliente.Text
            TbNotaFaturamento.Fields("CD_FILIAL").Value = ed_Filial.Text
            TbNotaFaturamento.Fields("CD_CARTEIRA").Value = txt_Carteira.Text
            TbNotaFaturamento.Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text

            TbNotaFaturamento.Fields("CD_SERIE_NF").Value = txt_SerieNF.Text

            ' For optional codes, any non-numeric text is stored as DBNull instead of raising a
            ' conversion error.
            If IsNumeric(txt_Moeda.Text) Then
                TbNotaFaturamento.Fields("CD_MOEDA").Value = txt_Moeda.Text
            Else
                TbNotaFaturamento.Fields("CD_MOEDA").Value = DBNull.Value
            End If

            If IsNumeric(txt_OBSSped.Text) Then
                TbNotaFaturamento.Fields("CD_MENSAGEM").Value = txt_OBSSped.Text
            Else
                TbNotaFaturamento.Fields("CD_MENSAGEM").Value = DBNull.Value
            End If

            TbNotaFaturamento.Fields("DT_EMISSAO").Value = txt_DtEmissao.Text

            TbNotaFaturamento.Fields("VL_COTACAO").Value = CDbl(txt_VlCotacao.Text)
            TbNotaFaturamento.Fields("CD_FRETE").Value = txt_Frete.Text

            If IsNumeric(Me.txtTipoOperacao.Text) Then
                TbNotaFaturamento.Fields("NR_TIPO_OPERACAO_PUBLICO").Value = Me.txtTipoOperacao.Text
            Else
                TbNotaFaturamento.Fields("NR_TIPO_OPERACAO_PUBLICO").Value = DBNull.Value
            End If

            ' The document number and NF-e key are taken from the form only in retroactive-entry
            ' mode; otherwise the stored values remain.
            If X_Digitacao_Retroativa = True Then
                If IsNumeric(ed_Documento.Text) Then
                    TbNotaFaturamento.Fields("NR_DOCUMENTO").Value = ed_Documento.Text
                End If

                If IsNumeric(ed_NFE.Text) Then
                    TbNotaFaturamento.Fields("NR_CHAVE_NFE").Value = ed_NFE.Text
                End If
            End If

            ' When _utilizaTalroLix is false, NR_DESTINO_OPERACAO is left as it was.
            If _utilizaTalroLix Then
                TbNotaFaturamento.Fields("NR_DESTINO_OPERACAO").Value = 1
            End If

            TbNotaFaturamento.Fields("NR_TIPO_NFE").Value = txt_Tipo_NFe.Text

            TbNotaFaturamento.Fields("DS_OBS").Value = Utilitarios.UtilitarioTexto.RemoverAcentos(txt_OBS.Text, New Char() {"-"c, ":"c})
            TbNotaFaturamento.Fields("DS_ESPECIE").Value = Desc_Especie
            TbNotaFaturamento.Fields("DS_MARCA").Value = Desc_Marca

            ' Totals are written only when X_Alterou_Valores is set. CDbl on non-numeric text
            ' throws, which reaches the outer Catch and leaves the row without Update.
            If X_Alterou_Valores Then

                TbNotaFaturamento.Fields("VL_OUTRAS").Value = CDbl(txt_VlOutras.Text)
                TbNotaFaturamento.Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto.Text)

                TbNotaFaturamento.Fields("NR_QUANTIDADE").Value = CDbl(ed_TotalVolumes.Text)

            End If

            If IsNumeric(txt_Tabela_Preco.Text) Then
                TbNotaFaturamento.Fields("CD_TABELA_PRECO").Value = txt_Tabela_Preco.Text
            Else
                TbNotaFaturamento.Fields("CD_TABELA_PRECO").Value = DBNull.Value
            End If

            ' The delivery address item is written only when positive, and it is reset to zero
            ' after a successful save.
            If Nr_Item_Endereco_Entrega_NF > 0 Then
                TbNotaFaturamento.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value = Nr_Item_Endereco_Entrega_NF
            End If

            TbNotaFaturamento.Fields("NR_IE_ST").Value = Get_IE_ST_Entidade(CInt(txt_Cliente.Text), CInt(Codigo_Empresa), CInt(ed_Filial.Text), Me)


            TbNotaFaturamento.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
            ' The competence date comes from the local clock, truncated to the first day of the
            ' month; a save on the 17th gives the 1st of that month at midnight. DT_ATUALIZACAO,
            ' by contrast, comes from the server.
            TbNotaFaturamento.Fields("DT_COMPETENCIA").Value = Convert.ToDateTime(DateTime.Now.ToString("yyyy-MM-01 00:00:00.000"))

            If IsDate(txtDtPrevisaoEntrega.Text) Then
                TbNotaFaturamento.Fields("DT_PREVISAO_ENTREGA").Value = txtDtPrevisaoEntrega.Text
            Else
                TbNotaFaturamento.Fields("DT_PREVISAO_ENTREGA").Value = DBNull.Value
            End If

            If IsNumeric(Cod_Usuario_Autorizou_Desconto) Then
                TbNotaFaturamento.Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value = Cod_Usuario_Autorizou_Desconto
            End If

            ' After Update, CD_LANCAMENTO holds the row's key, which every following step reads.
            TbNotaFaturamento.Update()

            Call Verifica_Regra_Impostos(Me, TbNotaFaturamento.Fields("CD_LANCAMENTO").Value, 1)

            ' Payments are generated and recalculated only if txt_Codigo has text at this point.
            ' For a new note, txt_Codigo is filled from the key only further down.
            If txt_Codigo.Text <> "" Then
                GerarPagamentoAutomaticamente(True, False)
                RecalcularPagamentos()
            End If

            ' LongValue falls back to 0 when the key field cannot be read.
            Call RecalcularFcpItensNota(LongValue(TbNotaFaturamento.Fields("CD_LANCAMENTO"), 0), txt_Cliente.Text, False)

            _reformaTributariaServico.CalcularTotaisCabecalho("TBL_NOTAS_FATURAMENTO", TbNotaFaturamento.Fields("CD_LANCAMENTO").Value.ToString(), txt_Cliente.Text)

            ' For a new note, the generated key is copied to both controls so the next save edits
            ' this row instead of inserting another.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = TbNotaFaturamento.Fields("CD_LANCAMENTO").Value
                txt_Codigo.Text = lbl_Cod.Text
            End If

            ' Codigo_Pesquisado is read by GravarMD5 here and later by atualizarNrChaveNfe.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)

            Call GravarMD5(String.Format("CD_LANCAMENTO = {0}", Codigo_Pesquisado), "TBL_NOTAS_FATURAMENTO", "")

            txt_Vendedor.Text = BuscarCodigoVendedor()

            Call Localizar()

            Nr_Item_Endereco_Entrega_NF = 0

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A service bound to this note as a receivable is built from txt_Codigo.
    ''' validarGeracaoAutomatica selects automatic generation, honouring faturando, or plain
    ''' generation, and installments are generated in both cases. Errors are reported rather than
    ''' rethrown, so Gravar continues to RecalcularPagamentos.
    ''' </summary>
    Private Sub GerarPagamentoAutomaticamente(ByVal validarGeracaoAutomatica As Boolean, Optional faturando As Boolean = False)
        Try

            _lancamentoServico = New PagamentoLancamentoServico(Entities.Faturamento.OrigemPagamento.NotaFiscal, Entities.Faturamento.Enumeradores.TipoPagamento.Receber, CInt(txt_Codigo.Text))

            If validarGeracaoAutomatica Then
                _lancamentoServico.GerarPagamentoAutomaticamente(faturando, Nothing)
            Else
                _lancamentoServico.GerarPagamento(Nothing)
            End If

            _lancamentoServico.GerarParcelasAutomaticamente()

        Catch ex As Entities.Excecoes.ValorMinimoPermitidoParcelaExcecao
            ' On a minimum-installment violation, the note's payments are removed so no partial
            ' set remains; if the note cannot be found, nothing is removed.
            Dim notaFiscal = _buscarFaturamentoServico.ObterNotaFiscal(CInt(txt_Codigo.Text))

            If notaFiscal IsNot Nothing Then
                _faturamentoRepositorio.RemoverPagamentos(Entities.Faturamento.OrigemPagamento.NotaFiscal, notaFiscal.Codigo)
            End If

            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' A fresh service instance recalculates payments for the code in txt_Codigo. There is no Try
    ''' here, so a failure, including CInt on non-numeric text, surfaces in Gravar's Catch.
    ''' </summary>
    Private Sub RecalcularPagamentos()
        Dim pagamentoLancamentoServico As PagamentoLancamentoServico

        If Not String.IsNullOrEmpty(txt_Codigo.Text) Then
            pagamentoLancamentoServico = New PagamentoLancamentoServico(Entities.Faturamento.OrigemPagamento.NotaFiscal, Entities.Faturamento.Enumeradores.TipoPagamento.Receber, CInt(txt_Codigo.Text))

            pagamentoLancamentoServico.RecalcularPagamentos()
        End If
    End Sub

    ''' <summary>
    ''' Reads the note from the SEL_NOTAS_FATURAMENTO view using Codigo_Pesquisado, so a save must
    ''' have run first. If no row matches, the Fields access throws and the error is reported. The
    ''' Finally block closes the recordset on every path.
    ''' </summary>
    Private Sub atualizarNrChaveNfe()

        Dim TbNota As New ADODB.Recordset
        Try

            Dim Ssql As String = "SELECT NR_CPFCNPJ_CLIENTE, NR_DOCUMENTO, VL_TOTAL, VL_BASE_ICMS, VL_ICMS FROM DBO.SEL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & Codigo_Pesquisado & ")"

            If TbNota.State = 1 Then TbNota.Close()

            TbNota.Open(Ssql, CnBanco, 2, 2)

            ' Slashes, dots and hyphens are stripped from the CPF/CNPJ, and dots and commas from
            ' the amounts; for example, "1234,5" becomes "12345". The pieces are hashed in this
            ' order, and the first 32 characters of the hash become the key.
            Dim NR_Chave_Nfe As String = Mid(gerarRegistroMD5({TbNota.Fields("NR_CPFCNPJ_CLIENTE").Value.ToString().Replace("/", "").Replace(".", "").Replace("-", ""), TbNota.Fields("NR_DOCUMENTO").Value, TbNota.Fields("VL_TOTAL").Value.ToString().Replace(".", "").Replace(",", ""), TbNota.Fields("VL_BASE_ICMS").Value.ToString.Replace(".", "").Replace(",", ""), TbNota.Fields("VL_ICMS").Value.ToString.Replace(".", "").Replace(",", "")}), 1, 32)

            ' The MD5 is written again after the key changes, so the stored hash reflects the new
            ' value.
            CnBanco.Execute($"UPDATE TBL_NOTAS_FATURAMENTO SET NR_CHAVE_NFE = '{NR_Chave_Nfe}' WHERE CD_LANCAMENTO =  '{Codigo_Pesquisado}'")

            Call GravarMD5(String.Format("CD_LANCAMENTO = {0}", Codigo_Pesquisado), "TBL_NOTAS_FATURAMENTO", "")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                            "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            If TbNota.State = 1 Then TbNota.Close()
        End Try

    End Sub

    ''' <summary>
    ''' The parts are joined with no separator, so {"12","3"} and {"1","23"} produce the same input.
    ''' The joined text is then passed to Get_MD5.
    ''' </summary>
    Private Function gerarRegistroMD5(ByVal Arr() As String) As String
        Dim Comp As String = ""
        For i As Integer = 0 To Arr.Length - 1
            Comp = Comp & Arr(i)
        Next

        gerarRegistroMD5 = Get_MD5(Comp)
    End Function

End Class
