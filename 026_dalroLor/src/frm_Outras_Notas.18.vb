' Copies the note loaded on the form into a new note record, one table at a time over the shared
' CnBanco connection. The header is copied first, with an INSERT...SELECT built by
' RetornarPesquisaCopiaLancamento. The value then returned by Busca_Identity is stored in
' Codigo_Pesquisado and keys every later insert, update and recalculation. So items, messages,
' totals, the future-stock flag, payments and the tax recalculation must all run after the header
' insert. The source note is always read from lbl_Cod.Text, and the form reloads through Localizar
' once the copy finishes.
Imports ADODB
Imports nMivorio.Principal
Imports nMivorio.TabOrder
Imports System
Imports capaCaixa
Imports dalroLor.Funcoes
Imports dalroLor.Procedures
Imports dalroLor.Variaveis
Imports System.Windows.Forms
Imports Mivorio.Empresarial.Entities.Faturamento.Lancamento
Imports Mivorio.Empresarial.Entities.Faturamento.Lancamento.Enumeradores
Imports Mivorio.Empresarial.Entities.Basicos.MetodoPagamento
Imports System.Text
Imports Mivorio.Empresarial.Entities.Faturamento.OutrasNotas
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Faturamento.Lancamento
Imports Mivorio.Empresarial.Negocios.Faturamento.Outras_Notas
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Four guards run before anything is written, and any one of them ends the copy silently or
    ''' with a message: a loaded record, Get_Entidade_Inativa returning True, user confirmation, and
    ''' a document type that is not future delivery. After that the copy writes header, items,
    ''' messages, totals, flag and payments in that order. It then re-reads the new items to
    ''' recalculate taxes.
    ''' </summary>
    Private Sub Copiar_Registro()

        Try

            ' A non-numeric code label means no note is loaded. For example, an empty label shows
            ' the warning and leaves without touching the database.
            If Not IsNumeric(lbl_Cod.Text) Then

                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub

            End If

            ' The check receives the entity text and form name, and a False result ends the copy
            ' without a message from this method.
            If Not Get_Entidade_Inativa(txt_Entidade.Text, Me.Name) Then
                Exit Sub
            End If

            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then

                Exit Sub

            End If

            ' The document type in txt_TipoDoc is looked up in TBL_TIPO_DOCUMENTOS. Any
            ' NR_TIPO_ENTREGA_FUTURA above zero blocks the copy. A non-numeric type makes CInt
            ' throw, and the general handler at the end catches it.
            Dim fEntregaFutura As Integer = CInt(Busca_Campo_Tabela("Copiar_Registro", Me.Name, "NR_TIPO_ENTREGA_FUTURA", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & CInt(txt_TipoDoc.Text), "", ""))

            If fEntregaFutura > 0 Then

                MsgBox("Cópia não permitida para documento Entrega Futura.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Exit Sub

            End If

            'Precisa trazer data de emissão
            Dim lancamentoServico = New LancamentoServico(Of Global.Mivorio.Empresarial.Entities.Faturamento.OutrasNotas.OutrasNotas)(RepositorioBaseEmpresarial.ObterInstancia, CInt(lbl_Cod.Text))

            lancamentoServico.RetornarDataEmissaoConformePeriodoContabil()

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Cabeçalho."
            ' DoEvents lets the status bar repaint during the long sequence of synchronous
            ' database calls.
            Application.DoEvents()

            Dim sSQL As String

            With CnBanco

                sSQL = RetornarPesquisaCopiaLancamento(lbl_Cod.Text)

                .Execute(sSQL)

            End With

            ' Codigo_Pesquisado must be captured immediately after the header insert, because
            ' every following statement targets this new note code.
            Codigo_Pesquisado = Busca_Identity("TBL_NOTAS_EMITIDAS")


            '**** Grava o código md5 do registro que acabou de sr gravado
            GravarMD5($"CD_NOTA = {Codigo_Pesquisado}", "TBL_NOTAS_EMITIDAS", "")

            Dim RSItens = New Recordset

            With RSItens
                ' A client-side cursor makes ADO fill RecordCount, which the later RecordCount > 0
                ' tests depend on.
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Produtos."
            Application.DoEvents()

            With RSItens

                ' State 1 is ADO's open state. An open recordset is closed before it is reopened
                ' with new SQL.
                If .State = 1 Then

                    .Close()

                End If

                sSQL = "SELECT * " & _
                       "FROM DBO.TBL_NOTAS_EMITIDAS_ITENS " & _
                       "WHERE CD_NOTA = " & lbl_Cod.Text

                ' The recordset lists the source note's items, and the loop below uses only their
                ' CD_ITEM values.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RSItens, sSQL)

                sSQL = String.Empty

                If .RecordCount > 0 Then

                    Do While Not .EOF

                        ' Each source item is duplicated by an INSERT...SELECT filtered on its own
                        ' CD_ITEM, so item numbers stay the same in the copy. The user columns
                        ' receive Codigo_Usuario and both date columns receive GETDATE(). The
                        ' column list and the SELECT list match by position, so a new column must
                        ' be added to both at the same place.
                        sSQL = "INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA,                   CD_ITEM, CD_MATERIAL, CD_CME, CD_VENDEDOR, CD_USUARIO,             CD_USUARIOAT,           DS_MATERIAL, DS_UNIDADE, DS_SITTRIBUTARIA, DS_NATUREZA, DS_CFOP, DS_CME, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, Al_ICMS, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_IPI, AL_PIS, AL_COFINS, PR_REDUCAO, PR_COMISSAO, PR_DESCONTO, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, VL_BASE_IPI, Vl_IPI, Vl_PIS, Vl_COFINS, VL_COMISSAO, VL_DESCONTO_ITEM, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO_RATEADO, DT_CADASTRO, DT_ATUALIZACAO, VL_PRE_EMPREGO, CD_LOTE, VL_ROYALTIE, DS_INFO_ADICIONAL_NFE, DS_MOTIVO_VL_UNITARIO, CD_TIPO_EMBALAGEM, VL_BC_ICMS_UF_DEST, PR_ICMS_FCP_UF_DEST, PR_ICMS_INTERNA_UF_DEST, PR_ICMS_INTEREST_UFS_ENVOL, PR_ICMS_PARTILHA, VL_ICMS_RELATIVO_FCP_UF_DEST, VL_ICMS_UF_DEST, VL_ICMS_UF_REMET, CD_ALMOFARIDAO_DESTINO, VL_FCP_ST, VL_FCP_ICMS, VL_ICMS_ST_DESONERADO, AL_FCP, AL_FCP_ST, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, AL_EFETIVA_CBS, AL_EFETIVA_IBS_ESTADUAL, AL_EFETIVA_IBS_MUNICIPAL,AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL,AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL,AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS, AL_IBS_MUNICIPAL_REGULAR, VL_IBS_MUNICIPAL_REGULAR, AL_IBS_ESTADUAL_REGULAR, VL_IBS_ESTADUAL_REGULAR, AL_CBS_REGULAR, VL_CBS_REGULAR, VL_FUST, AL_FUST, VL_FUNTTEL, AL_FUNTTEL, CD_CREDITO_PRESUMIDO_IBS_CBS, VL_BASE_CREDITO_PRESUMIDO_IBS_CBS, AL_CREDITO_PRESUMIDO_IBS, VL_CREDITO_PRESUMIDO_IBS, AL_CREDITO_PRESUMIDO_CBS, VL_CREDITO_PRESUMIDO_CBS) " & _
                                   "SELECT                                    " & Codigo_Pesquisado & ", CD_ITEM, CD_MATERIAL, CD_CME, CD_VENDEDOR, " & Codigo_Usuario & ", " & Codigo_Usuario & ", DS_MATERIAL, DS_UNIDADE, DS_SITTRIBUTARIA, DS_NATUREZA, DS_CFOP, DS_CME, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, Al_ICMS, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_IPI, AL_PIS, AL_COFINS, PR_REDUCAO, PR_COMISSAO, PR_DESCONTO, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, VL_BASE_IPI, Vl_IPI, Vl_PIS, Vl_COFINS, VL_COMISSAO, VL_DESCONTO_ITEM, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO_RATEADO, GETDATE(),   GETDATE(),      VL_PRE_EMPREGO, CD_LOTE, VL_ROYALTIE, DS_INFO_ADICIONAL_NFE, DS_MOTIVO_VL_UNITARIO, CD_TIPO_EMBALAGEM, VL_BC_ICMS_UF_DEST, PR_ICMS_FCP_UF_DEST, PR_ICMS_INTERNA_UF_DEST, PR_ICMS_INTEREST_UFS_ENVOL, PR_ICMS_PARTILHA, VL_ICMS_RELATIVO_FCP_UF_DEST, VL_ICMS_UF_DEST, VL_ICMS_UF_REMET, CD_ALMOFARIDAO_DESTINO, VL_FCP_ST, VL_FCP_ICMS, VL_ICMS_ST_DESONERADO, AL_FCP, AL_FCP_ST, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, AL_EFETIVA_CBS, AL_EFETIVA_IBS_ESTADUAL, AL_EFETIVA_IBS_MUNICIPAL,AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL,AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL,AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS, AL_IBS_MUNICIPAL_REGULAR, VL_IBS_MUNICIPAL_REGULAR, AL_IBS_ESTADUAL_REGULAR, VL_IBS_ESTADUAL_REGULAR, AL_CBS_REGULAR, VL_CBS_REGULAR, VL_FUST, AL_FUST, VL_FUNTTEL, AL_FUNTTEL, CD_CREDITO_PRESUMIDO_IBS_CBS, VL_BASE_CREDITO_PRESUMIDO_IBS_CBS, AL_CREDITO_PRESUMIDO_IBS, VL_CREDITO_PRESUMIDO_IBS, AL_CREDITO_PRESUMIDO_CBS, VL_CREDITO_PRESUMIDO_CBS " & _
                                   "FROM DBO.TBL_NOTAS_EMITIDAS_ITENS " & _
                                   "WHERE (CD_NOTA = " & lbl_Cod.Text & ") AND (CD_ITEM = " & RSItens.Fields("CD_ITEM").Value & ")"

                        CnBanco.Execute(sSQL)

                        .MoveNext()

                    Loop

                    ' The item checksum is written once, after all items are inserted, and only
                    ' when the source note had items.
                    GravarMD5($"CD_NOTA = {Codigo_Pesquisado}", "TBL_NOTAS_EMITIDAS_ITENS", "")

                End If

            End With

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Mensagens."
            Application.DoEvents()

            With CnBanco

                ' Messages are copied in one set-based statement. A note without messages simply
                ' inserts zero rows.
                sSQL = "INSERT INTO DBO.TBL_NOTAS_EMITIDAS_MENSAGENS (CD_NOTA,               CD_MENSAGEM, DS_MENSAGEM)" & _
                       "SELECT                                    " & Codigo_Pesquisado & ", CD_MENSAGEM, DS_MENSAGEM FROM DBO.TBL_NOTAS_EMITIDAS_MENSAGENS WHERE (CD_NOTA = " & lbl_Cod.Text & ")"

                .Execute(sSQL)

            End With

            ' The tax rules run on the new note with argument 2, after its items and messages
            ' exist and before the totals procedure.
            Verifica_Regra_Impostos(Me, Codigo_Pesquisado, 2)

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais."
            Application.DoEvents()

            With CnBanco

                ' The totals procedure runs on the new note code only after all its items are in
                ' place, so the header totals reflect the copied lines.
                sSQL = "SP_TOTAL_NOTAS_EMITIDAS " & Codigo_Pesquisado

                .Execute(sSQL)

            End With

            Get_Dados_Tipo_Documento()

            ' X_Estoque_Futuro is read right after Get_Dados_Tipo_Documento. When it is true, the
            ' new header is flagged. The header checksum is then written again because the header
            ' changed after the first GravarMD5.
            If X_Estoque_Futuro Then

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados do Cabeçalho."
                Application.DoEvents()

                With CnBanco

                    sSQL = "UPDATE DBO.TBL_NOTAS_EMITIDAS " & _
                           "SET " & _
                           "X_ESTOQUE_FUTURO = 1 " & _
                           "WHERE CD_NOTA = " & Codigo_Pesquisado

                    .Execute(sSQL)

                End With

                'Grava o código md5 do registro que acabou de ser alterado
                GravarMD5($"CD_NOTA = {Codigo_Pesquisado}", "TBL_NOTAS_EMITIDAS", "")

            End If

            ' Payments are taken from the note whose code is in txt_Codigo.Text and copied to
            ' Codigo_Pesquisado under the OutrasNotas origin, with False as the last argument.
            Dim pagamentoCopia As New PagamentoLancamentoServico(OrigemPagamento.OutrasNotas, TipoPagamento.Receber, CInt(txt_Codigo.Text))
            pagamentoCopia.CopiarPagamentos(OrigemPagamento.OutrasNotas, CInt(Codigo_Pesquisado), False)

            Fechar_Recordset(RSItens)

            RSItens = Nothing

            ' A fresh client-side recordset is created so the new note's items can be queried
            ' independently of the closed source query.
            RSItens = New Recordset

            With RSItens
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With RSItens

                If .State = 1 Then

                    .Close()

                End If

                ' This query reads the items of the new note, not the source note.
                sSQL = "SELECT * " & _
                       "FROM DBO.TBL_NOTAS_EMITIDAS_ITENS " & _
                       "WHERE CD_NOTA = " & Codigo_Pesquisado

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RSItens, sSQL)

                sSQL = String.Empty

                If .RecordCount > 0 Then

                    ' Taxes are recalculated by the service, and the tax rules applied again, only
                    ' when the new note has at least one item. An itemless copy keeps the values
                    ' set by the earlier steps.
                    Me._outrasNotasServico.RecalcularImpostos(Codigo_Pesquisado)

                    Verifica_Regra_Impostos(Me, Codigo_Pesquisado, 2)

                End If

                Fechar_Recordset(RSItens)

            End With

            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Localizar runs after the success message, so the form shows the refreshed data.
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As PeriodoContabilFechadoExcecao
            MsgBox(ex.Message, MsgBoxStyle.Information, My.Application.Info.Title)
        Catch ex As Exception

            ' Any other failure goes to Trata_Erros with the method name appended. Statements
            ' already executed stay in the database, because this method wraps none of them in a
            ' transaction.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name,
                        ex)

        End Try

    End Sub

    ''' <summary>
    ''' Builds the header copy as a single INSERT...SELECT, taking the source note code from
    ''' lbl_Cod.Text.
    ''' </summary>
    Private Function RetornarPesquisaCopiaLancamento(text As String) As String

        Try
            Dim strSql As New StringBuilder
            ' The SELECT list matches this column list by position. CD_STATUS and CD_ORIGEM_DADOS
            ' are set to the constant 1, and the user columns are set to Codigo_Usuario.
            ' DT_EMISSAO, DT_LANCAMENTO and DT_SAIDA take today's date: DateTime.Now in the
            ' sortable "s" format (yyyy-MM-ddTHH:mm:ss) is cast to DATE, which drops the time.
            ' HR_SAIDA and the registration dates use GETDATE(). Every other column is copied from
            ' the source row.
            strSql.AppendLine("INSERT INTO DBO.TBL_NOTAS_EMITIDAS (CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_TIPODOCUMENTO, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_FRETE, CD_STATUS, CD_VENDEDOR,       CD_USUARIO,     CD_USUARIOAT, DS_LOCAL_EMBARQUE_EXPORTACAO, DS_UF_EMBARQUE_EXPORTACAO,                                   DT_EMISSAO,                                DT_LANCAMENTO, DS_ESPECIE, DS_MARCA, DS_OBS, DT_CADASTRO, DT_ATUALIZACAO, NR_PLACA, NR_QUANTIDADE, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_ITENS, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, CD_VEICULO, NR_FINALIDADE_NFE, NR_TIPO_NFE, CD_SINTEGRA, CD_SERIE_NF, VL_FRETE_FOB, CD_TRANSPORTADOR_REDESPACHO, CD_ORIGEM_DADOS, VL_ICMS_TOTAL_FCP_UF_DEST, VL_ICMS_TOTAL_UF_DEST, VL_ICMS_TOTAL_UF_REMET, NR_IND_PRES, NR_DESTINO_OPERACAO, CD_TABELA_CONTABIL, VL_FCP_ST,                                     DT_SAIDA,  HR_SAIDA, CD_OBRA, VL_ICMS_ST_DESONERADO, X_INTERMEDIADOR_MARKETPLACE, CD_ENTIDADE_INTERMEDIADOR, VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, NR_TIPO_FINALIDADE_NFE, DT_PREVISAO_ENTREGA, VL_DIFERIMENTO_IBS_MUNICIPAL, VL_DIFERIMENTO_IBS_ESTADUAL, VL_DIFERIMENTO_CBS, VL_FUST, VL_FUNTTEL, CD_INTERMEDIADOR_PAGAMENTO, VL_CREDITO_PRESUMIDO_IBS, VL_CREDITO_PRESUMIDO_CBS)")
            strSql.AppendLine($"SELECT                             CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_TIPODOCUMENTO, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_FRETE,         1, CD_VENDEDOR, {Codigo_Usuario}, {Codigo_Usuario}, DS_LOCAL_EMBARQUE_EXPORTACAO, DS_UF_EMBARQUE_EXPORTACAO, CAST('{DateTime.Now.ToString("s")}' AS DATE), CAST('{DateTime.Now.ToString("s")}' AS DATE), DS_ESPECIE, DS_MARCA, DS_OBS,   GETDATE(),      GETDATE(), NR_PLACA, NR_QUANTIDADE, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_ITENS, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, CD_VEICULO, NR_FINALIDADE_NFE, NR_TIPO_NFE, CD_SINTEGRA, CD_SERIE_NF, VL_FRETE_FOB, CD_TRANSPORTADOR_REDESPACHO,               1, VL_ICMS_TOTAL_FCP_UF_DEST, VL_ICMS_TOTAL_UF_DEST, VL_ICMS_TOTAL_UF_REMET, NR_IND_PRES, NR_DESTINO_OPERACAO, CD_TABELA_CONTABIL, VL_FCP_ST, CAST('{DateTime.Now.ToString("s")}' AS DATE), GETDATE(), CD_OBRA, VL_ICMS_ST_DESONERADO, X_INTERMEDIADOR_MARKETPLACE, CD_ENTIDADE_INTERMEDIADOR, VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, NR_TIPO_FINALIDADE_NFE, DT_PREVISAO_ENTREGA, VL_DIFERIMENTO_IBS_MUNICIPAL, VL_DIFERIMENTO_IBS_ESTADUAL, VL_DIFERIMENTO_CBS, VL_FUST, VL_FUNTTEL, CD_INTERMEDIADOR_PAGAMENTO, VL_CREDITO_PRESUMIDO_IBS, VL_CREDITO_PRESUMIDO_CBS")
            strSql.AppendLine($"FROM TBL_NOTAS_EMITIDAS WHERE CD_NOTA = {lbl_Cod.Text}")

            ' AppendLine separates the three clauses with line breaks, which SQL Server treats as
            ' whitespace.
            Return strSql.ToString
        Catch ex As Exception
        End Try
    End Function

End Class
