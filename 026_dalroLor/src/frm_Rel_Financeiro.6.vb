' Builds the data behind two "livro de duplicatas" reports from this form's fields, and normalizes
' its numeric text boxes. Each report path checks the date range and caps it at 12 months. It
' turns the code fields into a SQL WHERE fragment, deletes the current user's rows from a temp
' table and refills it with INSERT…SELECT, then calls Relatorio only when Busca_RecordCount finds
' rows for that user. The steps run in a fixed order: validation, Loading_Inicia, the month check,
' delete, insert, Loading_Fim, the row count, then Relatorio. Codigo_Usuario ties every temp row
' to the user who ran the report.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Any non-numeric text, including an empty box, becomes 0, so the Format calls below
            ' always receive a number.
            If Not IsNumeric(txt_Pr_Juros.Text) Then
                txt_Pr_Juros.Text = 0
            End If

            If Not IsNumeric(txt_Pr_Multa.Text) Then
                txt_Pr_Multa.Text = 0
            End If

            If Not IsNumeric(txt_NrGrau_Inadimplencia.Text) Then
                txt_NrGrau_Inadimplencia.Text = 0
            End If

            If Not IsNumeric(txt_Cotacao_Moeda.Text) Then
                txt_Cotacao_Moeda.Text = 0
            End If

            ' "Standard" gives two decimals and group separators in the current culture, so 1234.5
            ' shows as 1,234.50 under an English culture.
            txt_Pr_Juros.Text = Format(txt_Pr_Juros.Text, "Standard")
            txt_Pr_Multa.Text = Format(txt_Pr_Multa.Text, "Standard")
            txt_NrGrau_Inadimplencia.Text = Format(txt_NrGrau_Inadimplencia.Text, "Standard")
            txt_Cotacao_Moeda.Text = Format(txt_Cotacao_Moeda.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch Error_Renamed As Exception
            ' Failures go to Trata_Erros with the method name appended, so the form stays open
            ' instead of raising the exception.
            Call Trata_Erros(Error_Renamed.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps only digits, semicolons, dots and spaces and treats Nothing as empty. Callers then
    ''' replace each ";" with an OR on the same column, so "12;3x" becomes "12;3" and then
    ''' "CD_EMPRESA = 12 OR CD_EMPRESA = 3".
    ''' </summary>
    Private Function Filtro_Somente_Codigos(ByVal texto As String) As String
        Return System.Text.RegularExpressions.Regex.Replace(If(texto, ""), "[^0-9;. ]", "")
    End Function

    Private Sub Livro_Duplicatas_AReceber()
        Dim filtro As String

        Try
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            ' Every check runs before Verifica_ErrorProvider, so all invalid fields get an error
            ' icon at once instead of one at a time.
            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The range comparison runs only when both texts parse as dates, so CDate cannot throw
            ' here.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' This exits before Loading_Inicia, so the early return needs no matching Loading_Fim.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else
                Call Loading_Inicia(False)
            End If

            ' Adding one month to the final date makes the count inclusive of the last month.
            ' January to December of one year gives 12 and passes; January to January of the next
            ' year gives 13 and is rejected.
            If DateDiff(DateInterval.Month, CDate(txt_DtInicial.Text), CDate(txt_DtFinal.Text).AddMonths(1)) > 12 Then
                MsgBox("NÚMERO DE MESES INFORMADO NÃO PERMITIDO!" & vbNewLine &
                       "MÁXIMO PERMITIDO 12 (DOZE) MESES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                ' Loading_Inicia has already run at this point, so the loading state must be
                ' closed before leaving.
                Call Loading_Fim(False)
                Exit Sub
            End If

            filtro = ""

            ' This fixed first condition lets each later fragment begin with " AND" no matter
            ' which fields are filled.
            filtro = "(CD_LANCAMENTO > 0)"

            ' Dates are sent as yyyy-MM-dd text, so the query does not depend on the client's
            ' regional date format; BETWEEN includes both ends.
            filtro = filtro & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" &
            Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" &
            Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

            ' A blank field adds no condition, so all companies are included; the same rule
            ' applies to branch and ledger account below.
            If Not Trim(ed_Empresa.Text) = "" Then
                filtro = filtro & " AND (CD_EMPRESA = " &
                                        Replace(Filtro_Somente_Codigos(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") &
                         ")"
            End If

            If Not Trim(ed_Filial.Text) = "" Then
                filtro = filtro & " AND (CD_FILIAL = " &
                                        Replace(Filtro_Somente_Codigos(ed_Filial.Text), ";", " OR CD_FILIAL = ") &
                         ")"
            End If

            If Not Trim(txt_Conta_Contabil.Text) = "" Then
                filtro = filtro & " AND (CD_CONTA_CONTABIL = " &
                                        Replace(Filtro_Somente_Codigos(txt_Conta_Contabil.Text), ";", " OR CD_CONTA_CONTABIL = ") &
                         ")"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Only this user's rows are removed, so other users' temp data survives. This delete
            ' must come before the inserts, or a second run would duplicate rows.
            Call ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CONTAS_ARECEBER_LIVRO_DUPLICATAS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Livro Duplicatas a Receber."
            Application.DoEvents()

            ' DateDiff counts month boundaries crossed, so March to May gives 2 and the loop from
            ' 0 inserts 3 rows.
            Dim QtdeMeses = DateDiff(DateInterval.Month, CDate(txt_DtInicial.Text), CDate(txt_DtFinal.Text))

            For x As Long = 0 To QtdeMeses
                ' Each pass adds a placeholder row with CD_LANCAMENTO 0, NR_DOCUMENTO 999999 and
                ' the session company and branch. Its emission and due dates are the start date
                ' moved x months, so every month in the range has a row whatever titles match.
                ' AddMonths clamps the day, so a start on the 31st falls on the 30th in a 30-day
                ' month.
                Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_ARECEBER_LIVRO_DUPLICATAS(CD_USUARIO,          CD_LANCAMENTO, NR_PARCELA, NR_PARCELAS,     CD_EMPRESA,             CD_FILIAL,         CD_CLIENTE,      DT_EMISSAO,                                                                   DT_VENCIMENTO,                                                           NR_DOCUMENTO) " &
                                      "SELECT " & vbTab & "                      " & vbTab & vbTab & "                     " & Codigo_Usuario & " , 0,             0,          0,           " & Codigo_Empresa & ", " & Codigo_Filial & ", 0,          '" & Format(CDate(txt_DtInicial.Text).AddMonths(x), "yyMMdd") & "', '" & Format(CDate(txt_DtInicial.Text).AddMonths(x), "yyMMdd") & "', 999999")
            Next

            ' Copies the matching titles from the source view with the current user's code stamped
            ' on each row, which is what the delete above and the count below key on.
            Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_ARECEBER_LIVRO_DUPLICATAS(CD_USUARIO,          CD_LANCAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_HISTORICO, DS_HISTORICO, DT_EMISSAO, DT_VENCIMENTO, DS_OBS, DS_REFERENTE, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, DT_RECEBIMENTO, VL_RECEBIMENTO, VL_SALDO) " &
                                  "SELECT " & vbTab & "                      " & vbTab & vbTab & "                     " & Codigo_Usuario & " , CD_LANCAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_HISTORICO, DS_HISTORICO, DT_EMISSAO, DT_VENCIMENTO, DS_OBS, DS_REFERENTE, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, DT_RECEBIMENTO, VL_RECEBIMENTO, VL_SALDO FROM DBO.SRE_FINANCEIRO_TITULOS_ARECEBER_LIVRO_DUPLICATAS WHERE (" & filtro & ")")

            filtro = String.Empty

            Call Loading_Fim(False)

            ' When the count finds no rows for this user, the method returns quietly and Relatorio
            ' is not called.
            If Not Busca_RecordCount("TMP_FINANCEIRO_CONTAS_ARECEBER_LIVRO_DUPLICATAS", "CD_USUARIO = " & Codigo_Usuario) Then
                Exit Sub
            End If

            Call Relatorio()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Error_Renamed As Exception
            Call Trata_Erros(Error_Renamed.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same validation and temp-table steps as the receivables book, but builds the
    ''' advances data through InsercaoTotalDuplicatas.
    ''' </summary>
    Private Sub Livro_Duplicatas_AReceber_Adiantamentos()
        ' Starts empty rather than with a base condition, because InsercaoTotalDuplicatas appends
        ' this text after its own X_CLIENTE test. That is why every fragment here starts with "
        ' AND".
        Dim filtro As String = ""

        Try
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else
                Call Loading_Inicia(False)
            End If

            If DateDiff(DateInterval.Month, CDate(txt_DtInicial.Text), CDate(txt_DtFinal.Text).AddMonths(1)) > 12 Then
                MsgBox("NÚMERO DE MESES INFORMADO NÃO PERMITIDO!" & vbNewLine &
                       "MÁXIMO PERMITIDO 12 (DOZE) MESES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Loading_Fim(False)
                Exit Sub
            End If

            'Define Filtros do Livro de Duplicatas a Receber
            If Not Trim(txt_Conta_Corrente.Text) = "" Then
                ' Matches the entry account of advances in the range; entities with no advance
                ' there have NULL in this column and drop out when this filter is set.
                filtro = filtro & " AND (CD_CONTA_CORRENTE_ENTRADA = " &
                                        Replace(Filtro_Somente_Codigos(txt_Conta_Corrente.Text), ";", " OR CD_CONTA_CORRENTE_ENTRADA = ") &
                     ")"
            End If

            If Not Trim(txt_Conta_Corrente_Saida.Text) = "" Then
                filtro = filtro & " AND (CD_CONTA_CORRENTE_SAIDA = " &
                                        Replace(Filtro_Somente_Codigos(txt_Conta_Corrente_Saida.Text), ";", " OR CD_CONTA_CORRENTE_SAIDA = ") &
                         ")"
            End If

            If Not Trim(txt_Entidade.Text) = "" Then
                ' The column is qualified because both joined tables have CD_ENTIDADE, which would
                ' otherwise be ambiguous.
                filtro = filtro & " AND (TBL_ENTIDADES.CD_ENTIDADE = " &
                                        Replace(Filtro_Somente_Codigos(txt_Entidade.Text), ";", " OR TBL_ENTIDADES.CD_ENTIDADE = ") &
                         ")"
            End If

            Dim filtroTmp As String = ""

            If Not Trim(ed_Filial.Text) = "" Then
                filtroTmp = filtroTmp & " (CD_FILIAL = " &
                                        Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") &
                        ")"
            End If

            If Not Trim(ed_Empresa.Text) = "" Then
                filtroTmp = filtroTmp & " AND (CD_EMPRESA = " &
                                        Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") &
                        ")"
            End If

            If Not Trim(txt_Entidade.Text) = "" Then
                filtroTmp = filtroTmp & " AND (CD_ENTIDADE = " &
                                        Replace(txt_Entidade.Text, ";", " OR CD_CLIENTE = ") &
                        ")"
            End If

            If Not Trim(txt_Carteira.Text) = "" Then
                filtroTmp = filtroTmp & " AND (CD_CARTEIRA = " &
                                        Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") &
                        ")"
            End If

            If Not Trim(txt_Portador.Text) = "" Then
                filtroTmp = filtroTmp & " AND (CD_PORTADOR = " &
                                        Replace(txt_Portador.Text, ";", " OR CD_PORTADOR = ") &
                        ")"
            End If

            If Not Trim(txt_FrPagto.Text) = "" Then
                filtroTmp = filtroTmp & " AND (CD_FORMA_PAGAMENTO = " &
                                        Replace(txt_FrPagto.Text, ";", " OR CD_FORMA_PAGAMENTO = ") &
                        ")"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' As in the receivables book, only the current user's rows are cleared before the new
            ' insert.
            Call ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_LIVRO_DUPLICATAS_ADIANTAMENTOS  WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Livro Duplicatas a Receber - Adiantamentos."
            Application.DoEvents()

            ' Only the fragment is passed in; the date range is read again from the form fields
            ' inside the method.
            InsercaoTotalDuplicatas(filtro)

            filtro = String.Empty

            Call Loading_Fim(False)

            If Not Busca_RecordCount("TMP_FINANCEIRO_LIVRO_DUPLICATAS_ADIANTAMENTOS", "CD_USUARIO = " & Codigo_Usuario) Then
                Exit Sub
            End If

            Call Relatorio()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Error_Renamed As Exception
            Call Trata_Erros(Error_Renamed.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one row per client entity for each of its client advances inside the date range, or
    ''' one row with NULL advance columns when it has none. Each row carries the client's balance
    ''' from before the start date. Company and branch come from the session, not from the form
    ''' fields.
    ''' </summary>
    Private Function InsercaoTotalDuplicatas(filtro As String)
		Dim sqlDuplicatasAdiantamentos As New System.Text.StringBuilder(1048)

		sqlDuplicatasAdiantamentos.AppendLine("INSERT INTO DBO.TMP_FINANCEIRO_LIVRO_DUPLICATAS_ADIANTAMENTOS  (CD_USUARIO, CD_ENTIDADE, CD_EMPRESA, CD_FILIAL, VL_ENTRADA, VL_SAIDA, DT_LANCAMENTO, DS_REFERENTE, CD_CONTA_CORRENTE_ENTRADA, CD_LCTO_CP, NR_PARCELA, CD_ITEM, X_ADTO_FORNECEDOR, X_ADTO_CLIENTE, CD_LCTO_CR, CD_CONTA_CORRENTE_SAIDA, CD_ID_ADIANTAMENTO, VL_SALDO_ANTERIOR,X_VL_ANTERIOR) ")
		sqlDuplicatasAdiantamentos.AppendLine($"SELECT {Variaveis.Codigo_Usuario},")
		sqlDuplicatasAdiantamentos.AppendLine("       TBL_ENTIDADES.CD_ENTIDADE, ")
		sqlDuplicatasAdiantamentos.AppendLine($"{vbTab}   {Variaveis.Codigo_Empresa},")
		sqlDuplicatasAdiantamentos.AppendLine($"{vbTab}   {Variaveis.Codigo_Filial},")
		sqlDuplicatasAdiantamentos.AppendLine("       TBL_ENTIDADES_ADIANTAMENTOS.VL_ENTRADA, ")
		sqlDuplicatasAdiantamentos.AppendLine("       TBL_ENTIDADES_ADIANTAMENTOS.VL_SAIDA, ")
		sqlDuplicatasAdiantamentos.AppendLine("       TBL_ENTIDADES_ADIANTAMENTOS.DT_LANCAMENTO, ")
		sqlDuplicatasAdiantamentos.AppendLine("       TBL_ENTIDADES_ADIANTAMENTOS.DS_REFERENTE, ")
		sqlDuplicatasAdiantamentos.AppendLine("       TBL_ENTIDADES_ADIANTAMENTOS.CD_CONTA_CORRENTE_ENTRADA, ")
		sqlDuplicatasAdiantamentos.AppendLine(vbTab & "   TBL_ENTIDADES_ADIANTAMENTOS.CD_LCTO_CP, ")
		sqlDuplicatasAdiantamentos.AppendLine("       TBL_ENTIDADES_ADIANTAMENTOS.NR_PARCELA, ")
		sqlDuplicatasAdiantamentos.AppendLine(vbTab & "   TBL_ENTIDADES_ADIANTAMENTOS.CD_ITEM, ")
		' ISNULL writes 0 for entities with no advance in range, so these flag and id columns
		' never receive NULL from an empty join.
		sqlDuplicatasAdiantamentos.AppendLine("       ISNULL(TBL_ENTIDADES_ADIANTAMENTOS.X_ADTO_FORNECEDOR,0), ")
		sqlDuplicatasAdiantamentos.AppendLine("       ISNULL(TBL_ENTIDADES_ADIANTAMENTOS.X_ADTO_CLIENTE,0), ")
		sqlDuplicatasAdiantamentos.AppendLine("       TBL_ENTIDADES_ADIANTAMENTOS.CD_LCTO_CR, ")
		sqlDuplicatasAdiantamentos.AppendLine("       TBL_ENTIDADES_ADIANTAMENTOS.CD_CONTA_CORRENTE_SAIDA, ")
		sqlDuplicatasAdiantamentos.AppendLine("       ISNULL(TBL_ENTIDADES_ADIANTAMENTOS.CD_ID,0), ")
		' A client with no advance before the start date gets NULL here, not 0, because the
		' balance subquery has no group for it.
		sqlDuplicatasAdiantamentos.AppendLine(vbTab & "   SALDOSANTERIORES.SALDO_ANTERIOR,")
		' X_VL_ANTERIOR is always inserted as 0.
		sqlDuplicatasAdiantamentos.AppendLine(vbTab & "   0")
		sqlDuplicatasAdiantamentos.AppendLine("FROM   TBL_ENTIDADES ")
		sqlDuplicatasAdiantamentos.AppendLine("LEFT JOIN (SELECT CD_ENTIDADE as CD_CLIENTE,")
		' Balance is entries minus exits per client; for example, 500 in and 200 out before the
		' start date gives SALDO_ANTERIOR 300.
		sqlDuplicatasAdiantamentos.AppendLine("                  SUM(VL_ENTRADA - VL_SAIDA) as SALDO_ANTERIOR")
		sqlDuplicatasAdiantamentos.AppendLine("           FROM TBL_ENTIDADES_ADIANTAMENTOS ADIANTAMENTOS")
		' Converting to DATE drops the time part, so any advance made during the start day counts
		' in the period and not in the prior balance.
		sqlDuplicatasAdiantamentos.AppendLine(vbTab & vbTab & "   WHERE CONVERT(DATE,DT_LANCAMENTO)< CONVERT(DATE, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "') AND  X_ADTO_CLIENTE = 1")
		sqlDuplicatasAdiantamentos.AppendLine(vbTab & vbTab & "   group by CD_ENTIDADE) SaldosAnteriores ON SaldosAnteriores.CD_CLIENTE = TBL_ENTIDADES.CD_ENTIDADE")
		' Putting the type and date tests in the ON clause keeps clients with no advance in range;
		' in WHERE they would remove those clients.
		sqlDuplicatasAdiantamentos.AppendLine("LEFT JOIN TBL_ENTIDADES_ADIANTAMENTOS ON TBL_ENTIDADES_ADIANTAMENTOS.CD_ENTIDADE = TBL_ENTIDADES.CD_ENTIDADE AND X_ADTO_CLIENTE = 1 AND")
		sqlDuplicatasAdiantamentos.AppendLine("                                         CONVERT(DATE,DT_LANCAMENTO) BETWEEN CONVERT(DATE, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "') AND CONVERT(DATE, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "')")
		' With an empty fragment, the only condition is that the entity is flagged as a client.
		sqlDuplicatasAdiantamentos.AppendLine($"where TBL_ENTIDADES.X_CLIENTE = 1 {filtro}")

		' This runs through the shared repository instance, not through the ADODB connection used
		' for the delete.
		Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(sqlDuplicatasAdiantamentos.ToString())
	End Function

End Class
