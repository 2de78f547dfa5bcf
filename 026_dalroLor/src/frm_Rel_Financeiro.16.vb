' Builds the accounts-receivable position report. It first checks the date fields, then builds a
' SQL filter from the form's combos and code boxes. It fills a temporary table, keyed by the
' current user, with an INSERT whose SELECT text comes from montaSqlInserRelPosicaoCr. When
' requested, it appends projection rows, and it opens the report only if rows exist. ListaCodigos
' turns each typed code list into a comma-separated list of integers for an IN clause. A bad code
' throws, and the outer Try hands that exception to Trata_Erros.
Imports ADODB
Imports System.Math

Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Steps run in a fixed order: validate, build Where, delete this user's old rows, insert
    ''' positions, then add or clear projections, then report. Deleting before inserting keeps
    ''' earlier runs from adding to the totals.
    ''' </summary>
    Private Sub Contas_AReceber_Posicao()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            ' DoEvents lets the status label repaint before the blocking database calls that
            ' follow.
            System.Windows.Forms.Application.DoEvents()

            'Verifica as Datas
            If Not IsDate(txt_DtInicial.Text) Then
                ' Errors are only flagged here, not returned, so every invalid field gets its icon
                ' before the single check below reports them together.
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The position date is required here, even though the empty-text test further down
            ' would otherwise allow an empty value.
            If Not IsDate(txtDataPosicao.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtDataPosicao, "Informe a Data de Posição.", ErrorIconAlignment.MiddleLeft)
            End If

            If (IsDate(txt_DtInicial.Text)) And (IsDate(txt_DtFinal.Text)) Then
                ' The range check runs only when both dates parse. For example, an initial date of
                ' 10/05 with a final date of 01/05 flags the initial-date field.
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            'Retorna se Tiver qualquer erro de Preenchimento.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                ' The method exits before Loading_Inicia, so no loading form is left open on a
                ' validation failure.
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            'Inicia form de Loading
            Procedures.Loading_Inicia(False)

            'Monta Where
            Dim Where As String = "(TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO > 0)"

            ' Index 0 adds no condition, so every situation is listed. Indexes 1 to 14, 16 and 17
            ' each require one parcel flag to equal 1. Any index above 17 also adds nothing.
            Select Case cmb_Situacao.SelectedIndex

                Case 1 'Desconotado
                    Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_DESCONTADO = 1"
                Case 2 'Endossado
                    Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_ENDOSSO    = 1"
                Case 3 'Sem Lucro
                    Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_SEM_LUCRO  = 1"
                Case 4 'Cartorio
                    Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_CARTORIO   = 1"
                Case 5 'Protestado
                    Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_PROTESTADO = 1"
                Case 6 'SPC
                    Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_SPC = 1"
                Case 7 'Serasa
                    Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_SERASA = 1"
                Case 8 'Sustado
                    Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_SUSTADO = 1"
                Case 9 'Baixado
                    Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BAIXADO = 1"
                Case 10 'Cancelado
                    Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_CANCELADO = 1"
                Case 11 'Procedimento de Cobrança
                    Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_PROCEDIMENTO_COBRANCA = 1"
                Case 12 'Cheque Devolvido
                    Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_CHEQUE_DEVOLVIDO = 1"
                Case 13 'Primeira Carta
                    Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_PRIMEIRA_CARTA = 1"
                Case 14 'Segunda Carta
                    Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_SEGUNDA_CARTA = 1"
                Case 15 'Em Aberto
                    ' "Em Aberto" requires every flag in this list to be 0, so a parcel with any
                    ' one of them set is left out.
                    Where = Where + " AND (TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_CANCELADO = 0 AND " +
                                     "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_CHEQUE_DEVOLVIDO = 0 AND " +
                                     "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_EM_EXECUCAO = 0 AND " +
                                     "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BAIXADO = 0 AND " +
                                     "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_SPC = 0 AND " +
                                     "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_SERASA = 0 AND " +
                                     "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_DESCONTADO = 0 AND " +
                                     "X_ENDOSSO = 0 AND " +
                                     "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_SEM_LUCRO = 0 AND " +
                                     "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_CARTORIO = 0 AND " +
                                     "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_SUSTADO = 0 AND " +
                                     "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_PROTESTADO = 0 AND " +
                                     "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_PRIMEIRA_CARTA = 0 AND " +
                                     "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_SEGUNDA_CARTA = 0)"
                Case 16 'Execução
                    Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_EM_EXECUCAO = 1 "
                Case 17 'Liquidacao de Desconto
                    Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_LIQUIDACAO_DESCONTO = 1"


            End Select

            ' Grouped-boleto parcels are excluded whatever situation is chosen.
            Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO = 0"

            ' Picks which date column the typed range applies to. BETWEEN includes both ends, and
            ' an index outside 0 to 3 applies no date filter. The formatted dates are inserted
            ' into the text exactly as FormatStandardDateTime returns them.
            Select Case cmb_Data_Filtrar.SelectedIndex
                Case 0 'Vencimento
                    Where = Where + (String.Format(" AND (TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.DT_VENCIMENTO BETWEEN {0} AND {1})", FormatStandardDateTime(txt_DtInicial.Text), (FormatStandardDateTime(txt_DtFinal.Text))))
                Case 1 'Emissao
                    Where = Where + (String.Format(" AND (TBL_FINANCEIRO_TITULOS_ARECEBER.DT_EMISSAO BETWEEN {0} AND {1})", FormatStandardDateTime(txt_DtInicial.Text), (FormatStandardDateTime(txt_DtFinal.Text))))
                Case 2 'Lanc
                    Where = Where + (String.Format(" AND (TBL_FINANCEIRO_TITULOS_ARECEBER.DT_LANCAMENTO BETWEEN {0} AND {1})", FormatStandardDateTime(txt_DtInicial.Text), (FormatStandardDateTime(txt_DtFinal.Text))))
                Case 3 'Comp
                    Where = Where + (String.Format(" AND (TBL_FINANCEIRO_TITULOS_ARECEBER.DT_COMPETENCIA BETWEEN {0} AND {1})", FormatStandardDateTime(txt_DtInicial.Text), (FormatStandardDateTime(txt_DtFinal.Text))))
            End Select

            ' Each optional filter is added only when its box holds non-blank text. Values pass
            ' through ListaCodigos, so only parsed integers reach the IN list.
            If Not Trim(ed_Empresa.Text) = "" Then
                Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER.CD_EMPRESA IN (" & ListaCodigos(ed_Empresa.Text) & ")"
            End If

            If Not Trim(ed_Filial.Text) = "" Then
                Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER.CD_FILIAL IN (" & ListaCodigos(ed_Filial.Text) & ")"
            End If

            If Not Trim(txt_Entidade.Text) = "" Then
                Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE IN (" & ListaCodigos(txt_Entidade.Text) & ")"
            End If

            If Not Trim(txt_Vendedor.Text) = "" Then
                ' Vendedor, Grupo and Tipo filter on TBL_ENTIDADES columns, so the SELECT built by
                ' montaSqlInserRelPosicaoCr has to expose that table under this name.
                Where = Where + " AND TBL_ENTIDADES.CD_VENDEDOR IN (" & ListaCodigos(txt_Vendedor.Text) & ")"
            End If

            If Not Trim(txt_Carteira.Text) = "" Then
                Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CARTEIRA IN (" & ListaCodigos(txt_Carteira.Text) & ")"
            End If

            If Not Trim(txt_Carteira_Parcela.Text) = "" Then
                ' Unlike the title-level carteira above, this filter matches the carteira stored
                ' on each parcel.
                Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CARTEIRA IN (" & ListaCodigos(txt_Carteira_Parcela.Text) & ")"
            End If

            If Not Trim(txt_FrPagto.Text) = "" Then
                Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER.CD_FORMA_PAGAMENTO IN (" & ListaCodigos(txt_FrPagto.Text) & ")"
            End If

            If Not Trim(txt_Grupo.Text) = "" Then
                Where = Where + " AND TBL_ENTIDADES.CD_GRUPO IN (" & ListaCodigos(txt_Grupo.Text) & ")"
            End If

            If Not Trim(txt_Tipo.Text) = "" Then
                Where = Where + " AND TBL_ENTIDADES.CD_TIPO IN (" & ListaCodigos(txt_Tipo.Text) & ")"
            End If

            If Not Trim(txt_Portador.Text) = "" Then
                Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER.CD_PORTADOR IN (" & ListaCodigos(txt_Portador.Text) & ")"
            End If

            If Not Trim(txt_Moeda.Text) = "" Then
                Where = Where + " AND TBL_FINANCEIRO_TITULOS_ARECEBER.CD_MOEDA IN (" & ListaCodigos(txt_Moeda.Text) & ")"
            End If

            Dim DT_POSICAO As String = String.Empty

            ' DT_POSICAO stays an empty string when the box is blank, and it is passed on
            ' unchanged together with the finished Where.
            If txtDataPosicao.Text <> "" Then
                DT_POSICAO = txtDataPosicao.Text
            End If

            Dim sSqlInsert As String = montaSqlInserRelPosicaoCr(Where, DT_POSICAO)

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            System.Windows.Forms.Application.DoEvents()

            ' Only rows with the current Codigo_Usuario are removed, so other users' rows in the
            ' shared temporary table remain.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CONTAS_ARECEBER_POSICAO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados do Contas a Receber."
            System.Windows.Forms.Application.DoEvents()

            ' The 20 listed columns must match, in order and count, what the SELECT in sSqlInsert
            ' returns.
            CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_ARECEBER_POSICAO(CD_USUARIO, CD_LANCAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_VENDEDOR, CD_REGIAO, DT_EMISSAO, " +
                            "DT_VENCIMENTO, DT_POSICAO, " + "  DS_REFERENTE,  DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_JURO, VL_DESCONTO, VL_RECEBIMENTO_POSICAO, VL_SALDO) " + $"{sSqlInsert}")

            ' Projections are added only when their panel is visible and option index 1 is chosen.
            ' Any other state takes the Else branch and clears them.
            If pnlExibirProjecoesFinanceiras.Visible And cmbExibirProjecoesFinanceiras.SelectedIndex = 1 Then

                ' Projecoes(True) must run first, because the INSERT below reads this user's rows
                ' from TMP_FINANCEIRO_PROJECOES with CD_TIPO = 1.
                Projecoes(True)

                ' Projection rows ignore the Where filters and are marked with DS_ORIGEM 'PJÇ'.
                ' Their amount goes to VL_PROJECAO_RECEBER while VL_PARCELA and VL_SALDO are 0.
                ' CD_ENTIDADE fills CD_CLIENTE, NR_PARCELA also fills NR_PARCELAS, and DT_POSICAO
                ' is NULL. CD_VENDEDOR and CD_REGIAO are not listed, so 19 columns pair with 19
                ' selected values.
                sSqlInsert = " INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_ARECEBER_POSICAO (CD_USUARIO, CD_LANCAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, DT_EMISSAO, " +
                            "DT_VENCIMENTO, DT_POSICAO, " + "  DS_REFERENTE,  DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_JURO, VL_DESCONTO, VL_RECEBIMENTO_POSICAO, " +
                             "   VL_SALDO, VL_PROJECAO_RECEBER )  " +
                            "SELECT " &
                                      $"	                        {Codigo_Usuario} " &
                                      ", CD_LANCAMENTO" &
                                      ", NR_PARCELA" &
                                      ", CD_EMPRESA" &
                                      ", CD_FILIAL" &
                                      ", CD_ENTIDADE" &
                                      ",DT_EMISSAO" &
                                      ", DT_VENCIMENTO" &
                                      ", NULL      " &
                                      "," &
                                      "   DS_REFERENTE" &
                                      ",  'PJÇ'" & "   " &
                                      ",  0           " &
                                      ", NR_PARCELA " &
                                      ", 0         " &
                                      ", 0                   " &
                                      ", 0                     " &
                                      ",0 " &
                                      ", 0       " &
                                      ", VL_PARCELA " &
                            $"FROM DBO.TMP_FINANCEIRO_PROJECOES WHERE CD_USUARIO = {Codigo_Usuario} AND CD_TIPO = 1" ' Contas a Receber

                CnBanco.Execute(sSqlInsert)

            Else

                frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                System.Windows.Forms.Application.DoEvents()

                ' Removes projection rows left by an earlier run for this user when projections
                ' are not wanted now.
                CnBanco.Execute($"DELETE FROM DBO.TMP_FINANCEIRO_PROJECOES WHERE (CD_USUARIO = {Codigo_Usuario})")

            End If

            Where = String.Empty

            'Finaliza form de Loading
            Procedures.Loading_Fim(False)

            ' The record count is used as the condition: the report opens and the status becomes
            ' "Pronto." only when this user has rows. Otherwise nothing opens and the earlier
            ' status text stays.
            If Busca_RecordCount("TMP_FINANCEIRO_CONTAS_ARECEBER_POSICAO", "CD_USUARIO = " & Codigo_Usuario) Then
                Relatorio()
                frm_Principal.st_Status.Text = "Pronto."

            End If

        Catch ex As Exception
            ' Any exception lands here, including the ArgumentException from ListaCodigos. The
            ' message is sent with the current method's name.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Splits on ';' or ',', drops empty pieces, trims each one and parses it as a Long with the
    ''' invariant culture. Each value is written back out in invariant form. For example, "12;
    ''' 7,,30" becomes "12,7,30". A piece made only of spaces, as in "1; ;2", trims to "" and
    ''' throws. Duplicates are kept, and a leading sign such as "-3" is accepted.
    ''' </summary>
    Private Function ListaCodigos(ByVal Codigos As String) As String
        Dim Valores As New System.Collections.Generic.List(Of String)
        For Each Item As String In Codigos.Split(New Char() {";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
            Dim Codigo As Long
            If Not Long.TryParse(Item.Trim(), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, Codigo) Then
                ' The offending trimmed text goes into the message, so "5;abc" reports "Código
                ' inválido: abc" and the whole report stops.
                Throw New ArgumentException("Código inválido: " & Item.Trim())
            End If
            Valores.Add(Codigo.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Next
        ' Returns an empty string when every piece was empty, for example ";;".
        Return String.Join(",", Valores)
    End Function

End Class
