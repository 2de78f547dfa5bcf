' Part of the form for other notes. It handles the operation-type field, which is checked against
' a fixed four-code list only when the public-entity configuration applies. It builds SELECT text
' for emitted note items, billed notes and origin billing items, and looks up the chosen carteira
' to set _baixarParcelaDevolucao. It also reprocesses stock for the current note, validates the
' expected-delivery date, gates boleto printing and agricultural data, and looks up the
' intermediary payer. The current note is identified by lbl_Cod.Text, and stock reprocessing and
' boleto printing both require _statusLancamento to be Faturado first.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports System.ComponentModel
Imports System.Text
Imports LinqToDB.Data
Imports Mivorio.Empresarial.Entities.DadosProdutor

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When the pressed key equals the configured search key in Variaveis.Cd_Campo_Pesq, the
    ''' operation-type search opens as if its button had been clicked. Any error is reported through
    ''' Trata_Erros along with the current method name.
    ''' </summary>
    Private Sub txtTipoOperacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTipoOperacao.KeyDown

        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btnTipoOperacao_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Disabled fields are skipped entirely. e.Cancel is never set here, so focus can leave the
    ''' field even when the code is flagged as invalid; the only feedback is the error-provider
    ''' icon.
    ''' </summary>
    Private Sub txtTipoOperacao_Validating(sender As Object, e As CancelEventArgs) Handles txtTipoOperacao.Validating

        If Not txtTipoOperacao.Enabled Then
            Exit Sub
        End If

        If VerificaConfiguracaoEntidadePublica() Then

            ' Fills or empties lblTipoOperacao from the typed code; the empty check below relies
            ' on this, because an unknown code leaves the label text empty.
            CarregarTipoOperacaoEntePublico()

            If String.IsNullOrEmpty(lblTipoOperacao.Text) Then

                Provider_Erro(frm_Principal.ErrorProvider, txtTipoOperacao, "Código inválido!", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txtTipoOperacao, "", ErrorIconAlignment.MiddleLeft)

            End If


        Else
            ' Without the public-entity configuration no code is checked, and any previous error
            ' icon and description are cleared.
            Provider_Erro(frm_Principal.ErrorProvider, txtTipoOperacao, "", ErrorIconAlignment.MiddleLeft)
            lblTipoOperacao.Text = String.Empty
        End If

    End Sub

    ''' <summary>
    ''' Maps the typed code to an upper-cased description. The lookup is an exact, case-sensitive
    ''' string match on the dictionary keys "1" to "4", so "01" or " 1" are not found. For example,
    ''' "3" shows "FORNECIMENTO COM PAGAMENTO JÁ REALIZADO", while "5" hides the label and empties
    ''' its text.
    ''' </summary>
    Private Sub CarregarTipoOperacaoEntePublico()

        Dim dicionarioTipoOperacaoEntePublico = New Dictionary(Of String, String) From {
            {"1", "Fornecimento com pagamento posterior"},
            {"2", "Recebimento do pagamento com fornecimento já realizado"},
            {"3", "Fornecimento com pagamento já realizado"},
            {"4", "Recebimento do pagamento com fornecimento posterior"}
        }

        If (dicionarioTipoOperacaoEntePublico.ContainsKey(txtTipoOperacao.Text)) Then

            lblTipoOperacao.Visible = True
            lblTipoOperacao.Text = dicionarioTipoOperacaoEntePublico(txtTipoOperacao.Text).ToUpper
        Else

            lblTipoOperacao.Visible = False
            lblTipoOperacao.Text = String.Empty
        End If
    End Sub
    ''' <summary>
    ''' Returns the item columns of emitted notes with no WHERE or ORDER BY clause, so any
    ''' restriction must be appended to the returned string by the caller.
    ''' </summary>
    Private Function RetornarSqlBuscarMateriaisLancamento() As String

        Dim sql As New StringBuilder

        sql.AppendLine("SELECT DS_INFO_ADICIONAL_NFE,")
        sql.AppendLine("       CD_MATERIAL,")
        sql.AppendLine("       CD_ITEM,")
        sql.AppendLine("       DS_MATERIAL,")
        sql.AppendLine("       DS_INFO_ADICIONAL_NFE,")
        sql.AppendLine("       NR_QUANTIDADE,")
        sql.AppendLine("       VL_UNITARIO,")
        sql.AppendLine("       VL_TOTAL")
        sql.AppendLine("FROM TBL_NOTAS_EMITIDAS_ITENS")


        Return sql.ToString()
    End Function
    ''' <summary>
    ''' Joins each emitted note to its entity by CD_ENTIDADE. The column aliased CD_ENTIDADE carries
    ''' the entity name, not its code. No filter or ordering is added here.
    ''' </summary>
    Private Function RetornarSqlBuscarOutrasNotasFaturadas() As String

        Dim sql As New StringBuilder

        sql.AppendLine("SELECT NOTAS.CD_NOTA,")
        sql.AppendLine("       NOTAS.CD_FILIAL,")
        sql.AppendLine("       NOTAS.NR_DOCUMENTO,")
        sql.AppendLine("       NOTAS.NR_CHAVE_NFE,")
        ' The CASE has no ELSE, so only Faturado notes get a description in CD_STATUS; a note in
        ' any other status yields NULL in that column.
        sql.AppendLine($"      CASE WHEN NOTAS.CD_STATUS = {CInt(EStatusLancamento.Faturado)} THEN '{EStatusLancamento.Faturado.BuscarDescricaoEnumerador()}' END AS CD_STATUS,")
        sql.AppendLine("       NOTAS.DT_EMISSAO,")
        sql.AppendLine("       ENTIDADE.DS_ENTIDADE AS CD_ENTIDADE,")
        sql.AppendLine("       NOTAS.DS_STATUS_RETORNO_NFE,")
        sql.AppendLine("       NOTAS.VL_TOTAL")
        sql.AppendLine("FROM TBL_NOTAS_EMITIDAS AS NOTAS")
        sql.AppendLine("INNER JOIN TBL_ENTIDADES AS ENTIDADE ON NOTAS.CD_ENTIDADE = ENTIDADE.CD_ENTIDADE")



        Return sql.ToString()
    End Function
    ''' <summary>
    ''' Lists billing note items together with how much of each has already been emitted against it.
    ''' The subquery self-joins emitted items to the item each one points to through
    ''' CD_ID_ITEM_DEVOLUCAO, which gives that item's CD_ITEM. It then sums quantities per material,
    ''' item and CD_LANCAMENTO_DEVOLUCAO. For example, an origin item of quantity 10 referenced by
    ''' two Faturado notes with 3 and 2 gets QuantidadeFaturada 5.
    ''' </summary>
    Private Function RetornaSqlPesquisaOrigemNFV(filtro As String) As String
        Dim sql As New StringBuilder

        sql.AppendLine("SELECT TBL_NOTAS_FATURAMENTO_ITENS.CD_ITEM AS CodigoItem,")
        sql.AppendLine("       TBL_NOTAS_FATURAMENTO_ITENS.CD_ID AS Codigo,")
        sql.AppendLine("       TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO AS CodigoLancamento,")
        sql.AppendLine("       TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL AS CodigoMaterial,")
        sql.AppendLine("       TBL_NOTAS_FATURAMENTO_ITENS.DS_MATERIAL AS DescricaoMaterial,")
        sql.AppendLine("       TBL_NOTAS_FATURAMENTO_ITENS.CD_CME AS CodigoCme,")
        sql.AppendLine("       TBL_NOTAS_FATURAMENTO_ITENS.DS_CME AS DescricaoCme,")
        sql.AppendLine("       TBL_NOTAS_FATURAMENTO_ITENS.NR_QUANTIDADE AS Quantidade,")
        sql.AppendLine("       TBL_NOTAS_FATURAMENTO_ITENS.VL_DESCONTO_RATEADO AS DescontoRateado,")
        ' The LEFT JOIN leaves NULL for items never emitted against; ISNULL turns that into 0 so
        ' callers can subtract without null checks.
        sql.AppendLine("    ISNULL(QUANTIDADE_LANCADA.NR_QUANTIDADE,0) AS QuantidadeFaturada")
        sql.AppendLine("FROM TBL_NOTAS_FATURAMENTO_ITENS")
        sql.AppendLine("LEFT JOIN (")
        sql.AppendLine("         SELECT NOTAS_EMITIDAS_ITENS.CD_MATERIAL,")
        sql.AppendLine("                 NOTAS_EMITIDAS_ITENS_DEVOLUCAO.CD_ITEM,")
        sql.AppendLine("                 SUM(NOTAS_EMITIDAS_ITENS.NR_QUANTIDADE) AS NR_QUANTIDADE,")
        sql.AppendLine("                 NOTAS_EMITIDAS_ITENS.CD_LANCAMENTO_DEVOLUCAO ")
        sql.AppendLine("         FROM TBL_NOTAS_EMITIDAS NOTAS_EMITIDAS")
        sql.AppendLine("         JOIN TBL_NOTAS_EMITIDAS_ITENS NOTAS_EMITIDAS_ITENS ON NOTAS_EMITIDAS.CD_NOTA = NOTAS_EMITIDAS_ITENS.CD_NOTA")
        sql.AppendLine("         JOIN TBL_NOTAS_EMITIDAS_ITENS NOTAS_EMITIDAS_ITENS_DEVOLUCAO ON NOTAS_EMITIDAS_ITENS.CD_ID_ITEM_DEVOLUCAO = NOTAS_EMITIDAS_ITENS_DEVOLUCAO.CD_ID")
        ' Only notes in the Faturado status count toward the quantity already emitted.
        sql.AppendLine($"        WHERE NOTAS_EMITIDAS.CD_STATUS = {CInt(EStatusLancamento.Faturado)} ")
        sql.AppendLine("         GROUP BY")
        sql.AppendLine("             NOTAS_EMITIDAS_ITENS.CD_MATERIAL,")
        sql.AppendLine("             NOTAS_EMITIDAS_ITENS_DEVOLUCAO.CD_ITEM,")
        sql.AppendLine("             NOTAS_EMITIDAS_ITENS.CD_LANCAMENTO_DEVOLUCAO ")
        sql.AppendLine("        ) AS QUANTIDADE_LANCADA  ON ")
        sql.AppendLine("             QUANTIDADE_LANCADA.CD_ITEM = TBL_NOTAS_FATURAMENTO_ITENS.CD_ITEM ")
        sql.AppendLine("             AND QUANTIDADE_LANCADA.CD_MATERIAL = TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL")
        sql.AppendLine("             AND QUANTIDADE_LANCADA.CD_LANCAMENTO_DEVOLUCAO = TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO")

        ' filtro is inserted verbatim inside the parentheses. It must be a complete SQL predicate,
        ' because an empty string produces "WHERE ()", which the database rejects.
        sql.AppendLine($"WHERE ({filtro})")

        Return sql.ToString()

    End Function
    ''' <summary>
    ''' Runs on every text change, so each keystroke that leaves a numeric value triggers a query.
    ''' Empty or non-numeric text does nothing.
    ''' </summary>
    Private Sub txt_Carteira_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_Carteira.TextChanged

        If txt_Carteira.Text <> "" Then

            Dim TbCarteira As ADODB.Recordset = Nothing

            Try
                If IsNumeric(txt_Carteira.Text) Then

                    Dim sql As String


                    TbCarteira = New ADODB.Recordset
                    TbCarteira.ActiveConnection = ConexaoBd.CnBanco
                    TbCarteira.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The operation label decides which flag the carteira needs: "ENTRADA"
                    ' requires X_SOMENTE_COMPRA and any other label requires X_SOMENTE_VENDA. Both
                    ' cases also require X_ATIVO.
                    If lbl_Operacao.Text = "ENTRADA" Then

                        sql = "SELECT DS_CARTEIRA, X_BAIXAR_PARCELA_DEVOLUCAO " &
                                    "FROM DBO.TBL_FINANCEIRO_CARTEIRA " &
                                    "WHERE CD_CARTEIRA = " & txt_Carteira.Text & " " &
                                       "AND (X_SOMENTE_COMPRA = 1) " &
                                       "AND (X_ATIVO = 1)"

                    Else

                        sql = "SELECT DS_CARTEIRA, X_BAIXAR_PARCELA_DEVOLUCAO " &
                                    "FROM DBO.TBL_FINANCEIRO_CARTEIRA " &
                                    "WHERE CD_CARTEIRA = " & txt_Carteira.Text & " " &
                                       "AND (X_SOMENTE_VENDA = 1) " &
                                       "AND (X_ATIVO = 1)"

                    End If

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbCarteira, sql)
                    sql = String.Empty

                    ' When no matching active carteira is found, _baixarParcelaDevolucao keeps
                    ' whatever value it already had.
                    If TbCarteira.RecordCount > 0 Then
                        _baixarParcelaDevolucao = CBool(TbCarteira.Fields("X_BAIXAR_PARCELA_DEVOLUCAO").Value)
                    End If

                    TbCarteira.Close()
                    TbCarteira = Nothing

                End If
            Catch ex As Exception
                ' On failure the recordset is closed through Fechar_Recordset before the error is
                ' reported with the exception attached.
                Fechar_Recordset(TbCarteira)
                TbCarteira = Nothing
                Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Checks run in this order: a True result from Set_Registro_Bloqueado aborts, then the note
    ''' code must be numeric, then the status must be Faturado, then the user must confirm. After
    ''' that, each item row of the note triggers one stock recalculation.
    ''' </summary>
    Private Sub ReprocessarEstoqueDoLançamentoAtualToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReprocessarEstoqueDoLançamentoAtualToolStripMenuItem.Click

        Dim rsNotas As New ADODB.Recordset

        Try
            If Set_Registro_Bloqueado(True, 1, TbNotaEmitida, Me) = True Then
                Exit Sub
            End If

            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If

            If _statusLancamento <> EStatusLancamento.Faturado Then

                MsgBox("STATUS DO LANÇAMENTO NÃO PERMITE REPROCESSAR ESTOQUE!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub

            End If

            If MsgBox("Confirma Reprocessar Estoque do Lançamento Atual?", vbQuestion + vbYesNo, My.Application.Info.Title) <> vbYes Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque."
            ' DoEvents lets the status bar repaint before the item loop starts blocking the UI
            ' thread.
            Application.DoEvents()

            rsNotas.Open(String.Format("SELECT TIPO_DOCUMENTO.CD_OPERACAO, " &
                                                              "CABECALHO.CD_NOTA, " &
                                                              "ITEM.CD_ID, " &
                                                              "ITEM.CD_LOTE, " &
                                                              "CABECALHO.DT_EMISSAO, " &
                                                              "CABECALHO.CD_FILIAL, " &
                                                              "CABECALHO.CD_EMPRESA, " &
                                                              "ITEM.CD_MATERIAL " &
                                                      "FROM TBL_NOTAS_EMITIDAS AS CABECALHO " &
                                                      "INNER JOIN TBL_TIPO_DOCUMENTOS AS TIPO_DOCUMENTO " &
                                                              "ON CABECALHO.CD_TIPODOCUMENTO = TIPO_DOCUMENTO.CD_TIPODOCUMENTO " &
                                                      "INNER JOIN TBL_NOTAS_EMITIDAS_ITENS AS ITEM " &
                                                              "ON CABECALHO.CD_NOTA = ITEM.CD_NOTA " &
                                                            "WHERE CABECALHO.CD_NOTA = {0}", lbl_Cod.Text),
                                ConexaoBd.CnBanco,
                                ADODB.CursorTypeEnum.adOpenStatic,
                                ADODB.LockTypeEnum.adLockOptimistic)

            While Not rsNotas.EOF

                ' CD_ORIGEM is 43 when the document type's CD_OPERACAO is 2, and 2 for any other
                ' operation value.
                Dim CD_ORIGEM As Integer = 2

                If rsNotas.Fields("CD_OPERACAO").Value = 2 Then
                    CD_ORIGEM = 43
                End If

                Dim parametrosCulculaEstoque As New List(Of DataParameter)

                parametrosCulculaEstoque.Add(New DataParameter("@CD_EMPRESA", rsNotas.Fields("CD_EMPRESA").Value))
                parametrosCulculaEstoque.Add(New DataParameter("@CD_ORIGEM", CD_ORIGEM))
                parametrosCulculaEstoque.Add(New DataParameter("@CD_LANCAMENTO", rsNotas.Fields("CD_NOTA").Value))
                parametrosCulculaEstoque.Add(New DataParameter("@CD_ID", rsNotas.Fields("CD_ID").Value))
                ' The emission date is sent as a six-digit string with two digits each for year,
                ' month and day.
                parametrosCulculaEstoque.Add(New DataParameter("@DT_KARDEX", Format(rsNotas.Fields("DT_EMISSAO").Value, "yyMMdd")))
                parametrosCulculaEstoque.Add(New DataParameter("@CD_FILIAL", rsNotas.Fields("CD_FILIAL").Value))
                parametrosCulculaEstoque.Add(New DataParameter("@CD_MATERIAL", rsNotas.Fields("CD_MATERIAL").Value))
                _contexto.ExecuteProcedure("PROCEDURE_CALCULA_ESTOQUE", parametrosCulculaEstoque.ToArray())

                ' A null or non-numeric lot makes IsNumeric return False, so lot stock is
                ' recalculated only for items that carry a lot code.
                If IsNumeric(rsNotas.Fields("CD_LOTE").Value) Then
                    Dim parametros As New List(Of DataParameter)
                    parametros.Add(New DataParameter("@CD_LOTE", rsNotas.Fields("CD_LOTE").Value))
                    parametros.Add(New DataParameter("@CD_MATERIAL", rsNotas.Fields("CD_MATERIAL").Value))
                    _contexto.ExecuteProcedure("SP_CALCULA_ESTOQUE_LOTES", parametros.ToArray())
                End If
                rsNotas.MoveNext()
            End While

            ' Reached only after every item row has been processed without an exception.
            frm_Principal.st_Status.Text = "Pronto."
            MsgBox("ESTOQUE REPROCESSADO COM SUCESSO!", vbInformation + vbOKOnly, My.Application.Info.Title)
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Name, Nothing)
        Finally
            ' Finally closes the recordset on every path, including the early Exit Sub returns
            ' inside the Try block.
            Fechar_Recordset(rsNotas)
        End Try
    End Sub

    ''' <summary>
    ''' TOP(1) without ORDER BY means that when a billing launch has several items with the same
    ''' material, the database picks which single one is returned.
    ''' </summary>
    Private Function GerarSqlPesquisaItemNotaFaturamento(codigoLancamento As Integer, codigoMaterial As Integer) As String

        Dim sql As New StringBuilder

        sql.AppendLine("SELECT TOP(1) CD_ID AS Codigo,")
        sql.AppendLine("       CD_ITEM AS CodigoItem,")
        sql.AppendLine("       CD_LANCAMENTO AS CodigoLancamento,")
        sql.AppendLine("       CD_CME AS CodigoCme,")
        sql.AppendLine("       CD_MATERIAL AS CodigoMaterial, ")
        sql.AppendLine("       VL_CUSTO_MEDIO as CustoMedio ")
        sql.AppendLine("FROM TBL_NOTAS_FATURAMENTO_ITENS")
        sql.AppendLine($"WHERE CD_LANCAMENTO = {codigoLancamento} AND CD_MATERIAL = {codigoMaterial}")

        Return sql.ToString()
    End Function

    Private Sub txtDtPrevisaoEntrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDtPrevisaoEntrega.KeyPress

        ' Each typed character is passed to Numeros by its character code, and the character it
        ' returns replaces the one the user typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txtDtPrevisaoEntrega_Validating(sender As Object, e As CancelEventArgs) Handles txtDtPrevisaoEntrega.Validating

        Try
            ' Clears any previous error first, so a date that is now valid loses its old icon.
            Provider_Erro(frm_Principal.ErrorProvider, txtDtPrevisaoEntrega, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            If Trim(txtDtPrevisaoEntrega.Text) = "" Then
                Exit Sub
            End If

            ' A date that Format_Data cannot parse cancels validation and keeps focus in the
            ' field.
            If Not Format_Data(txtDtPrevisaoEntrega, txtDtPrevisaoEntrega.Text) Then
                e.Cancel = True
            ElseIf X_Digitacao_Retroativa = False Then
                ' When retroactive entry is disallowed, a date before the server date only shows
                ' an error icon without cancelling, and the emission-date check below is skipped.
                If CDate(txtDtPrevisaoEntrega.Text) < Busca_DataHora_Servidor(1) Then

                    Provider_Erro(frm_Principal.ErrorProvider, txtDtPrevisaoEntrega, "A Data não pode ser menor que a Data Atual.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    Exit Sub
                End If
            End If

            If e.Cancel Then
                Exit Sub
            End If

            ' CDate throws if txt_DtEmissao is empty or unparseable; the Catch block reports that
            ' instead of letting it propagate.
            If CDate(txtDtPrevisaoEntrega.Text) < CDate(txt_DtEmissao.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtDtPrevisaoEntrega, "A Data não pode ser menor que a Data de Emissão.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Boleto_Click(sender As Object, e As EventArgs) Handles btn_Boleto.Click
        ImprimirBoleto()
    End Sub

    ''' <summary>
    ''' Printing requires a Faturado note and a carteira whose X_IMPRIME_BOLETO flag is set.
    ''' Non-numeric carteira text fails TryParse and leaves codigoCarteira at 0, so that carteira
    ''' code is the one queried.
    ''' </summary>
    Private Sub ImprimirBoleto()

        If _statusLancamento <> EStatusLancamento.Faturado Then
            MsgBox("Lançamento Atual ainda não está Faturado.", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Exit Sub
        End If

        Dim codigoCarteira As Long
        Long.TryParse(txt_Carteira.Text, codigoCarteira)

        If Not retornarValorConsulta(Of Boolean)($"SELECT X_IMPRIME_BOLETO FROM TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = {codigoCarteira}", False, False) Then
            MsgBox("A Carteira Atual não Permite Impressão de Boletos.", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Exit Sub
        End If

        ' frm_Chamou is set before the boleto form opens, so that form can tell which form called
        ' it.
        Variaveis.frm_Chamou = Me.Name
        Centra_Pesquisa_Sem_Maximizar(frm_Financeiro_Boletos)


    End Sub

    ''' <summary>
    ''' Makes sure the note is saved before its agricultural data opens. An unsaved note is saved
    ''' first, and the method aborts if it still has no code. A saved note being edited (edit button
    ''' disabled) by a user with alter permission prompts for a save. Localizar then reloads the
    ''' record by Codigo_Pesquisado.
    ''' </summary>
    Private Sub InformaçõesAgropecuáriasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformaçõesAgropecuáriasToolStripMenuItem.Click

        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                    Gravar(0)
                End If
            End If

            Centra_Detalhamento(frm_Outras_Notas_Dados_Agropecuarios, 4)
            Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Localizar()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btnIntermediadorPagador_Click(sender As Object, e As EventArgs) Handles btnIntermediadorPagador.Click
        Try
            ChamarTelaPesquisaEntidades(False)

            ' In Visual Basic, comparing a string with = Nothing is also True for an empty string,
            ' so an empty search result exits here as well as a cancelled one.
            If codigos_Pesquisados = Nothing Then
                Exit Sub
            End If

            txtIntermediadorPagador.Text = codigos_Pesquisados
            If codigos_Pesquisados.Length > 0 Then
                ' The entity name is looked up in TBL_ENTIDADES by CD_ENTIDADE and shown in the
                ' label.
                BuscarNome(txtIntermediadorPagador, lblIntermediadorPagador, "TBL_ENTIDADES", "DS_ENTIDADE", "CD_ENTIDADE", "")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    Private Sub txtIntermediadorPagador_Validating(sender As Object, e As CancelEventArgs) Handles txtIntermediadorPagador.Validating
        ' An empty code clears the name label without querying the database; any other text is
        ' resolved through the same name lookup as the search button.
        If txtIntermediadorPagador.Text = "" Then
            lblIntermediadorPagador.Text = ""
            Exit Sub
        End If
        BuscarNome(txtIntermediadorPagador, lblIntermediadorPagador, "TBL_ENTIDADES", "DS_ENTIDADE", "CD_ENTIDADE", "")
    End Sub

End Class
